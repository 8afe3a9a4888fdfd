// Stand-in for ArcMap, the host GIS program, which can't be had here: it builds a document from
// layer files, loads the ColorTool command the way the host does (OnCreate with the application,
// then OnClick), and prints what the command left on the layers.
//
// Usage: ArcMap.exe [--map] [--polyline] LAYER.csv ... [--select NAME] [--add LAYER.csv]
//   --map starts another data frame (there is one before the first path); each path is a layer
//   of the current frame; --polyline makes the next layer a polyline layer (else polygon);
//   --select makes that layer the table of contents' selection; --add is the layer that the
//   Add Data command adds. A layer file is CSV: the first line names the fields as NAME:Type
//   (String, Integer, Double or Date), the other lines are rows; an empty cell is null.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using ESRI.ArcGIS.ArcMapUI;
using ESRI.ArcGIS.Carto;
using ESRI.ArcGIS.Display;
using ESRI.ArcGIS.Framework;
using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.Geometry;

namespace ArcMap
{
    /// <summary>The host's application object, as handed to a command's OnCreate.</summary>
    public class Application : IApplication, IMxApplication
    {
        public Application() { MxDocument = new MxDocument(); }

        public MxDocument MxDocument { get; private set; }
        public IDocument Document { get { return MxDocument; } }
        public int hWnd { get { return 0; } }
    }

    public static class Program
    {
        [STAThread]
        public static int Main(string[] args)
        {
            Application app = Build(args);
            ColorToolPro9.ColorTool9 command = new ColorToolPro9.ColorTool9();
            command.OnCreate(app);
            Console.WriteLine("Command: " + command.Caption + ", enabled: " + command.Enabled);
            command.OnClick();
            Report(app, Console.Out);
            return 0;
        }

        /// <summary>The application with its document built from the command line.</summary>
        public static Application Build(params string[] args)
        {
            Application app = new Application();
            MxDocument doc = app.MxDocument;
            Map map = new Map { Name = "Layers" };
            doc.Maps.Add(map);
            esriGeometryType shape = esriGeometryType.esriGeometryPolygon;
            string select = null, add = null;
            for (int i = 0; i < args.Length; i++)
            {
                switch (args[i])
                {
                    case "--map":
                        map = new Map { Name = "Layers " + (doc.Maps.Count + 1) };
                        doc.Maps.Add(map);
                        break;
                    case "--polyline":
                        shape = esriGeometryType.esriGeometryPolyline;
                        break;
                    case "--select":
                        select = args[++i];
                        break;
                    case "--add":
                        add = args[++i];
                        break;
                    default:
                        map.AddLayer(LoadLayer(args[i], shape));
                        shape = esriGeometryType.esriGeometryPolygon;
                        break;
                }
            }
            IMap first = doc.Maps[0];
            ((CommandBars)doc.CommandBars).Add("esriCore.AddDataCommand", new CommandItem(() =>
            {
                if (add != null)
                    first.AddLayer(LoadLayer(add, esriGeometryType.esriGeometryPolygon));
            }));
            for (int m = 0; m < doc.Maps.Count; m++)
                for (int l = 0; l < doc.Maps[m].LayerCount; l++)
                    if (doc.Maps[m].Layer(l).Name == select)
                        doc.CurrentContentsView.SelectedItem = doc.Maps[m].Layer(l);
            Envelope bounds = new Envelope { XMin = 1, YMin = 1, XMax = 3, YMax = 4 };
            ((IActiveView)doc.PageLayout).GraphicsContainer.AddElement(
                new MapSurroundFrame { MapSurround = new Legend { Map = first }, Geometry = bounds }, 0);
            return app;
        }

        /// <summary>A layer from a CSV file: NAME:Type headers, then rows.</summary>
        public static FeatureLayer LoadLayer(string path, esriGeometryType shape)
        {
            FeatureClass table = new FeatureClass(shape);
            string[] lines = File.ReadAllLines(path).Where(l => l.Trim().Length > 0).ToArray();
            esriFieldType[] types = lines[0].Split(',').Select(header =>
            {
                string[] parts = header.Split(':');
                esriFieldType type = (esriFieldType)Enum.Parse(typeof(esriFieldType), "esriFieldType" + parts[1].Trim(), true);
                table.AddField(new Field(parts[0].Trim(), type));
                return type;
            }).ToArray();
            foreach (string line in lines.Skip(1))
            {
                string[] cells = line.Split(',');
                table.AddRow(types.Select((type, i) => Parse(i < cells.Length ? cells[i] : "", type)).ToArray());
            }
            return new FeatureLayer(Path.GetFileNameWithoutExtension(path), table);
        }

        private static object Parse(string cell, esriFieldType type)
        {
            if (cell.Length == 0)
                return DBNull.Value;
            switch (type)
            {
                case esriFieldType.esriFieldTypeInteger: return int.Parse(cell, CultureInfo.InvariantCulture);
                case esriFieldType.esriFieldTypeDouble: return double.Parse(cell, CultureInfo.InvariantCulture);
                case esriFieldType.esriFieldTypeDate: return DateTime.Parse(cell, CultureInfo.InvariantCulture);
                default: return cell;
            }
        }

        private static string Rgb(ISymbol symbol)
        {
            IColor color = symbol is IFillSymbol ? ((IFillSymbol)symbol).Color : ((ILineSymbol)symbol).Color;
            IRgbColor rgb = new RgbColor { RGB = color.RGB };
            return rgb.Red + "," + rgb.Green + "," + rgb.Blue;
        }

        /// <summary>Prints each layer's renderer, then the style gallery's ramps and the legend.</summary>
        public static void Report(Application app, TextWriter output)
        {
            IMaps maps = app.MxDocument.Maps;
            for (int m = 0; m < maps.Count; m++)
            {
                for (int l = 0; l < maps[m].LayerCount; l++)
                {
                    FeatureLayer layer = (FeatureLayer)maps[m].Layer(l);
                    output.WriteLine("Layer '" + layer.Name + "' (" + maps[m].Name + ")");
                    ClassBreaksRenderer breaks = layer.Renderer as ClassBreaksRenderer;
                    UniqueValueRenderer unique = layer.Renderer as UniqueValueRenderer;
                    if (breaks != null)
                    {
                        output.WriteLine("  class breaks on " + breaks.Field + ", ascending: " + breaks.SortClassesAscending);
                        for (int i = 0; i < breaks.BreakCount; i++)
                        {
                            IFillSymbol fill = (IFillSymbol)breaks.Symbol[i];
                            output.WriteLine("  " + breaks.LowBreak[i] + " - " + breaks.Break[i] + "  '" + breaks.Label[i] + "'  fill "
                                + Rgb(fill) + "  outline " + Rgb(fill.Outline) + " width " + fill.Outline.Width);
                        }
                        if (breaks.ShowExclusionClass)
                            output.WriteLine("  exclusion '" + breaks.ExclusionClause + "' label '" + breaks.ExclusionLabel + "' colour " + Rgb(breaks.ExclusionSymbol));
                        output.WriteLine("  ramp " + breaks.ColorRamp);
                    }
                    else if (unique != null)
                    {
                        output.WriteLine("  unique values on " + unique.Field[0]);
                        for (int i = 0; i < unique.ValueCount; i++)
                            output.WriteLine("  '" + unique.Value(i) + "'  '" + unique.Label[unique.Value(i)] + "'  fill " + Rgb(unique.Symbol(unique.Value(i))));
                        output.WriteLine("  ramp " + unique.ColorScheme);
                    }
                    else
                    {
                        output.WriteLine("  no renderer");
                    }
                }
            }
            output.WriteLine("Style gallery colour ramps:");
            IEnumStyleGalleryItem items = new StyleGallery().Items("Color Ramps", "", "");
            for (IStyleGalleryItem item = items.Next(); item != null; item = items.Next())
                output.WriteLine("  " + item.Name);
            output.WriteLine("Legend:");
            IGraphicsContainer graphics = ((IActiveView)app.MxDocument.PageLayout).GraphicsContainer;
            graphics.Reset();
            Legend legend = (Legend)((MapSurroundFrame)graphics.Next()).MapSurround;
            foreach (string line in legend.Items)
                output.WriteLine("  " + line);
        }
    }
}
