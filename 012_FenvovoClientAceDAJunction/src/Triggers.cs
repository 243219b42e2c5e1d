using System;
using System.Collections;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Typed list of triggers of a connection (ITriggerList). It is an IList so the trigger grid can bind
	/// to it; the grid's table style maps to the class name "Triggers".
	/// </summary>
	internal class Triggers : CollectionBase, ITriggerList
	{
		public Triggers()
		{
		}

		public Triggers(int capacity)
		{
			InnerList.Capacity = capacity;
		}

		public bool IsFixedSize { get { return false; } }
		public bool IsReadOnly { get { return false; } }
		public bool IsSynchronized { get { return false; } }
		public object SyncRoot { get { return InnerList.SyncRoot; } }

		public Trigger this[int index]
		{
			get { return (Trigger)InnerList[index]; }
			set { InnerList[index] = value; }
		}

		public int Add(Trigger value) { return InnerList.Add(value); }
		public bool Contains(Trigger value) { return InnerList.Contains(value); }
		public int IndexOf(Trigger value) { return InnerList.IndexOf(value); }
		public void Insert(int index, Trigger value) { InnerList.Insert(index, value); }
		public void Remove(Trigger value) { InnerList.Remove(value); }
		public void CopyTo(Trigger[] array, int arrayIndex) { InnerList.CopyTo(array, arrayIndex); }
		public void Sort(IComparer comparer) { InnerList.Sort(comparer); }

		ITriggerEnumerator ITriggerCollection.GetEnumerator() { return new Enumerator(InnerList); }

		private class Enumerator : ITriggerEnumerator
		{
			private readonly IEnumerator m_Inner;
			public Enumerator(ArrayList list) { m_Inner = list.GetEnumerator(); }
			public Trigger Current { get { return (Trigger)m_Inner.Current; } }
			public bool MoveNext() { return m_Inner.MoveNext(); }
			public void Reset() { m_Inner.Reset(); }
		}
	}
}
