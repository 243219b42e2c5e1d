/*
 * Represents one OPC DA browse entry as a tree node that carries an OpcDaItem, flags for whether
 * it is an item or a branch, and display options. Its Properties table is loaded lazily: reading
 * it while it is empty asks the DAServerAPI for all properties of this node. Rebrowsing empties
 * the table so that the next read loads it again.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcDaClient;

namespace Fenvovo.ClientAce.BrowseControls
{
	internal class DAChild:TreeNodeBase, IDABrowsable
	{
		private OpcDaItem m_OpcItem = new OpcDaItem();
		private bool m_IsItem = false;
		private bool m_IsBranch = false;
		private bool m_ShowPropertiesInTree  = false;
		private bool m_ShowPropertiesInBrackets = false;
		private bool m_ShowItemsInTree = true;
		private Hashtable m_Properties = new Hashtable();
		
		public DAChild(TreeNodeBase parent, string name, int imageIndex, bool hasChildren, bool hasProperties, bool isRebrowsable, DAServerAPI api)
			:base(parent, name, imageIndex, hasChildren, isRebrowsable, api )
		{
			// The base constructor already stored the node name, so this copies it to the OPC item
			// to keep both names equal.
			Item.Name = name;
		}
		public string Name
		{
			set
			{
				// Both names are written so that the node label and the OPC item name cannot drift
				// apart.
				base.Name = value;
				Item.Name = value;
			}
			get
			{
				return base.Name;
			}
		}
		#region IDABrowser Members

		public Hashtable Properties
		{
			get
			{
				// An empty table counts as not loaded. A node that has no properties therefore
				// repeats the GetAllProperties call on every read.
				if (m_Properties.Count == 0 && API != null)
					 ((DAServerAPI)API).GetAllProperties(this);
				return m_Properties;

			} 
			set
			{  
				m_Properties = value;
			}
		}

		public bool IsItem
		{
			get { return m_IsItem; }
			set { m_IsItem = value; }
		}

		public bool IsBranch
		{
			get { return m_IsBranch; }
			set { m_IsBranch = value; }
		}

		public OpcDaItem Item
		{
			get { return m_OpcItem;}
			set { m_OpcItem = value; }
		}

		public bool ShowPropertiesInTree
		{
			get { 
				// Hiding items clears the stored flag for good, so turning ShowItemsInTree back on
				// does not bring this option back.
				if (!m_ShowItemsInTree) m_ShowPropertiesInTree = false;
				return m_ShowPropertiesInTree; 
			}
			set { m_ShowPropertiesInTree = value; }
		}

		public bool ShowPropertiesInBrackets
		{
			get { 
				if (!m_ShowItemsInTree) m_ShowPropertiesInBrackets = false;
				return m_ShowPropertiesInBrackets; 
			}
			set { m_ShowPropertiesInBrackets = value; }
		}

		public bool ShowItemsInTree
		{
			get { return m_ShowItemsInTree; }
			set { m_ShowItemsInTree = value; }
		}
		#endregion

		public override void menuItemHandlerRebrowse(object sender, EventArgs args)
		{
			// Resetting to an empty table before the base rebrowse makes the next Properties read
			// fetch fresh values.
			Properties = new Hashtable();
			base.menuItemHandlerRebrowse (sender, args);
		}
	}
}
