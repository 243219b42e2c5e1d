using System;
using System.Collections;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Typed list of connections (IConnectionList). It is an IList so the configuration grid can bind
	/// to it; the grid's table style maps to the class name "Connections".
	/// </summary>
	internal class Connections : CollectionBase, IConnectionList
	{
		public Connections()
		{
		}

		public bool IsFixedSize { get { return false; } }
		public bool IsReadOnly { get { return false; } }
		public bool IsSynchronized { get { return false; } }
		public object SyncRoot { get { return InnerList.SyncRoot; } }

		public Connection this[int index]
		{
			get { return (Connection)InnerList[index]; }
			set { InnerList[index] = value; }
		}

		public int Add(Connection value) { return InnerList.Add(value); }
		public bool Contains(Connection value) { return InnerList.Contains(value); }
		public int IndexOf(Connection value) { return InnerList.IndexOf(value); }
		public void Insert(int index, Connection value) { InnerList.Insert(index, value); }
		public void Remove(Connection value) { InnerList.Remove(value); }
		public void CopyTo(Connection[] array, int arrayIndex) { InnerList.CopyTo(array, arrayIndex); }
		public void Sort(IComparer comparer) { InnerList.Sort(comparer); }

		IConnectionEnumerator IConnectionCollection.GetEnumerator() { return new Enumerator(InnerList); }

		private class Enumerator : IConnectionEnumerator
		{
			private readonly IEnumerator m_Inner;
			public Enumerator(ArrayList list) { m_Inner = list.GetEnumerator(); }
			public Connection Current { get { return (Connection)m_Inner.Current; } }
			public bool MoveNext() { return m_Inner.MoveNext(); }
			public void Reset() { m_Inner.Reset(); }
		}
	}
}
