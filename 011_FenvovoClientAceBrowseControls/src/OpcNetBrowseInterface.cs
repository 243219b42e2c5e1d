/*
 * Declares two internal contracts: one for objects that fill a tree node with its children, and
 * one for three display switches used in data-access browsing.
 */
using System.Windows.Forms;

namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Summary description for IBrowseAPI.
    /// </summary>
    internal interface IBrowseAPI
    {
        /// <summary>
        /// Receives the node whose children are to be loaded.
        /// </summary>
        void GetChildren(TreeNodeBase parent);
    }

    internal interface IDABrowsable
    {
        bool ShowPropertiesInBrackets
        {
            set;
            get;
        }
        bool ShowPropertiesInTree 
        {
            set;
            get;
        }
        bool ShowItemsInTree 
        {
            set;
            get;
        }
    }
}
