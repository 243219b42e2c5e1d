using System;
using System.Collections;
using System.Text;
using System.Windows.Forms;

using Fenvovo.ClientAce.OpcDaClientInternal;


namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Browses one DA server, connecting lazily through DaServerMgt, and fills tree nodes with
	/// status, items and item properties.
	/// </summary>
	internal class DAServerAPI : IBrowseAPI
	{
		#region Fields
		private DaServerMgt m_Server = null;
		private string		m_Url    = string.Empty;
		#endregion

		#region IBrowseAPI implementation
		private TreeNodeBase	m_NodeStatus		= null;
		private TreeNodeBase	m_NodeCapabilities	= null;
		private TreeNodeBase	m_NodeChildren		= null;
		private int				m_ClientHandle		= 0;


		/// <summary>
		/// Created on first use when only a URL was given, then reused for every later browse of
		/// this server.
		/// </summary>
		private DaServerMgt DaServerMgt
		{
			get
			{
				if (m_Server == null)
				{
					m_Server = new DaServerMgt();
				}
				return m_Server;
			} 
		}
		#endregion

		#region Public members
		
		#region Client Handle
		public int ClientHandle
		{
			get
			{
				return m_ClientHandle;
			}
			set
			{
				m_ClientHandle = value;
			}
		} 
		#endregion
		#endregion


		#region Constructors & destructor
		public DAServerAPI(string url)
		{
			m_Url = url;
		}

		public DAServerAPI(DaServerMgt server, string url)
		{
			m_Server = server;
			m_Url    = url;
		} 
		#endregion

		#region IBrowseAPI members
		/// <summary>
		/// Dispatches on node type: server nodes get their root nodes and DAChild nodes get their
		/// items and properties. Any exception becomes an error child node instead of propagating.
		/// </summary>
		public void GetChildren(TreeNodeBase parent)
		{
			// make sure we start off clean
			parent.ClearChildren(false);  

			try
			{
				// are we a server?
				if (parent.GetType().BaseType == typeof(Server))
				{
					GetChildren((Server)parent);
				}

				// or are we a branch?
				else if (parent.GetType() == typeof(DAChild))
				{
					DAChild branch = (DAChild)parent;

					if (branch.IsBranch == true)
					{
						// get our children
						BrowseItems(branch, branch.Item.ItemPath, branch.Item.ItemName);
					}

					// display nodes properties in tree
					if (branch.ShowPropertiesInTree)
					{
						ShowPropertiesInTree(branch);
					}
				}
			}
			catch (Exception exc)
			{
				HandleException(parent, exc);
			}
		}
		#endregion
 
		#region Get Server children
        /// <summary>
        /// With multiple sub roots, separate Status, Capabilities and Items nodes are created.
        /// Otherwise all three targets are the server node itself, so everything lands directly
        /// under it.
        /// </summary>
        private void GetChildren(Server server)
        {
            // this method will get our root child nodes (possibly two...)
            if (server.HasMultipleSubRoots)
            {
                // add status node
                if (server.BrowseStatus)
                {
                    m_NodeStatus = new GenericNode(server, "Status", 11, false, false, null);
                    server.AddChild(m_NodeStatus, true);
                }

                // add capability node
                if (server.BrowseCapabilities)
                {
                    m_NodeCapabilities = new GenericNode(server, "Capabilities", 11, false, false, null);
                    server.AddChild(m_NodeCapabilities, true);
                }

                // add data node
                if (server.BrowseChildren)
                {
                    m_NodeChildren = new DAChild(server, "Items", 11, true, true, true, this);
                    ((DAChild)m_NodeChildren).IsBranch = true;

                    // set brwosing properties
                    ((DAChild)m_NodeChildren).ShowItemsInTree = server.ShowItemsInTree;
                    ((DAChild)m_NodeChildren).ShowPropertiesInTree = server.ShowPropertiesInTree;
                    ((DAChild)m_NodeChildren).ShowPropertiesInBrackets = server.ShowPropertiesInBrackets;
                    server.AddChild(m_NodeChildren, true);
                }
            }
            else
            {
                m_NodeStatus = m_NodeCapabilities = m_NodeChildren = server;
            }

			// connect to the server
			bool	connected;
			
			try
			{
                // save the browsing status
                bool browseChildren = server.BrowseChildren;

                // we need to connect
                if (DaServerMgt.IsConnected == false)
                {
                    // Connects only when not already connected, so repeated browses reuse the open
                    // connection.
                    ConnectInfo connectInfo = new ConnectInfo("en", false, false, 10000);
                    DaServerMgt.Connect(m_Url, m_ClientHandle, ref connectInfo, out connected);
                }

                // get the server nodes
                if (server.BrowseStatus)
                {
                    BrowseStatus(m_NodeStatus);
                }

                if (server.BrowseCapabilities)
                {
                    BrowseCapabilities(m_NodeCapabilities);
                }

                if (server.BrowseChildren)
                {
                    BrowseItems(m_NodeChildren, "", "");
                    m_NodeChildren.TreeNode.Expand();
                }

                // disconnect if necessary
                if (browseChildren == false)
                {
                    if (DaServerMgt.IsConnected == true)
                    {
                        DaServerMgt.Disconnect();
                    }
                }
			}
            catch (Exception exc)
			{
				HandleException(server, exc);
			}
        }
		#endregion
 
		#region DA specific - browse tags
		/// <summary>
		/// Lists the children of one branch. The continuation point starts empty, and the server
		/// leaves it non-empty while more elements remain.
		/// </summary>
		public void BrowseItems(TreeNodeBase parent, string itemPath, string itemName)
		{
			// make sure we start off clean
			parent.ClearChildren(false);  

			// get the children
			BrowseElement[] nodes = null;

			try
			{
				// The order matters: index 0 of the returned properties is read as the data type
				// and index 1 as the access rights, so reordering these IDs breaks both.
				int[] requestedProperties = new int[]
				{           
					(int)Fenvovo.ClientAce.OpcDaClient.PropertyID.DATATYPE,	// data type
					(int)Fenvovo.ClientAce.OpcDaClient.PropertyID.ACCESSRIGHTS	// access rights
				};

				// initial browse (might also be last browse if server does not take advantage of resume browse)
				string contPoint  = "";

				DaServerMgt.Browse(itemName, itemPath, ref contPoint, 0, BrowseFilter.All, requestedProperties, false, true, out nodes, out bool moreElems);

				// get more nodes if necessary
				if (contPoint != null && contPoint != string.Empty)
				{
					// we need to really track all of them this time:
					ArrayList allNodes = new ArrayList();

					while (true)
					{
						// keep track...
						foreach (BrowseElement element in nodes)
							allNodes.Add(element);

						// get another one
						nodes = null;

						// if we are done then exit
						if (contPoint == null || contPoint == string.Empty)
							break;

						// otherwise get some more
						DaServerMgt.Browse(itemName, itemPath, ref contPoint, 0, BrowseFilter.All, requestedProperties, false, true, out nodes, out moreElems);
					}

					// convert ArrayList to Array
					nodes = (BrowseElement[])allNodes.ToArray(typeof(BrowseElement));

					// while we are here...
					if (parent.TreeNode.ImageIndex == (int)NodeImage.ErrorBranchParent)
					{
						parent.TreeNode.ImageIndex = (int)NodeImage.BranchParent;  
					}
				}
			}
			catch (Exception exc)
			{
				// After a failure, nodes may be null; then nothing is added, and HandleError has
				// already marked the parent as browsed.
				HandleBrowseException(parent, exc);
			}
			
			// walk the list of returned nodes and add them to the tree
			if (nodes != null)
			{                         
				foreach (BrowseElement element in nodes)
				{
					// set up the node object
					DAChild child = null;

					// if this is an item which could be the result of a leaf/item/branch its kosher to move on...
					if (element.IsItem == true)
					{                       
						// branch node
						if(element.ItemPath.Length == 0 && element.ItemName.Length == 0)
						{
							child = new DAChild(parent, element.Name, 9, false, false, false, null);    
						}

						// leaf node
						else
						{
							// add node properties
							if (element.ItemProperties.RequestedItemProperties.Length == 0)
							{
								child = new DAChild(parent, element.Name, 9, false, false, false, null);
							}
								// show item properties
							else
							{
								bool showProperties				 = ((IDABrowsable)parent).ShowPropertiesInTree;
								bool showPropertiesInBrackets	 = ((IDABrowsable)parent).ShowPropertiesInBrackets;
								
								child								= new DAChild(parent, element.Name, 13, showProperties, true, showProperties, this); 
								 child.IsItem                        = element.IsItem;
								 child.Item.ItemPath                 = element.ItemPath;
								 child.Item.ItemName                 = element.ItemName;

								// create tag properties in brackets behind leaf node text
								StringBuilder strBuilder = new StringBuilder();
								if (element.ItemProperties != null && element.ItemProperties.RequestedItemProperties != null)
								{
									strBuilder.Append("   [ ");                     
								
									// take system type as value (Data Type = 1)
									if (element.ItemProperties.RequestedItemProperties.Length > 0 && element.ItemProperties.RequestedItemProperties[0].Value != null)
									{
										// A value that is not a Type falls back to typeof(object),
										// so the label still shows a type name.
										if (element.ItemProperties.RequestedItemProperties[0].Value is Type val)
										{
											 child.Item.DataType = val;
										}
										else
										{
											 child.Item.DataType = typeof(object);
										}
									}

									// take access rights as value (Access Rights = 5) 
									if (element.ItemProperties.RequestedItemProperties.Length > 1 && element.ItemProperties.RequestedItemProperties[1].Value != null)
									{
										string readable = element.ItemProperties.RequestedItemProperties[1].Value.ToString();

										// Values 1, 2 and 3 map to R, W and RW, giving labels like
										// "[ RW, Int32 ]". Any other value leaves AccessRights
										// unset, and nothing is written before the comma.
										if (readable == "1")
										{
											 child.Item.AccessRights = AccessRights.READONLY;
											strBuilder.Append("R");
										}
										else if (readable == "2")
										{
											 child.Item.AccessRights = AccessRights.WRITEONLY;
											strBuilder.Append("W");
										}
										else if (readable == "3")
										{
											 child.Item.AccessRights = AccessRights.READWRITE;
											strBuilder.Append("RW");
										}
									}

									strBuilder.Append(", ");

									// write the system type name in brackets behind the node
									if (child.Item.DataType != null)
									{
										// Strips the namespace, so System.Int32 is shown as Int32.
										strBuilder.Append(child.Item.DataType.ToString().Replace("System.", string.Empty));
									}
									else
									{
										strBuilder.Append("not defined");
									}

									strBuilder.Append(" ]");
								}
							
								// append text holding Data Types and Access Rights 
								// onto leaf node text
								if (showPropertiesInBrackets == true)
								{
									child.TreeNode.Text += strBuilder.ToString();
								}
							}
						}
					}
					
					// if its a branch, setup the dummy child and continue
					if (element.HasChildren == true)
					{
						if (child == null)
						{
							child = new DAChild(parent, element.Name, (int)NodeImage.BranchParent, true, true, true, this);
							 child.Item.ItemPath = element.ItemPath;
							 child.Item.ItemName = element.ItemName;
						}
						// set child properties if child has children
						else 
						{
							if (element.IsItem == false || element.ItemPath.Length != 0 || element.ItemName.Length != 0 )
							{
								child.HasChildren = true;
								child.ImageIndex  = (int)NodeImage.BranchParent;
							}
						}
						child.IsBranch    = true;
					}

					// if its just a folder that we can't expand - finalize the node anyway
					if (element.IsItem == false && element.HasChildren == false)
					{
						child = new DAChild(parent, element.Name, (int)NodeImage.BranchParent, false, false, false, null);     
					}

					// add the new node to the tree
					if (element.HasChildren == true || ((IDABrowsable)parent).ShowItemsInTree == true)
					{
						parent.AddChild(child, true);
					}
					else
					{
						parent.AddChild(child, false);
					}

					// setup browsing options
					child.ShowItemsInTree              = ((IDABrowsable)parent).ShowItemsInTree;
					child.ShowPropertiesInTree         = ((IDABrowsable)parent).ShowPropertiesInTree;
					child.ShowPropertiesInBrackets     = ((IDABrowsable)parent).ShowPropertiesInBrackets;
				}

				// set branch parent button
				if (parent is DAChild branch && branch.IsBranch)
				{
					branch.TreeNode.ImageIndex           = (int)NodeImage.BranchParent;
					branch.TreeNode.SelectedImageIndex   = (int)NodeImage.BranchParent;
				}
				// set node properties
				parent.ChildrenBrowsed = true;
			}
		}
		#endregion

		#region DA Specific - item/tag properties
		/// <summary>
		/// Requests every property (empty ID list) and stores them keyed by description in
		/// parent.Properties.
		/// </summary>
		public void GetAllProperties(DAChild parent)
		{
			// Properties hashes
			Hashtable properties = new Hashtable();

			// Create a IdentSpace for the get-Properties method
			ItemIdentifier[] items = new ItemIdentifier[1];
			items[0] = new ItemIdentifier(parent.Item.ItemName, parent.Item.ItemPath);

			 items[0].ItemPath = parent.Item.ItemPath;
  
			// Properties 
			ItemProperties[] itemProperties = null;
			int[] reqIDs = new int[0];
            
			// get all properties
			try
			{
				// If this throws, itemProperties stays null and an empty table is assigned below.
				DaServerMgt.GetProperties(ref items, reqIDs, true, true, out itemProperties);
			}
			catch (Exception exc)
			{
				HandleException(parent, exc);
			}

			if (itemProperties != null && itemProperties.Length > 0)
			{
				ItemProperties props = itemProperties[0];
				int tmpCounter = 1;

				foreach (ItemProperty itemProp in props.RequestedItemProperties)
				{
					object tmp = itemProp.Value;

					if (itemProp.Value != null)
					{
						// be generic for arrays
						if (itemProp.Value.GetType().BaseType == typeof(Array))
						{
							StringBuilder strBuilder = new StringBuilder();
							strBuilder.Append("{ ");

							// cast into Type
						    if (tmp is Array valArray)
							{
								for (int i=0; i<valArray.Length; i++)
								{
									strBuilder.Append(valArray.GetValue(i).ToString());

                                    if (i < valArray.Length - 1)
                                        strBuilder.Append(" | ");
								}
							}

							strBuilder.Append(" }");

							tmp = strBuilder.ToString();
						}

						// cast AccessRights properties into human readable
						else if (itemProp.PropertyID == (int)Fenvovo.ClientAce.OpcDaClient.PropertyID.ACCESSRIGHTS)
						{
							string	read = itemProp.Value.ToString();
							if (read == "1")
							{
								tmp = "readable";
							}
							else if (read == "2")
							{
								tmp = "writeable";
							}
							else if (read == "3")
							{
								tmp = "readWriteable";
							}
						}
					}

					string desc = itemProp.Description;
							
					// A failed property shows its result name as the value. An empty description
					// falls back to fixed labels for IDs 2, 3 and 4, otherwise to "Property ID:
					// n".
					if (!itemProp.ResultID.Succeeded)
					{
						if (desc.Length == 0)
						{
							if (itemProp.PropertyID == (int)Fenvovo.ClientAce.OpcDaClient.PropertyID.VALUE)
							{
								desc = "Item Value";
							}
							else if (itemProp.PropertyID == (int)Fenvovo.ClientAce.OpcDaClient.PropertyID.QUALITY)
							{
								desc = "Item Quality";
							}
							else if (itemProp.PropertyID == (int)Fenvovo.ClientAce.OpcDaClient.PropertyID.TIMESTAMP)
							{
								desc = "Item Timestamp";
							}
							else
							{
								desc = "Property ID: " + itemProp.PropertyID;
							}
						}

						tmp = itemProp.ResultID.Name;
					}

					// if we already have this key label, we re-create the
					// hash with a temp _x where x is a sequence number.
					if (properties.ContainsKey(desc))
					{
						desc = desc + "_" + (tmpCounter++);
					}

					// for some strange reason we may have multiple properties
					// with the same description
					properties.Add(desc, tmp);
				}
			}

			// Set Tag Properties hashes
			parent.Properties = properties;
		}


		/// <summary>
		/// Adds each property as a node with its value as a child node; a null value gives a node
		/// with the key only. Requires Properties to be non-null.
		/// </summary>
		private void ShowPropertiesInTree(DAChild parent)
		{
			ICollection keys = parent.Properties.Keys;

			//Fill TreeView with node properties
			foreach (string key in keys)
			{
				TreeNode node  = new TreeNode(key, (int)NodeImage.Leaf, (int)NodeImage.Leaf);

				if (parent.Properties[key] != null)
				{
					TreeNode child = new TreeNode(parent.Properties[key].ToString(), (int)NodeImage.Leaf, (int)NodeImage.Leaf);
					node.Nodes.Add(child);
				}

				parent.TreeNode.Nodes.Add(node);
			}

		}

		#endregion

		#region DA specific - server properties


		/// <summary>
		/// Browses the server status items and adds them as leaf nodes below the given parent.
		/// </summary>
		/// <param name="parent">node that receives the status items.</param>
		public void BrowseStatus(TreeNodeBase parent)
		{
			ArrayList nodeBuilder = new ArrayList();

			BrowseElement[] nodes = null;

			try
			{
				string contPoint = "";

				// Server Status : {C61808A5-ABCF-4fce-9A76-5E5F512F45C2}
                DaServerMgt.Browse("{C61808A5-ABCF-4fce-9A76-5E5F512F45C2}", "ValidateServer.Status", ref contPoint, 0, BrowseFilter.All, null, false, false, out nodes, out bool moreElems);

				if (nodes != null)
				{
					foreach (BrowseElement node in nodes)
					{
						GenericNode child = new GenericNode(parent, node.Name, (int)NodeImage.Leaf, false, false, null);
						parent.AddChild(child, true);
					}
				}
				else
				{
					nodeBuilder.Add("Error fetching status data.");

					foreach (string element in nodeBuilder)
					{
						GenericNode child = new GenericNode(parent, element, (int)NodeImage.Leaf, false, false, null);
						parent.AddChild(child, true);
					}
				}
			}
			catch (Exception exc)
			{
				HandleException(parent, exc);
			}
			finally
			{
				// The node is expanded even when the browse failed, so the error node stays
				// visible.
				parent.TreeNode.Expand();
			}

		}
		
		public void BrowseCapabilities(TreeNodeBase parent)
		{
			GetSupportedInterfaces(parent);
			GetSupportedLocales(parent);
		}


		private void GetSupportedInterfaces(TreeNodeBase parent)
		{
		}


		private void GetSupportedLocales(TreeNodeBase parent)
		{
		}
		#endregion

		#region exception handling

		private void HandleBrowseException(TreeNodeBase parent, Exception exc)
		{
			parent.TreeNode.ImageIndex         = (int)NodeImage.ErrorBranchParent;
			parent.TreeNode.SelectedImageIndex = (int)NodeImage.ErrorBranchParent;

			HandleException(parent, exc);
		}

		/// <summary>
		/// For OPC errors, the description is preferred, then the name, then the raw code. Other
		/// exceptions have CRLF replaced by a space so the message fits on one node line.
		/// </summary>
		private void HandleException(TreeNodeBase parent, Exception exc)
		{
			// for a better error message
			OPCException opcException = exc as OPCException;
			string error = null;
        
			if (opcException != null)
			{
				if (opcException.ResultID.Description != null && opcException.ResultID.Description.Length > 0)
				{
					error = opcException.ResultID.Description;
				}
				else if (opcException.ResultID.Name != null && opcException.ResultID.Name.Length > 0)
				{
					error = opcException.ResultID.Name;
				}
				else
				{
					error = "HRESULT: " + opcException.ResultID.Code;
				}
					   
				this.HandleError(parent, error);
				return;
			}

			// anything else
			this.HandleError(parent, exc.Message.Replace("\r\n", " "));
		}

		/// <summary>
		/// Replaces all children with a single error node and marks the parent as browsed.
		/// </summary>
		private void HandleError(TreeNodeBase parent, string error)
		{
			// clear the list
			parent.ClearChildren(false);
                
			GenericNode child = new GenericNode(parent, error, (int)NodeImage.Error, false, false, null);
			parent.AddChild(child, true);
			parent.ChildrenBrowsed = true;
		}
		#endregion
    }
}
