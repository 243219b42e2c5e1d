using System;
using System.Windows.Forms;
using System.Collections;

using Fenvovo.ClientAce.OpcCmnInternal;

namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Enumerates the OPC servers on a host on a worker thread, then finishes the host node on the
	/// UI thread.
	/// </summary>
	internal class HostNodeAPI : IBrowseAPI
	{
		#region Private Members
		private bool			m_BrowseChildren		= false;
		private bool			m_BrowseStatus			= false;
		private bool			m_BrowseCapabilities	= false;
		private OpcServerEnum	m_OpcEnum				= new OpcServerEnum();
		#endregion

		#region Constructors and destructor
		public HostNodeAPI(bool browseChildren, bool browseStatus, bool browseCapabilities)
		{
			m_BrowseStatus			= browseStatus;
			m_BrowseChildren		= browseChildren;
			m_BrowseCapabilities	= browseCapabilities;
		} 
		#endregion

		#region Delegates for asynchronous access

		private delegate HostNode GetCOMServersDelegate(HostNode parent);

		private delegate void CallbackDelegate(HostNode parent);

		#endregion

		#region BrowseAPI members
		/// <summary>
		/// The ";;browsing" suffix marks a browse in progress until OnCreateChildNodes removes it.
		/// Parent nodes stay locked until then.
		/// </summary>
		public void GetChildren(TreeNodeBase parent)
		{
			parent.TreeNode.ImageIndex         = (int)NodeImage.Connecting;            
			parent.TreeNode.SelectedImageIndex = (int)NodeImage.Connecting;
			parent.TreeNode.Text              += ";;browsing";

			// non of the parents are allowed to be reexplored
			parent.SetParentsUnrebrowsable();

			// call the method
			GetCOMServersDelegate caller = OnGetCOMServers;

			// call the method asyncronously
			caller.BeginInvoke((HostNode)parent, new AsyncCallback(AsyncCallbackFunction), caller);
		}
		#endregion

		#region local Member methods to support IBrowseAPI


		/// <summary>
		/// Runs on the worker thread. The nodes it builds are added but made visible only later, on
		/// the UI thread.
		/// </summary>
		private HostNode OnGetCOMServers(HostNode parent)
		{
			// make sure we start off clean
			parent.ClearChildren(false);

			// we will be using the server status to figure out what can be added 
			// to the tree view along with the server category to figure out the
			// type of interface being used
			ServerIdentifier[] servers = null;

			// get the OPC Specification which were given to the component
			ServerCategory[] categories = parent.GetCategories();

			// check whether the programm gave us an OPC Specification at)
			if (categories == null || categories.Length == 0)
			{
				GenericNode child = new GenericNode(parent, "No OPC Specification set.", (int)NodeImage.Error, false, false, null);
				parent.AddChild(child, false);
			}
			else
			{
				try
				{
					// get the name of the foreign machine ( convert 'Local Machine to localhost)
					string machineName = parent.Name;
					// The "Local Machine" display name is mapped to localhost before enumeration.
					if (machineName == "Local Machine")
					{
						machineName = "localhost";
					}

					// I'm use the ArrayList to keep track of ProgIDs being used just in case
					// a server registers with multiple ClassIDs
					ArrayList keeper = new ArrayList();

					// get the servers -- searchDCOM = false
					m_OpcEnum.EnumComServer(machineName, false, categories, out servers);

					// now, walk the list of servers and sort them for the tree view
					ArrayList trimmed = new ArrayList();

					// DA20 servers are inserted at the front, so they come first but in reverse
					// order among themselves. Other servers keep their enumeration order.
					foreach (ServerIdentifier server in servers)
					{
						// DA 2.0 servers are put at the top of the list
						if (server.Category == ServerCategory.DA20)
						{
							trimmed.Insert(0, server);
						}
						else
						{
							trimmed.Add(server);
						}
					}

					// now add the trimmed nodes to the tree:
					foreach (ServerIdentifier server in trimmed)
					{
						// see if we're already listed
						if (!keeper.Contains(server.ProgID))
						{
							// track the progID
							keeper.Add(server.ProgID);

							if (server.Category == ServerCategory.DA20)
							{
								DAServerAPI tmpAPI = new DAServerAPI(server.Url);
								COMServer node = new COMServer(parent, server.ProgID, (int)NodeImage.DA20, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, tmpAPI);
								node.SetUrl(server.Url);
								parent.AddChild(node, false);
							}
							else if (server.Category == ServerCategory.DA10)
							{
								DAServerAPI tmpAPI = new DAServerAPI(server.Url);
								COMServer node = new COMServer(parent, server.ProgID, (int)NodeImage.DA10, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, tmpAPI);
								node.SetUrl(server.Url);
								parent.AddChild(node, false);
							}
							else if (server.Category == ServerCategory.AE10)
							{
								// AE servers get no browse API, so they cannot be expanded into
								// items.
								COMServer node = new COMServer(parent, server.ProgID, (int)NodeImage.A10, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, null);
								node.SetUrl(server.Url);
								parent.AddChild(node, false);
							}
							else if (server.Category == ServerCategory.XMLDA10)
							{
								DAServerAPI tmpAPI = new DAServerAPI(server.Url);
								COMServer node = new COMServer(parent, server.ProgID, (int)NodeImage.XM10, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, tmpAPI);
								node.SetUrl(server.Url);
								parent.AddChild(node, false);
							}
						}
					}
				}
				catch (Exception exc)
				{
					// hopefully, we won't see any errors thrown here, but...
					// ...in the worst case add an error node
					GenericNode child = new GenericNode(parent, exc.Message, (int)NodeImage.Error, false, false, null);
					parent.AddChild(child, false);
				}
			}
			return parent;
		}


		/// <summary>
		/// Exceptions are swallowed here. If EndInvoke throws, the node keeps the Connecting icon
		/// and the ";;browsing" suffix.
		/// </summary>
		private void AsyncCallbackFunction(IAsyncResult ar)
		{ 
			try
			{
				// Retrieve the delegate. 
				GetCOMServersDelegate caller = (GetCOMServersDelegate)ar.AsyncState;
			
				// Call EndInvoke to retrieve output parameters. 
				HostNode parent = caller.EndInvoke(ar);

				// call back into the control
				CallbackDelegate callback = new CallbackDelegate(OnCreateChildNodes);
				// Marshals back to the UI thread through the TreeView that owns the node.
				parent.TreeNode.TreeView.BeginInvoke(callback, new object[] {parent});
			} 
			catch (Exception)
			{
			}
		}


		/// <summary>
		/// this one is called from the control
		/// </summary>
		/// <param name="parent"></param>
		private void OnCreateChildNodes(HostNode parent)
		{
			// update the tree view
			parent.SetChildrenVisible();

			// set the icon to running
			if (parent.Children.Count > 0)
			{
				parent.TreeNode.ImageIndex         = (int)NodeImage.Connected;
				parent.TreeNode.SelectedImageIndex = (int)NodeImage.Connected;
			}
           
			// No children, or a first child that is a GenericNode (an error or notice), shows the
			// plain network host icon.
			if (parent.Children.Count == 0 || parent.Children[0].GetType() == typeof(GenericNode))
			{
				// 'Network' host node
				parent.TreeNode.ImageIndex         = (int)NodeImage.NetworkHost;
				parent.TreeNode.SelectedImageIndex = (int)NodeImage.NetworkHost;
			}

			// set node properties
			parent.TreeNode.Text = parent.TreeNode.Text.Replace(";;browsing", "");     
			parent.ResetRebrowsable();
			parent.ChildrenBrowsed = true;
            parent.TreeNode.Expand();
		}
		#endregion
	}
}
