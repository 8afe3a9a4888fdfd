// Stand-in for the host GIS program's Carto object library, which can't be had here: maps,
// feature layers over in-memory tables, renderers that hold what is set, the legend, and the
// histogram and classification methods computed for real.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using ESRI.ArcGIS.Display;
using ESRI.ArcGIS.esriSystem;
using ESRI.ArcGIS.Geodatabase;
using ESRI.ArcGIS.Geometry;

namespace ESRI.ArcGIS.Carto
{
    /// <summary>
    /// Keeps maps, layers, renderers and a legend as plain in-memory objects, and computes
    /// histograms and class breaks over table rows. A FeatureLayer passes its field and search
    /// calls on to its FeatureClass, and Map and Maps keep their items in lists in the order they
    /// were added. ActiveView is its own graphics container: Reset sets its read position back to
    /// the first element, and each Next call advances it. Legend.Refresh takes a snapshot of each
    /// layer's name and, through ILegendLabels, its renderer's labels, and QueryBounds then sizes
    /// the frame from that snapshot. TableHistogram passes sorted distinct values and their counts
    /// to a Classification, whose subclasses choose the upper bounds; the minimum is put in front
    /// of them.
    /// </summary>
    public interface ILayer
    {
        string Name { get; set; }
        bool Cached { get; set; }
    }

    public interface IFeatureRenderer
    {
    }

    public interface IFeatureLayer : ILayer
    {
    }

    public interface IGeoFeatureLayer : IFeatureLayer
    {
        IFeatureRenderer Renderer { get; set; }
        IFeatureClass DisplayFeatureClass { get; }
    }

    public interface IDisplayTable
    {
        ITable DisplayTable { get; }
    }

    /// <summary>A feature layer is also its own table.</summary>
    public class FeatureLayer : IGeoFeatureLayer, IDisplayTable, ITable, ITableFields
    {
        public FeatureLayer(string name, FeatureClass featureClass) { Name = name; Class = featureClass; }

        public FeatureClass Class { get; private set; }
        public string Name { get; set; }
        public bool Cached { get; set; }
        public IFeatureRenderer Renderer { get; set; }
        public IFeatureClass DisplayFeatureClass { get { return Class; } }
        public ITable DisplayTable { get { return Class; } }
        public IFields Fields { get { return Class.Fields; } }
        public int FieldCount { get { return Class.FieldCount; } }
        public IField Field(int index) { return Class.Field(index); }
        public ICursor Search(IQueryFilter queryFilter, bool recycling) { return Class.Search(queryFilter, recycling); }
    }

    public interface IMap
    {
        string Name { get; set; }
        int LayerCount { get; }
        ILayer Layer(int index);
        void AddLayer(ILayer layer);
        void DeleteLayer(ILayer layer);
    }

    public class Map : IMap
    {
        private readonly List<ILayer> layers = new List<ILayer>();

        public string Name { get; set; }
        public int LayerCount { get { return layers.Count; } }
        public ILayer Layer(int index) { return layers[index]; }
        public void AddLayer(ILayer layer) { layers.Add(layer); }
        public void DeleteLayer(ILayer layer) { layers.Remove(layer); }
    }

    public interface IMaps
    {
        int Count { get; }
        IMap this[int index] { get; }
        void Add(IMap map);
    }

    public class Maps : IMaps
    {
        private readonly List<IMap> maps = new List<IMap>();

        public int Count { get { return maps.Count; } }
        public IMap this[int index] { get { return maps[index]; } }
        public void Add(IMap map) { maps.Add(map); }
    }

    public enum esriViewDrawPhase
    {
        esriViewNone = 0,
        esriViewBackground = 1,
        esriViewGeography = 2,
        esriViewGeoSelection = 4,
        esriViewGraphics = 8,
        esriViewGraphicSelection = 16,
        esriViewForeground = 32
    }

    public interface IElement
    {
        IGeometry Geometry { get; set; }
    }

    public interface IGraphicsContainer
    {
        void AddElement(IElement element, int zorder);
        void Reset();
        IElement Next();
    }

    public interface IActiveView
    {
        IGraphicsContainer GraphicsContainer { get; }
        IScreenDisplay ScreenDisplay { get; }
        void Refresh();
        void PartialRefresh(esriViewDrawPhase phase, object data, IEnvelope envelope);
    }

    public interface IPageLayout
    {
    }

    /// <summary>A view of the document: the page layout, or the data view of the focus map.</summary>
    public class ActiveView : IActiveView, IPageLayout, IGraphicsContainer
    {
        private readonly List<IElement> elements = new List<IElement>();
        private readonly ScreenDisplay display = new ScreenDisplay();
        private int position;

        public IGraphicsContainer GraphicsContainer { get { return this; } }
        public IScreenDisplay ScreenDisplay { get { return display; } }
        // Nothing is drawn here: the host stand-in has no screen to refresh.
        public void Refresh() { }
        public void PartialRefresh(esriViewDrawPhase phase, object data, IEnvelope envelope) { }
        public void AddElement(IElement element, int zorder) { elements.Add(element); }
        public void Reset() { position = 0; }
        public IElement Next() { return position < elements.Count ? elements[position++] : null; }
    }

    public interface IMapSurround
    {
        IMap Map { get; set; }
    }

    public interface IMapSurroundFrame : IElement
    {
        IMapSurround MapSurround { get; set; }
    }

    public class MapSurroundFrame : IMapSurroundFrame
    {
        public IMapSurround MapSurround { get; set; }
        public IGeometry Geometry { get; set; }
    }

    public interface ILegend : IMapSurround
    {
        void Refresh();
        void QueryBounds(IDisplay display, IEnvelope oldBounds, IEnvelope newBounds);
    }

    /// <summary>Refresh collects the headings and labels of its map's layers as they are then.</summary>
    public class Legend : ILegend
    {
        private const double LineHeight = 0.25, Width = 2.0;

        public IMap Map { get; set; }
        public List<string> Items { get; private set; }

        public Legend() { Items = new List<string>(); }

        public void Refresh()
        {
            List<string> items = new List<string>();
            for (int i = 0; i < Map.LayerCount; i++)
            {
                ILayer layer = Map.Layer(i);
                items.Add(layer.Name);
                IGeoFeatureLayer featureLayer = layer as IGeoFeatureLayer;
                ILegendLabels labels = featureLayer == null ? null : featureLayer.Renderer as ILegendLabels;
                if (labels != null)
                    items.AddRange(labels.LegendLabels().Select(l => "  " + l));
            }
            Items = items;
        }

        /// <summary>Fits the bounds to the items, anchored at the old bounds' top left corner.</summary>
        public void QueryBounds(IDisplay display, IEnvelope oldBounds, IEnvelope newBounds)
        {
            // The sizes here are fixed, unlike ArcObjects' legend, which measures the items it
            // draws. With six items and old bounds of XMin 1 and YMax 4, the new bounds run from 1
            // to 3 across and from 2.5 to 4 up.
            newBounds.XMin = oldBounds.XMin;
            newBounds.YMax = oldBounds.YMax;
            newBounds.XMax = oldBounds.XMin + Width;
            newBounds.YMin = oldBounds.YMax - LineHeight * Items.Count;
        }
    }

    /// <summary>What the legend lists for a renderer: its heading, then its classes' labels.</summary>
    internal interface ILegendLabels
    {
        IEnumerable<string> LegendLabels();
    }

    public interface ILegendGroup
    {
        string Heading { get; set; }
    }

    public class LegendGroup : ILegendGroup
    {
        public string Heading { get; set; }
    }

    public interface ILegendInfo
    {
        bool SymbolsAreGraduated { get; set; }
        ILegendGroup LegendGroup(int index);
    }

    public interface IDataExclusion
    {
        string ExclusionClause { get; set; }
        string ExclusionLabel { get; set; }
        ISymbol ExclusionSymbol { get; set; }
        bool ShowExclusionClass { get; set; }
    }

    public interface IClassBreaksRenderer : IFeatureRenderer
    {
        int BreakCount { get; set; }
        IndexedProperty<int, double> Break { get; }
        IndexedProperty<int, string> Label { get; }
        IndexedProperty<int, ISymbol> Symbol { get; }
        double MinimumBreak { get; set; }
        string Field { get; set; }
        bool SortClassesAscending { get; set; }
    }

    public interface IClassBreaksUIProperties
    {
        IndexedProperty<int, double> LowBreak { get; }
        string ColorRamp { get; set; }
        IUID Method { get; set; }
        bool ShowClassGaps { get; set; }
    }

    public class ClassBreaksRenderer : IClassBreaksRenderer, IClassBreaksUIProperties, ILegendInfo, IDataExclusion, ILegendLabels
    {
        private readonly LegendGroup group = new LegendGroup();

        public ClassBreaksRenderer()
        {
            Break = new IndexedProperty<int, double>();
            Label = new IndexedProperty<int, string>();
            Symbol = new IndexedProperty<int, ISymbol>();
            LowBreak = new IndexedProperty<int, double>();
            SortClassesAscending = true;
        }

        public int BreakCount { get; set; }
        public IndexedProperty<int, double> Break { get; private set; }
        public IndexedProperty<int, string> Label { get; private set; }
        public IndexedProperty<int, ISymbol> Symbol { get; private set; }
        public double MinimumBreak { get; set; }
        public string Field { get; set; }
        public bool SortClassesAscending { get; set; }
        public IndexedProperty<int, double> LowBreak { get; private set; }
        public string ColorRamp { get; set; }
        public IUID Method { get; set; }
        public bool ShowClassGaps { get; set; }
        public bool SymbolsAreGraduated { get; set; }
        public ILegendGroup LegendGroup(int index) { return group; }
        public string ExclusionClause { get; set; }
        public string ExclusionLabel { get; set; }
        public ISymbol ExclusionSymbol { get; set; }
        public bool ShowExclusionClass { get; set; }

        IEnumerable<string> ILegendLabels.LegendLabels()
        {
            yield return group.Heading;
            for (int i = 0; i < BreakCount; i++)
                yield return Label[i];
            if (ShowExclusionClass)
                yield return ExclusionLabel;
        }
    }

    public interface IUniqueValueRenderer : IFeatureRenderer
    {
        void AddValue(string value, string heading, ISymbol symbol);
        int ValueCount { get; }
        string Value(int index);
        IndexedProperty<string, string> Label { get; }
        ISymbol Symbol(string value);
        int FieldCount { get; set; }
        IndexedProperty<int, string> Field { get; }
        string ColorScheme { get; set; }
    }

    public class UniqueValueRenderer : IUniqueValueRenderer, ILegendInfo, ILegendLabels
    {
        private readonly List<string> values = new List<string>();
        private readonly Dictionary<string, ISymbol> symbols = new Dictionary<string, ISymbol>();
        private readonly LegendGroup group = new LegendGroup();

        public UniqueValueRenderer()
        {
            Label = new IndexedProperty<string, string>();
            Field = new IndexedProperty<int, string>();
        }

        public void AddValue(string value, string heading, ISymbol symbol)
        {
            // The heading argument is ignored in this stub, whereas ArcObjects files the value
            // under that heading in the legend.
            values.Add(value);
            symbols[value] = symbol;
        }

        public int ValueCount { get { return values.Count; } }
        public string Value(int index) { return values[index]; }
        public IndexedProperty<string, string> Label { get; private set; }
        public ISymbol Symbol(string value) { return symbols[value]; }
        public int FieldCount { get; set; }
        public IndexedProperty<int, string> Field { get; private set; }
        public string ColorScheme { get; set; }
        public bool SymbolsAreGraduated { get; set; }
        public ILegendGroup LegendGroup(int index) { return group; }

        IEnumerable<string> ILegendLabels.LegendLabels()
        {
            yield return Field[0];
            foreach (string value in values)
                yield return Label[value];
        }
    }

    public interface IHistogram
    {
        void GetHistogram(out object doubleArrayValues, out object longArrayFrequencies);
    }

    public interface ITableHistogram
    {
        ITable Table { get; set; }
        string Field { get; set; }
        IDataExclusion Exclusion { get; set; }
    }

    /// <summary>The sorted distinct values of a field and how often each occurs, less the excluded rows.</summary>
    public class TableHistogram : ITableHistogram, IHistogram
    {
        public ITable Table { get; set; }
        public string Field { get; set; }
        public IDataExclusion Exclusion { get; set; }

        public void GetHistogram(out object doubleArrayValues, out object longArrayFrequencies)
        {
            WhereClause exclusion = Exclusion == null || string.IsNullOrEmpty(Exclusion.ExclusionClause)
                ? null : new WhereClause(Exclusion.ExclusionClause);
            SortedDictionary<double, int> counts = new SortedDictionary<double, int>();
            int index = Table.Fields.FindField(Field);
            if (index < 0)
                throw new ArgumentException("No field " + Field);
            ICursor cursor = Table.Search(null, false);
            for (IRow row = cursor.NextRow(); row != null; row = cursor.NextRow())
            {
                object value = row.Value(index);
                if (value == null || value is DBNull || (exclusion != null && exclusion.Matches(row)))
                    continue;
                double number = Convert.ToDouble(value, CultureInfo.InvariantCulture);
                int count;
                counts.TryGetValue(number, out count);
                counts[number] = count + 1;
            }
            doubleArrayValues = counts.Keys.ToArray();
            longArrayFrequencies = counts.Values.ToArray();
        }
    }

    public interface IClassifyGEN
    {
        void Classify(object doubleArrayValues, object longArrayFrequencies, ref int numClasses);
        double[] ClassBreaks { get; }
        IUID ClassID { get; }
    }

    /// <summary>
    /// The classification methods: ClassBreaks holds numClasses + 1 values, the minimum and then each
    /// class's upper bound. With fewer distinct values than classes, numClasses comes back smaller.
    /// </summary>
    public abstract class Classification : IClassifyGEN
    {
        private readonly string classID;

        protected Classification(string classID) { this.classID = classID; }

        public double[] ClassBreaks { get; private set; }
        public IUID ClassID { get { return new UID { Value = classID }; } }

        public void Classify(object doubleArrayValues, object longArrayFrequencies, ref int numClasses)
        {
            double[] values = ((System.Array)doubleArrayValues).Cast<object>().Select(Convert.ToDouble).ToArray();
            int[] frequencies = ((System.Array)longArrayFrequencies).Cast<object>().Select(Convert.ToInt32).ToArray();
            if (values.Length == 0)
                throw new ArgumentException("No values to classify");
            double[] upper = UpperBounds(values, frequencies, Math.Min(numClasses, values.Length)).Distinct().ToArray();
            numClasses = upper.Length;
            ClassBreaks = new[] { values[0] }.Concat(upper).ToArray();
        }

        /// <summary>The classes' upper bounds, ascending, over values sorted ascending.</summary>
        protected abstract IEnumerable<double> UpperBounds(double[] values, int[] frequencies, int classes);
    }

    public class EqualIntervalClass : Classification
    {
        public EqualIntervalClass() : base("{62144BE1-E05E-11D1-AAAE-00C04FA334B3}") { }

        protected override IEnumerable<double> UpperBounds(double[] values, int[] frequencies, int classes)
        {
            double min = values[0], max = values[values.Length - 1];
            for (int k = 1; k < classes; k++)
                yield return min + (max - min) * k / classes;
            yield return max;
        }
    }

    /// <summary>Each class holds about the same number of rows: class k ends at the value that reaches rank N*k/classes.</summary>
    public class QuantileClass : Classification
    {
        public QuantileClass() : base("{62144BE9-E05E-11D1-AAAE-00C04FA334B3}") { }

        protected override IEnumerable<double> UpperBounds(double[] values, int[] frequencies, int classes)
        {
            long total = frequencies.Sum(f => (long)f), cumulative = 0;
            int k = 1;
            for (int i = 0; i < values.Length && k < classes; i++)
            {
                cumulative += frequencies[i];
                while (k < classes && cumulative * classes >= total * k)
                {
                    yield return values[i];
                    k++;
                }
            }
            yield return values[values.Length - 1];
        }
    }

    /// <summary>Jenks' optimisation: the breaks that minimise the sum of squared deviations within classes.</summary>
    public class NaturalBreaksClass : Classification
    {
        public NaturalBreaksClass() : base("{62144BEA-E05E-11D1-AAAE-00C04FA334B3}") { }

        protected override IEnumerable<double> UpperBounds(double[] values, int[] frequencies, int classes)
        {
            int n = values.Length;
            // Prefix sums of weight, weighted value and weighted square give any run's deviation at once.
            double[] w = new double[n + 1], s = new double[n + 1], q = new double[n + 1];
            for (int i = 0; i < n; i++)
            {
                w[i + 1] = w[i] + frequencies[i];
                s[i + 1] = s[i] + frequencies[i] * values[i];
                q[i + 1] = q[i] + frequencies[i] * values[i] * values[i];
            }
            Func<int, int, double> deviation = (from, to) =>
            {
                double weight = w[to] - w[from], sum = s[to] - s[from];
                return q[to] - q[from] - sum * sum / weight;
            };
            // cost[k, j]: the least deviation of the first j values in k classes; last[k, j]: where the k-th class starts.
            double[,] cost = new double[classes + 1, n + 1];
            int[,] last = new int[classes + 1, n + 1];
            for (int j = 1; j <= n; j++)
                cost[1, j] = deviation(0, j);
            for (int k = 2; k <= classes; k++)
            {
                for (int j = k; j <= n; j++)
                {
                    cost[k, j] = double.MaxValue;
                    for (int start = k - 1; start < j; start++)
                    {
                        double c = cost[k - 1, start] + deviation(start, j);
                        if (c < cost[k, j])
                        {
                            cost[k, j] = c;
                            last[k, j] = start;
                        }
                    }
                }
            }
            double[] upper = new double[classes];
            for (int k = classes, j = n; k >= 1; k--)
            {
                upper[k - 1] = values[j - 1];
                j = last[k, j];
            }
            return upper;
        }
    }

    /// <summary>No run of the plug-in reaches it; declared so that the plug-in compiles.</summary>
    public class DefinedIntervalClass
    {
    }

    public interface IClassify
    {
        void SetHistogramData(object doubleArrayValues, object longArrayFrequencies);
        void Classify(ref int numClasses);
    }

    public interface IDeviationInterval
    {
        double Mean { get; set; }
        double StandardDev { get; set; }
        double DeviationInterval { get; set; }
    }

    public interface IStatisticsResults
    {
        double Mean { get; }
        double StandardDeviation { get; }
    }

    /// <summary>No run of the plug-in reaches it; declared so that the plug-in compiles.</summary>
    public class StandardDeviation
    {
    }
}
