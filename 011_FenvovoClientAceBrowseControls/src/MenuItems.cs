using System.Collections.Generic;
using System.Windows.Forms;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>Typed collection of the context menu items of a tree node or browser (IMenuItemList).</summary>
    internal class MenuItems : IMenuItemList
    {
        private readonly List<MenuItem> m_List = new List<MenuItem>();

        public int Count { get { return m_List.Count; } }
        public bool IsSynchronized { get { return false; } }
        public object SyncRoot { get { return m_List; } }
        public bool IsFixedSize { get { return false; } }
        public bool IsReadOnly { get { return false; } }
        public MenuItem this[int index] { get { return m_List[index]; } set { m_List[index] = value; } }

        public int Add(MenuItem value) { m_List.Add(value); return m_List.Count - 1; }
        public void Clear() { m_List.Clear(); }
        public bool Contains(MenuItem value) { return m_List.Contains(value); }
        public int IndexOf(MenuItem value) { return m_List.IndexOf(value); }
        public void Insert(int index, MenuItem value) { m_List.Insert(index, value); }
        public void Remove(MenuItem value) { m_List.Remove(value); }
        public void RemoveAt(int index) { m_List.RemoveAt(index); }
        public void RemoveRange(int index, int count) { m_List.RemoveRange(index, count); }
        public void CopyTo(MenuItem[] array, int arrayIndex) { m_List.CopyTo(array, arrayIndex); }
        public MenuItem[] ToArray() { return m_List.ToArray(); }
        IMenuItemEnumerator IMenuItemCollection.GetEnumerator() { return GetEnumerator(); }
        public Enumerator GetEnumerator() { return new Enumerator(m_List); }

        public class Enumerator : IMenuItemEnumerator
        {
            private readonly List<MenuItem> m_List;
            private int m_Index = -1;
            internal Enumerator(List<MenuItem> list) { m_List = list; }
            public MenuItem Current { get { return m_List[m_Index]; } }
            public bool MoveNext() { return ++m_Index < m_List.Count; }
            public void Reset() { m_Index = -1; }
        }
    }
}
