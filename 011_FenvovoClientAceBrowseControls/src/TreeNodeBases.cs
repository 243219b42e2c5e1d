using System.Collections.Generic;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>Typed collection of the children of a tree node (ITreeNodeBaseList).</summary>
    internal class TreeNodeBases : ITreeNodeBaseList
    {
        private readonly List<TreeNodeBase> m_List = new List<TreeNodeBase>();

        public int Count { get { return m_List.Count; } }
        public bool IsSynchronized { get { return false; } }
        public object SyncRoot { get { return m_List; } }
        public bool IsFixedSize { get { return false; } }
        public bool IsReadOnly { get { return false; } }
        public TreeNodeBase this[int index] { get { return m_List[index]; } set { m_List[index] = value; } }

        public int Add(TreeNodeBase value) { m_List.Add(value); return m_List.Count - 1; }
        public void Clear() { m_List.Clear(); }
        public bool Contains(TreeNodeBase value) { return m_List.Contains(value); }
        public int IndexOf(TreeNodeBase value) { return m_List.IndexOf(value); }
        public void Insert(int index, TreeNodeBase value) { m_List.Insert(index, value); }
        public void Remove(TreeNodeBase value) { m_List.Remove(value); }
        public void RemoveAt(int index) { m_List.RemoveAt(index); }
        public void RemoveRange(int index, int count) { m_List.RemoveRange(index, count); }
        public void CopyTo(TreeNodeBase[] array, int arrayIndex) { m_List.CopyTo(array, arrayIndex); }
        public TreeNodeBase[] ToArray() { return m_List.ToArray(); }
        /// <summary>A shallow copy: a new list holding the same nodes.</summary>
        public object Clone() { TreeNodeBases copy = new TreeNodeBases(); copy.m_List.AddRange(m_List); return copy; }
        ITreeNodeBaseEnumerator ITreeNodeBaseCollection.GetEnumerator() { return GetEnumerator(); }
        public Enumerator GetEnumerator() { return new Enumerator(m_List); }

        public class Enumerator : ITreeNodeBaseEnumerator
        {
            private readonly List<TreeNodeBase> m_List;
            private int m_Index = -1;
            internal Enumerator(List<TreeNodeBase> list) { m_List = list; }
            public TreeNodeBase Current { get { return m_List[m_Index]; } }
            public bool MoveNext() { return ++m_Index < m_List.Count; }
            public void Reset() { m_Index = -1; }
        }
    }
}
