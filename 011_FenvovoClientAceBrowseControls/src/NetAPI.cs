using System;
using System.Windows.Forms;

using Fenvovo.ClientAce.OpcCmnInternal;


namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Enumerates the network below a node on a worker thread and finishes on the UI thread.
	/// </summary>
	internal class NetAPI : IBrowseAPI
	{
		#region Local Storage
		private	int						m_IndexStorage			= 0;
		private int						m_IndexSelectedStorage	= 0;
		private ServerCategory[]		m_Categories			= null;
		private WNetEnumWrapper			m_NetEnum				= new WNetEnumWrapper();
		#endregion

		#region Constructors
		public NetAPI(ServerCategory[] categories)
		{
			m_Categories = categories;
		}
		#endregion

		#region Delegates for Async access
		private delegate TreeNodeBase GetChildrenDelegate(GenericNode parent);

		private delegate void CallbackDelegate(GenericNode parent);

		#endregion

		#region IBrowseAPI Implementation
		public void GetChildren(TreeNodeBase parent)
		{
			// check if node has been expanded
			if (parent.TreeNode.Text.EndsWith(";;browsing"))
			{
				// do nothing
			}

			else
			{
				// make sure we start off clean
				parent.ClearChildren(false);       
         
				// update the node status
				parent.SetParentsUnrebrowsable();
				// The original icons are kept in instance fields and restored when the browse
				// ends. If two browses overlap on one NetAPI, both nodes get the values from the
				// browse started last.
				m_IndexStorage         = parent.TreeNode.ImageIndex;
				m_IndexSelectedStorage = parent.TreeNode.SelectedImageIndex;
				parent.TreeNode.ImageIndex         = (int)NodeImage.Connecting;            
				parent.TreeNode.SelectedImageIndex = (int)NodeImage.Connecting;
				parent.TreeNode.Text              += ";;browsing";
				
				// call the method
				GetChildrenDelegate caller = GetChildrenAsync;

				// call the method asyncronously
				caller.BeginInvoke((GenericNode)parent, new AsyncCallback(AsyncCallbackFunction), new object[] { caller, parent });
			}
		}
		#endregion
		#region Private Methods implementing the IBrowseAPI
		private TreeNodeBase GetChildrenAsync(GenericNode parent)
		{
			// A null Tag means the enumeration starts at the network root.
			if (parent.Tag == null)
			{
				m_NetEnum.WNetOpenEnum(null, parent, m_Categories);
			}
			else
			{
				m_NetEnum.WNetOpenEnum(parent.Tag, parent, m_Categories);
			}

			return parent;
		}


		/// <summary>
		/// asynchronous results from the threaded GetChildrenAsync call to 
		/// enumerate the network below the chosen node
		/// </summary>
		/// <param name="ar"></param>
		private void AsyncCallbackFunction(IAsyncResult ar)
		{ 
			// On failure, the exception is traced and the node gets back its icons and text.
			object[] state = (object[])ar.AsyncState;
			GenericNode browsed = (GenericNode)state[1];
			try
			{
				// Retrieve the delegate. 
				GetChildrenDelegate caller = (GetChildrenDelegate)state[0];
			
				// Call EndInvoke to retrieve output parameters. 
				TreeNodeBase parent = caller.EndInvoke(ar);

				// call back into the control
				CallbackDelegate callback = new CallbackDelegate(OnCreateChildNodes);
				parent.TreeNode.TreeView.BeginInvoke(callback, new object[] {parent});
			} 
			catch (Exception ex)
			{
				System.Diagnostics.Trace.WriteLine(ex.Message);
				try
				{
					browsed.TreeNode.TreeView.BeginInvoke(new CallbackDelegate(OnBrowseFailed), new object[] { browsed });
				}
				catch (Exception)
				{
				}
			}
		}


		private void OnBrowseFailed(GenericNode parent)
		{
			parent.TreeNode.ImageIndex         = m_IndexStorage;
			parent.TreeNode.SelectedImageIndex = m_IndexSelectedStorage;
			parent.TreeNode.Text               = parent.TreeNode.Text.Replace(";;browsing", "");
			parent.ResetRebrowsable();
		}


		private void OnCreateChildNodes(GenericNode parent)
		{
			// update the node status
			parent.SetChildrenVisible();  
			

			parent.TreeNode.ImageIndex         = m_IndexStorage;            
			parent.TreeNode.SelectedImageIndex = m_IndexSelectedStorage;
			 
			// Remove the ";;browsing"
			parent.TreeNode.Text               = parent.TreeNode.Text.Replace(";;browsing", "");

			parent.ResetRebrowsable();
			parent.ChildrenBrowsed = true;
			parent.TreeNode.Expand();
		}
		#endregion
	}
}
