/*
 * Adds a Remove context-menu item to a COM server tree node; choosing it detaches the node from
 * the visual tree and its parent's child list, then raises NodeRemoved.
 */
using System;
using System.Windows.Forms;
using Fenvovo.ClientAce.BrowseControls;

namespace Fenvovo.ClientAce.BrowseControls
{
	internal class COMServerEx : COMServer
	{
		public COMServerEx(TreeNodeBase parent, string name, int imageIndex,  bool browseChildren, bool browseStatus, bool browseCapabilities, bool isRebrowsable, IBrowseAPI api) : base(parent, name, imageIndex, browseChildren, browseStatus, browseCapabilities, isRebrowsable, api)
		{
			MenuItems.Add(new MenuItem("Remove", new System.EventHandler(menuItemHandlerRemove)));
		}

		public void menuItemHandlerRemove(Object sender, System.EventArgs args)
		{
			Parent.TreeNode.Nodes.Remove(TreeNode);
			Parent.Children.Remove(this);
			// Raised only after both removals, so subscribers see the node already detached.
			OnNodeRemoved(this, EventArgs.Empty);
		}

        public delegate void RemovedNode(Object sender, EventArgs args);

        public event RemovedNode NodeRemoved;

        private void OnNodeRemoved(Object sender, EventArgs args)
        {
            // With no subscribers the event is null and nothing is raised.
            if (NodeRemoved != null)
            {
                NodeRemoved(sender, args);
            }
        }
        
	}
}
