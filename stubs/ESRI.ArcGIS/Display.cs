// Stand-in for the host GIS program's Display object library, which can't be had here:
// colours, symbols and colour ramps that hold what is set, and the one style gallery of the host.
using System.Collections.Generic;

namespace ESRI.ArcGIS.Display
{
    public struct tagRECT
    {
        public int left, top, right, bottom;
    }

    public interface IColor
    {
        /// <summary>Packed as R + G*256 + B*65536.</summary>
        int RGB { get; set; }
    }

    public interface IRgbColor : IColor
    {
        int Red { get; set; }
        int Green { get; set; }
        int Blue { get; set; }
    }

    public class RgbColor : IRgbColor
    {
        public int RGB { get; set; }
        public int Red { get { return RGB & 0xFF; } set { RGB = (RGB & ~0xFF) | (value & 0xFF); } }
        public int Green { get { return (RGB >> 8) & 0xFF; } set { RGB = (RGB & ~0xFF00) | ((value & 0xFF) << 8); } }
        public int Blue { get { return (RGB >> 16) & 0xFF; } set { RGB = (RGB & ~0xFF0000) | ((value & 0xFF) << 16); } }

        /// <summary>Setters keep a copy, as the host does, so a colour changed later leaves them as they were.</summary>
        internal static IColor Copy(IColor color)
        {
            return color == null ? null : new RgbColor { RGB = color.RGB };
        }
    }

    public interface ISymbol
    {
    }

    public interface ILineSymbol : ISymbol
    {
        IColor Color { get; set; }
        double Width { get; set; }
    }

    public interface ISimpleLineSymbol : ILineSymbol
    {
    }

    public class SimpleLineSymbol : ISimpleLineSymbol
    {
        private IColor color;

        public IColor Color { get { return color; } set { color = RgbColor.Copy(value); } }
        public double Width { get; set; }
    }

    public enum esriSimpleFillStyle
    {
        esriSFSSolid = 0
    }

    public interface IFillSymbol : ISymbol
    {
        IColor Color { get; set; }
        ILineSymbol Outline { get; set; }
    }

    public interface ISimpleFillSymbol : IFillSymbol
    {
        esriSimpleFillStyle Style { get; set; }
    }

    public class SimpleFillSymbol : ISimpleFillSymbol
    {
        private IColor color;
        private ILineSymbol outline;

        public IColor Color { get { return color; } set { color = RgbColor.Copy(value); } }
        public esriSimpleFillStyle Style { get; set; }

        public ILineSymbol Outline
        {
            get { return outline; }
            set { outline = value == null ? null : new SimpleLineSymbol { Color = value.Color, Width = value.Width }; }
        }
    }

    public class SimpleFillSymbolClass : SimpleFillSymbol
    {
    }

    public interface IColorRamp
    {
        string Name { get; set; }
        int Size { get; set; }
        void CreateRamp(out bool ok);
    }

    public interface IAlgorithmicColorRamp : IColorRamp
    {
        IColor FromColor { get; set; }
        IColor ToColor { get; set; }
    }

    public class AlgorithmicColorRamp : IAlgorithmicColorRamp
    {
        private IColor fromColor, toColor;

        public string Name { get; set; }
        public int Size { get; set; }
        public IColor FromColor { get { return fromColor; } set { fromColor = RgbColor.Copy(value); } }
        public IColor ToColor { get { return toColor; } set { toColor = RgbColor.Copy(value); } }

        /// <summary>A ramp needs both ends and at least two steps.</summary>
        public void CreateRamp(out bool ok)
        {
            // Only checks that both ends are set and that Size is at least 2, and computes no
            // colours, unlike the host's ramp, which builds its colour steps here.
            ok = fromColor != null && toColor != null && Size >= 2;
        }
    }

    public interface IMultiPartColorRamp : IColorRamp
    {
        int NumberOfRamps { get; }
        void AddRamp(IColorRamp ramp);
    }

    public class MultiPartColorRamp : IMultiPartColorRamp
    {
        private readonly List<IColorRamp> parts = new List<IColorRamp>();

        public string Name { get; set; }
        public int Size { get; set; }
        public int NumberOfRamps { get { return parts.Count; } }

        /// <summary>Keeps a copy of the part, so the caller may reuse its ramp for the next part.</summary>
        public void AddRamp(IColorRamp ramp)
        {
            IAlgorithmicColorRamp algorithmic = ramp as IAlgorithmicColorRamp;
            if (algorithmic != null)
                ramp = new AlgorithmicColorRamp { Name = ramp.Name, Size = ramp.Size, FromColor = algorithmic.FromColor, ToColor = algorithmic.ToColor };
            parts.Add(ramp);
        }

        public void CreateRamp(out bool ok)
        {
            // Only checks that at least one part was added and computes no colours, unlike the
            // host's ramp, which builds its colours from its parts here.
            ok = parts.Count > 0;
        }
    }

    public interface IStyleGalleryItem
    {
        string Name { get; set; }
        object Item { get; set; }
    }

    public class StyleGalleryItem : IStyleGalleryItem
    {
        public string Name { get; set; }
        public object Item { get; set; }
    }

    public interface IEnumStyleGalleryItem
    {
        void Reset();
        IStyleGalleryItem Next();
    }

    public interface IStyleGallery
    {
        IEnumStyleGalleryItem Items(string className, string styleSet, string category);
        void AddItem(IStyleGalleryItem item);
        void RemoveItem(IStyleGalleryItem item);
    }

    /// <summary>Every instance is the one gallery of the running host.</summary>
    public class StyleGallery : IStyleGallery
    {
        private static readonly List<IStyleGalleryItem> items = new List<IStyleGalleryItem>();

        private class Enumerator : IEnumStyleGalleryItem
        {
            private readonly List<IStyleGalleryItem> snapshot;
            private int position;

            public Enumerator(List<IStyleGalleryItem> snapshot) { this.snapshot = snapshot; }
            public void Reset() { position = 0; }
            public IStyleGalleryItem Next() { return position < snapshot.Count ? snapshot[position++] : null; }
        }

        private static string ClassOf(IStyleGalleryItem item)
        {
            return item.Item is IColorRamp ? "Color Ramps" : "Symbols";
        }

        /// <summary>
        /// The styleSet and category arguments are ignored here, unlike the host gallery, which
        /// also filters by them. Any item that is not a colour ramp falls under the class name
        /// "Symbols".
        /// </summary>
        public IEnumStyleGalleryItem Items(string className, string styleSet, string category)
        {
            lock (items)
                return new Enumerator(items.FindAll(i => ClassOf(i) == className));
        }

        public void AddItem(IStyleGalleryItem item)
        {
            lock (items)
                items.Add(item);
        }

        public void RemoveItem(IStyleGalleryItem item)
        {
            lock (items)
                items.Remove(item);
        }

        /// <summary>Empties the gallery, as a host started anew has it.</summary>
        public static void Clear()
        {
            lock (items)
                items.Clear();
        }
    }

    public interface IDisplay
    {
    }

    public interface IScreenDisplay : IDisplay
    {
    }

    public class ScreenDisplay : IScreenDisplay
    {
    }
}
