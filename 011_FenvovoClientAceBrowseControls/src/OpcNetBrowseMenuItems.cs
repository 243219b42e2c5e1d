/*
 * Declares the same list, collection and enumerator set as the TreeNodeBase interfaces, here typed
 * for Windows Forms MenuItem. The list interface extends the collection interface, and its
 * GetEnumerator returns an enumerator whose Current is a MenuItem.
 */
using System.Windows.Forms;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Summary description for BrowseMenuItems.
    /// </summary>
    internal interface IMenuItemList :  IMenuItemCollection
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

        MenuItem this[int index]
        {
            get;
            set;
        }
        #endregion

        #region Methods
        int Add (MenuItem value);
        void Clear ();
        bool Contains (MenuItem value);
        int IndexOf (MenuItem value);
        void Insert (int index, MenuItem value);
        void Remove (MenuItem value);
        void RemoveAt (int index);
        #endregion
    }

    internal interface IMenuItemCollection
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
        void CopyTo (MenuItem[] array, int arrayIndex);
        /// <summary>
        /// Returning the typed enumerator lets foreach over an implementer yield MenuItem values
        /// without casts, since foreach only needs GetEnumerator, MoveNext and Current.
        /// </summary>
        IMenuItemEnumerator GetEnumerator ();
        #endregion
    }

    internal interface IMenuItemEnumerator
    {
        #region Properties
        MenuItem Current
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
