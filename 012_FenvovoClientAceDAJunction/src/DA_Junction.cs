/*
 * Declares typed, strongly named collection, enumerator and list contracts for Connection and
 * Trigger items, the enums that describe a link's direction and the state of connections and
 * triggers, and an interface for row-header tooltips. Each list interface extends its collection
 * interface, so an implementer supplies both member sets.
 */
using System;
using System.Windows.Forms;
using Fenvovo.ClientAce.BrowseControls;
using Fenvovo.ClientAce.Base;

namespace Fenvovo.ClientAce.DA_Junction
{
    //
    // Helper interfaces for IConnectionList and ITriggerList interfaces
    //
    #region IConnectionCollection Interface
    internal interface IConnectionCollection
    {
        int Count { get; }
        bool IsSynchronized { get; }
        Object SyncRoot { get; }

        void CopyTo(Connection[] array, int arrayIndex);
        /// <summary>
        /// Returns the typed enumerator, so callers read Current as a Connection without a cast.
        /// </summary>
        IConnectionEnumerator GetEnumerator();
    }
    #endregion

    #region IConnectionEnumerator Interface
    internal interface IConnectionEnumerator
    {
        Connection Current { get; }

        bool MoveNext();
        void Reset();
    }
    #endregion

    #region IConnectionList Interface
    internal interface IConnectionList : IConnectionCollection
    {
        bool IsFixedSize { get; }
        bool IsReadOnly { get; }
        Connection this[int index] { get; set; }

        int Add(Connection value);
        void Clear();
        bool Contains(Connection value);
        int IndexOf(Connection value);
        void Insert(int index, Connection value);
        void Remove(Connection value);
        void RemoveAt(int index);
    }
    #endregion

    #region ITriggerCollection Interface
    internal interface ITriggerCollection
    {
        int Count { get; }
        bool IsSynchronized { get; }
        Object SyncRoot { get; }

        void CopyTo(Trigger[] array, int arrayIndex);
        ITriggerEnumerator GetEnumerator();
    }
    #endregion

    #region ITriggerEnumerator Interface
    internal interface ITriggerEnumerator
    {
        Trigger Current { get; }

        bool MoveNext();
        void Reset();
    }
    #endregion

    #region ITriggerList Interface
    internal interface ITriggerList : ITriggerCollection
    {
        bool IsFixedSize { get; }
        bool IsReadOnly { get; }
        Trigger this[int index] { get; set; }

        int Add(Trigger value);
        void Clear();
        bool Contains(Trigger value);
        int IndexOf(Trigger value);
        void Insert(int index, Trigger value);
        void Remove(Trigger value);
        void RemoveAt(int index);
    }
    #endregion

    #region Direction, ConnectionState, TriggerState Enumerators
    internal enum Direction
    {
        NOTDEFINED = 0,
        READ = 1,
        WRITE = 2,
        /// <summary>
        /// Evaluates to 3, so READ (1) and WRITE (2) act as bits: testing a value with &amp; READ
        /// or &amp; WRITE matches READWRITE for both.
        /// </summary>
        READWRITE = READ + WRITE
    };
    internal enum ConnectionState
    {
        NOTDEFINED = 0,
        /// <summary>
        /// Members count up from here: VALID is 1, TYPEMISMATCH 2, INVALIDELEMENT 3 and
        /// MISSINGELEMENT 4.
        /// </summary>
        VALID,
        TYPEMISMATCH,
        INVALIDELEMENT,
        MISSINGELEMENT,
    };
    internal enum TriggerState
    {
        NOTDEFINED = 0,
        VALID,
        /// <summary>
        /// Taken from ConnectionState, so INVALIDELEMENT is 3 and MISSINGELEMENT is 4 in both enums
        /// and a cast carries them across; TriggerState has no name for 2. Reordering
        /// ConnectionState shifts these values too.
        /// </summary>
        INVALIDELEMENT = (int)(ConnectionState.INVALIDELEMENT),
        MISSINGELEMENT = (int)(ConnectionState.MISSINGELEMENT),
    };
    #endregion

    //=========================================================================
    //                          INTERFACES
    //
    // Allows a client to define a tooltip for a row header in a control
    //
    internal interface IRowHeaderTooltip
    {
        /// <summary>
        /// A read-only string.
        /// </summary>
        string RowHeaderToolTip { get; }
    }
    //=========================================================================
}
