using System;
using System.Xml;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcCmnInternal;

namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Browse API for the persisted list of recently used host nodes.
	/// </summary>
	internal class RecentlyUsedNodesAPI : IBrowseAPI
	{
		#region Private Members
		/// <summary>
		/// The recently used list is kept in XML as ServerBrowser/RecentlyUsedNodes/Node elements
		/// with a Name attribute, newest first.
		/// </summary>
		private XmlDocument					m_Document						= null;
		private string						m_FileName						= null;
		private TreeNodeBase				m_Parent						= null;
		private ServerCategory[]			m_Specs							= new ServerCategory[0];
		private bool						m_SaveChanges					= true;
		private int							m_RecentlyUsedNodesCount		= 5;
		private int							m_CurrentNodeCount				= 0;
	
		#region Constants
		public const string RecentlyUsedNodesNodeAbsolut = @"ServerBrowser/RecentlyUsedNodes";
		public const string RecentlyUsedNodesNodeRelativ = @"RecentlyUsedNodes";
		public const string NodeAbsolut                  = @"ServerBrowser/RecentlyUsedNodes/Node";
		public const string NodeRelativ                  = @"Node";
		public const string NameAttribute                = @"Name";
		public const string AddNodeText					 = "<Select to add a node (press F2 to edit)>";
		#endregion
		#endregion

		#region Public members
		public string[] RecentNodes
		{
			get
			{
				// Returns every stored name, including those beyond MaxCount that are not shown.
				XmlNodeList nodeList = m_Document.SelectNodes(NodeAbsolut);
				string[] ret = new string[nodeList.Count];
				for (int i=0;i<nodeList.Count;i++) 
				{
					ret[i] = ((XmlElement)nodeList[i]).GetAttribute(NameAttribute);
				}
				return ret;
			}
			// Clears both the XML and the tree, then adds each name. Each new name goes to the
			// top, so the input ["a","b"] ends up with "b" first.
			set
			{
				// Remove all nodes
				XmlNode node = m_Document.SelectSingleNode(RecentlyUsedNodesNodeAbsolut);

				// Only remove nodes if there is a node to remove from
				if (node != null)
				{
					node.RemoveAll();
                    if (m_Parent != null)
                    {
                        foreach (TreeNodeBase child in m_Parent.Children)
                        {
                            child.TreeNode.Remove();
                        }
                        m_Parent.Children.RemoveRange(0, m_Parent.Children.Count);
                    }
                    m_CurrentNodeCount = 0;
				}
                
				foreach (string tempStr in value)
				{
					AddNode(tempStr);
				}
			}
		}

		public int MaxCount
		{
			get
			{
				return m_RecentlyUsedNodesCount;
			}
			set
			{
				m_RecentlyUsedNodesCount = value;

				// Rebuilds the shown list so that the new maximum takes effect at once.
				if (m_Parent != null)
				{
					m_Parent.ChildrenBrowsed = false;
					GetChildren(m_Parent);
				}
			}
		}
		#endregion

		#region Constructors and destructor
		public RecentlyUsedNodesAPI(XmlDocument document, ServerCategory[] specifications, string fileName, bool saveChanges, int maxCount)
		{
			m_Document						= document;
			m_Specs							= specifications;
			m_FileName						= fileName;
			m_SaveChanges					= saveChanges;
			m_RecentlyUsedNodesCount		= maxCount;
		} 
		#endregion

		#region IBrowseAPI members
		public void GetChildren(TreeNodeBase parent)
		{
			// make sure we start off clean
			parent.ClearChildren(false);
			// Remembered so that AddNode and RemoveNode can update this tree node later.
			m_Parent = parent;

			// reset the node count
			m_CurrentNodeCount = 0;

			// walk the recent list and add nodes
			XmlNodeList nodeList = m_Document.SelectNodes(NodeAbsolut);
			foreach (XmlElement node in nodeList)
			{
				string tempStr = node.GetAttribute(NameAttribute);

				// add host node prefix
				HostNodeEx hostNode = new HostNodeEx(parent, tempStr, (int)NodeImage.Headnode, true, true, APIManager.HostNodeAPI ,m_Specs);
				parent.AddChild(hostNode, true);
				hostNode.NodeRemoved += new HostNodeEx.RemovedNode(hostNode_NodeRemoved);
				hostNode.TreeNode.Tag = hostNode;

				m_CurrentNodeCount++;

				// stop once the configured maximum number of nodes is shown
				if (m_CurrentNodeCount >= m_RecentlyUsedNodesCount)
				{
					break;
				}
 
			}

			// Add the 'Enter New Name' node to the list
			TreeNode addItemNode = new TreeNode(AddNodeText, (int)NodeImage.AddItem, (int)NodeImage.AddItem);
			// The string Tag identifies the add entry. This entry is always the last node, after
			// the host nodes.
			addItemNode.Tag = AddNodeText;
			parent.TreeNode.Nodes.Add(addItemNode);
		}

		public void SetParent(TreeNodeBase parent)
		{
			m_Parent = parent;
		}


		#endregion
	
		#region Public Methods to Manipulate the Most recently used list
		/// <summary>
		/// Method to add a string directly to the node list.
		/// Will overwrite an existing node and move that one to the top.
		/// </summary>
		/// <param name="nodeName"></param>
		/// <returns>Returns if the node was added or not. If a node already exists as 
		/// one of the top n-ticks, it will NOT be added.</returns>
		public bool AddNode(string nodeName)
		{
			// Creates the container under the document element if it is missing, so the document
			// must have a root element.
			XmlNode node = m_Document.SelectSingleNode(RecentlyUsedNodesNodeAbsolut);
			if (node == null)
			{
				node = m_Document.CreateElement(RecentlyUsedNodesNodeRelativ);
				m_Document.DocumentElement.AppendChild(node);
			}

			// Search for node and get the position
			XmlElement existingNode = null;
			bool nodeExist = false;
			int position = 0;
			foreach (XmlElement xmlNode in node)
			{
				if (nodeName == xmlNode.GetAttribute(NameAttribute))
				{
					existingNode = xmlNode;
					nodeExist = true;
					break;
				}
				position++;
			}

			// If the node is already added within the "recently used nodes count",
			// we should return
			if (nodeExist && position < m_CurrentNodeCount)
			{
				return false;
			}

			if (!nodeExist)
			{
				existingNode = m_Document.CreateElement(NodeRelativ);
				existingNode.SetAttribute(NameAttribute, nodeName);
			}
			else
			{
				// Remove it and add it later as first
				node.RemoveChild(existingNode);
			}

			if (node.FirstChild != null) 
			{
				node.InsertBefore(existingNode, node.FirstChild);
			}
			else
			{
				node.AppendChild(existingNode);
			}

			// Now try to reflect the change on the host
			if (m_Parent != null)
			{
				HostNodeEx hostNode = new HostNodeEx(m_Parent, nodeName, (int)NodeImage.Headnode, true, true, APIManager.HostNodeAPI, m_Specs);
				// Inserted at index 0 to match the XML order, where the newest entry is first.
				m_Parent.AddChild(hostNode, 0);
				hostNode.NodeRemoved += new HostNodeEx.RemovedNode(hostNode_NodeRemoved);
				hostNode.TreeNode.Tag = hostNode;
			}
			
			// We need to save the document
			if (m_SaveChanges)
			{
				m_Document.Save(m_FileName);
			}

			if (m_Parent != null)
			{
				m_CurrentNodeCount++;

				// Remove the last node from the list if we have too many attributes
				if (m_CurrentNodeCount > m_RecentlyUsedNodesCount)
				{
					m_Parent.TreeNode.Nodes.RemoveAt(m_CurrentNodeCount - 1);
					m_Parent.Children.RemoveAt(m_CurrentNodeCount - 1);
					m_CurrentNodeCount--;
				}
			}

			return true;
		}


		/// <summary>
		/// Method to remove a node from the node list.
		/// </summary>
		/// <param name="nodeName"></param>
		public void RemoveNode(string nodeName)
		{
			XmlNode node = m_Document.SelectSingleNode(RecentlyUsedNodesNodeAbsolut);
			if (node != null)
			{
				// For each child element, check if the name attribute exits
				foreach (XmlElement xmlNode in node)
				{
					if (nodeName == xmlNode.GetAttribute(NameAttribute))
					{
						xmlNode.ParentNode.RemoveChild(xmlNode);
						break;
					}
				}

				// If a host is actually there, we should also remove it...
				foreach (TreeNodeBase node2 in m_Parent.Children)
				{
					if (nodeName == node2.Name)
					{
						m_Parent.Children.Remove(node2);
						node2.TreeNode.Remove();
						break;
					}
				}

				// We need to save the document
				if (m_SaveChanges)
				{
					m_Document.Save(m_FileName);
				}

				m_CurrentNodeCount--;
			}
		}
		#endregion

		#region Private Methods
		/// <summary>
		/// Event, that a remove node has been requested.
		/// </summary>
		/// <param name="sender"></param>
		private void hostNode_NodeRemoved(object sender, System.EventArgs args)
		{
			((HostNodeEx)sender).NodeRemoved -= new HostNodeEx.RemovedNode(hostNode_NodeRemoved);
			// Unsubscribes first, so the same node cannot trigger a second removal.
			RemoveNode(((HostNodeEx)sender).Name);
		}
		#endregion
	}
}
