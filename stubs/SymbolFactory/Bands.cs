// Stand-in for SymbolFactoryNetEngine (Band, CutawayBands) of the SymbolFactory symbol library: the colour
// bands that the symbol controls switch between by value.
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace SymbolFactoryNetEngine
{
    /// <summary>A colour band of a symbol: active when the analog value reaches BandBreakPoint
    /// (BandIntBreakPoint for the integer value), or, for BandStyle 1 (discrete), while DiscreteValue is set.</summary>
    public class Band
    {
        public double BandBreakPoint { get; set; }
        public long BandIntBreakPoint { get; set; }
        public int BandStyle { get; set; }
        public Color BandColor { get; set; } = Color.Red;
        public bool DiscreteValue { get; set; }
    }

    /// <summary>A colour band of a cutaway: the fill takes its colour from the level BandBreakPoint up.</summary>
    public class CutawayBands : Band { }

    public class BandCollection<T> : IEnumerable where T : Band
    {
        readonly List<T> items = new List<T>();
        public int Count => items.Count;
        public T this[int index] => items[index];
        public void Add(T band) => items.Add(band);
        public void Remove(int index) => items.RemoveAt(index);
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}
