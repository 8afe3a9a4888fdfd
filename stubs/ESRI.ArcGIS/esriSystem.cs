// Stand-in for the host GIS program's esriSystem object library, which can't be had here:
// only the members that the plug-in and part 2 call, doing the work their callers expect.
using System.Collections.Generic;

namespace ESRI.ArcGIS.esriSystem
{
    /// <summary>A parameterized property (Break(i), Label(value), ...) seen by VB as a default member.</summary>
    public class IndexedProperty<TKey, TValue>
    {
        private readonly Dictionary<TKey, TValue> values = new Dictionary<TKey, TValue>();

        public TValue this[TKey key]
        {
            get { TValue v; values.TryGetValue(key, out v); return v; }
            set { values[key] = value; }
        }
    }

    public interface IArray
    {
        int Count { get; }
        object Element(int index);
        void Add(object unk);
        void Insert(int index, object unk);
        void Remove(int index);
        void RemoveAll();
    }

    public class Array : IArray
    {
        private readonly List<object> items = new List<object>();

        public int Count { get { return items.Count; } }
        public object Element(int index) { return items[index]; }
        public void Add(object unk) { items.Add(unk); }
        public void Insert(int index, object unk) { items.Insert(index, unk); }
        public void Remove(int index) { items.RemoveAt(index); }
        public void RemoveAll() { items.Clear(); }
    }

    public class ArrayClass : Array
    {
    }

    public interface ISet
    {
        int Count { get; }
        void Reset();
        object Next();
    }

    public interface IUID
    {
        object Value { get; set; }
    }

    public class UID : IUID
    {
        public object Value { get; set; }
    }

    public class UIDClass : UID
    {
    }
}
