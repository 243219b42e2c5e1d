/*
 * Shows an XML DA server as a browse-tree node whose menu can remove it or, when editable, rename
 * it in place. Renaming replaces the API, marks children unbrowsed, collapses the node and drops
 * the cached URL. Removal only raises ServerRemoved for subscribers to handle.
 */
using System;
using System.Windows.Forms;

namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Server for the XML Data Access (DA) OPC protocol.
	/// </summary>
	internal class XMLDAServer : Server, IDABrowsable
	{
		OpcUrl m_Url = null;

		public override string Name 
		{
			get
			{
				return base.Name;
			}
			set
			{
				// Update the name
				base.Name = value;

				// Update the api
				API = new DAServerAPI(value);
			    
				ChildrenBrowsed = false;
				TreeNode.Collapse();

				// Clearing the cache makes Url parse the new name on next access.
				m_Url = null;
			}
		}
		
		public OpcUrl Url 
		{
			get
			{
				// Parsed from Name once and reused until the name changes.
				if (m_Url == null)
				{
					m_Url = new OpcUrl(Name);
				}
				return m_Url;
			}
		}
		

		public delegate void RemovedServer(object sender, EventArgs args);
		private event RemovedServer m_ServerRemoved;
		public event RemovedServer ServerRemoved
		{
			add { m_ServerRemoved += value; }
			remove { m_ServerRemoved -= value; }
		}

		#region Constructors
		public XMLDAServer(TreeNodeBase parent, string name, int imageIndex, bool browseChildren, bool browseStatus, bool browseCapabilities, bool isRebrowsable, bool isEditable, DAServerAPI api)
			: base(parent, name, imageIndex, browseChildren, browseStatus, browseCapabilities, isRebrowsable, api)
		{
			this.MenuItems.Add(new MenuItem("Remove Server", new EventHandler(menuItemHandlerRemoveServer)));

			// Remove is always offered; Edit only when isEditable is true.
			if(isEditable)
				this.MenuItems.Add(new MenuItem("Edit Server", new EventHandler(menuItemHandlerEditServer)));
		}
		#endregion

		#region Menu Items
		public void menuItemHandlerGetStatus(object sender, EventArgs args)
		{
            ((DAServerAPI)API).GetChildren(this);       
		}

		public void menuItemHandlerRemoveServer(object sender, EventArgs args)
		{
			// The node passes itself as sender so handlers know which server to remove.
			OnServerRemoved(this, EventArgs.Empty);
		}

		public void menuItemHandlerEditServer(object sender, EventArgs args)
		{
			// BeginEdit needs label editing enabled on the tree view.
			TreeNode.TreeView.LabelEdit = true;
			TreeNode.BeginEdit();
		}
		#endregion

		#region Events
		private void OnServerRemoved(Object sender, EventArgs args)
		{
			// With no handlers attached, the removal request is ignored.
			if (m_ServerRemoved != null)
				m_ServerRemoved(sender, args);
		}
		#endregion

		#region IDABrowsable Members

		public override OpcUrl GetUrl()
		{
			return Url;
		}

		#endregion
	}
}
