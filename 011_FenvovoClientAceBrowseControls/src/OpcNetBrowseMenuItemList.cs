/*
 * Declares a strongly typed list, collection and enumerator set for TreeNodeBase. It has the shape
 * of the non-generic IList, ICollection and IEnumerator, with TreeNodeBase in place of object. The
 * list interface extends the collection interface, whose GetEnumerator returns the typed
 * enumerator, so an implementer supplies all three layers.
 */
using System.Windows.Forms;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Summary description for BrowseMenuItems.
    /// </summary>
    internal interface ITreeNodeBaseList : ITreeNodeBaseCollection
    {
        #region Properties
        bool IsFixedSize
        {
            get;
        }

        bool IsReadOnly
        {
            get;
        }

        TreeNodeBase this[int index]
        {
            get;
            set;
        }
        #endregion

        #region Methods
        int Add (TreeNodeBase value);
        void Clear ();
        bool Contains (TreeNodeBase value);
        int IndexOf (TreeNodeBase value);
        void Insert (int index, TreeNodeBase value);
        void Remove (TreeNodeBase value);
        void RemoveAt (int index);
        #endregion
    }

    internal interface ITreeNodeBaseCollection
    {
        #region Properties
        int Count
        {
            get;
        }

        bool IsSynchronized
        {
            get;
        }

        object SyncRoot
        {
            get;
        }
        #endregion

        #region Methods
        void CopyTo (TreeNodeBase[] array, int arrayIndex);
        /// <summary>
        /// Returning the typed enumerator lets a foreach over an implementer yield TreeNodeBase
        /// values directly, because C# foreach only needs GetEnumerator, MoveNext and Current.
        /// </summary>
        ITreeNodeBaseEnumerator GetEnumerator ();
        #endregion
    }

    internal interface ITreeNodeBaseEnumerator
    {
        #region Properties
        TreeNodeBase Current
        {
            get;
        }
        #endregion

        #region Methods
        bool MoveNext ();
        void Reset ();
        #endregion
    }
}
