/*
 * HostNode is a tree node that holds server categories, given at construction and replaced through
 * ServerBrowserSpecChanged. HostNodeEx adds Remove and Edit Server menu entries. Remove detaches
 * the node from the tree view and from its parent's Children list, then raises NodeRemoved. Edit
 * Server starts editing the node's label in place.
 */
using System;

namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Summary description for HostNode.
	/// </summary>
	internal class HostNode:TreeNodeBase
	{
		Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[] m_Categories = null;
		
		public HostNode(TreeNodeBase parent, string name, int imageIndex, bool hasChildren,bool isRebrowsable, HostNodeAPI api, Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[] cats) 
			: base(parent, name, imageIndex, hasChildren, isRebrowsable, api)
		{
			if(cats!=null)
				m_Categories = cats;
		}

		public void ServerBrowserSpecChanged(Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[] categories)
		{
			// Unlike the constructor, this stores null as given, so GetCategories may then return
			// null.
			m_Categories = categories;
		}

		public Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[] GetCategories()
		{
	
			return m_Categories;
		}

	}

	/// <summary>
	/// Summary description for HostNodeEx.
	/// </summary>
	internal class HostNodeEx:HostNode
	{
		public HostNodeEx(TreeNodeBase parent, string name, int imageIndex, bool hasChildren, bool isRebrowsable, HostNodeAPI api, Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[] specs) : base(parent, name, imageIndex, hasChildren, isRebrowsable, api, specs)
		{
			MenuItems.Add(new System.Windows.Forms.MenuItem("Remove", new EventHandler(menuItemHandlerRemove)));
			MenuItems.Add(new System.Windows.Forms.MenuItem("Edit Server", new EventHandler(menuItemHandlerEditServer)));

		}
		
		public void menuItemHandlerRemove(object sender, EventArgs args)
		{
			// The view node and the model entry are both removed before the event fires, so
			// handlers see the node already detached.
			Parent.TreeNode.Nodes.Remove(TreeNode);
			Parent.Children.Remove(this);
			OnNodeRemoved(this, EventArgs.Empty);
		}

		public void menuItemHandlerEditServer(object sender, EventArgs args)
		{
			// BeginEdit needs label editing enabled on the TreeView. Nothing here turns it off
			// again, so it stays on for the whole tree.
			TreeNode.TreeView.LabelEdit = true;
			TreeNode.BeginEdit();
		}

		
		public delegate void RemovedNode(object sender, EventArgs args); 
		public event RemovedNode NodeRemoved;
		private void OnNodeRemoved(object sender, EventArgs args)
		{
			if(NodeRemoved != null)
				NodeRemoved(sender, args);
		}
		
	}
}
