using System;

namespace Fenvovo.ClientAce.OpcDaClient
{     
		
	/// <summary>
	/// OPC Item Identifier.
	/// </summary>
	public class ItemIdentifier
    {
		/// <summary>
		/// The public properties all read and write through this object.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier m_ItemIdentifier=null;
		/// <summary>
		/// Lazily built wrapper around the internal ResultID; it is cleared whenever the internal
		/// identifier is replaced.
		/// </summary>
		private ResultID m_ResultID=null;

		/// <summary>
		/// The parameterless constructor leaves the client handle, item name and path at the
		/// internal defaults.
		/// </summary>
		public ItemIdentifier()
		{
			m_ItemIdentifier=new Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier();
		}

		public ItemIdentifier(string itemID,string itemPath)
		{
			m_ItemIdentifier=null;
			m_ResultID=null;
			m_ItemIdentifier=new Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier(itemID,
				itemPath);
		}

		/// <summary>
		/// The client handle passed here is stored as is and comes back in read, write and callback
		/// results.
		/// </summary>
		public ItemIdentifier(string itemID,string itemPath,object clientHandle)
		{
			m_ItemIdentifier=null;
			m_ResultID=null;
			m_ItemIdentifier=new Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier(itemID,
				itemPath,
				clientHandle);
		}

		/// <summary>
		/// Optional handle specified by the client. This handle is returned 
		/// by the server in the read, write and callback methods. In 2.0 servers this is 
		/// added to the item when it is added to a group. The group must not already
		/// have an item with this handle.
		/// </summary>
		public object ClientHandle
		{
			get
			{
				return m_ItemIdentifier.ClientHandle;
			}
			set
			{
				m_ItemIdentifier.ClientHandle=value;
			}
		}

		/// <summary>
		/// Requested runtime data type of item in the OPC server (in terms of our native type system). Since our type system consists of
		/// value types which correspond uniquely to one variant VT_XXX type, it is equivalent to pass the VT_XXX
		/// type << that in the canonical OPC. The OPCBrowseServerAddressSpace interface
		/// returns this information under the OPC_BROWSE_ITEMID browse
		/// property. Setting a null reference will auto-select the canonical data type of the OPC server.
		/// </summary>
		public Type DataType
		{
			get
			{
				return m_ItemIdentifier.DataType;
			}
			set
			{
				m_ItemIdentifier.DataType=value;
			}
		}

		/// <summary>
		/// String that identifies the item within the OPC server. It is also called the 
		/// OPC item ID. After successfully adding a new item (to a group) this field
		/// returns the effectively allocated ItemName if the last operation returned S_OK.
		/// It will return null if it could not be obtained. This can occur if the value could not 
		/// be obtained from the server. When calling AddItems an error in GetItemID will
		/// cause the entire call to fail. Call AddItem to determine the error.
		/// </summary>
		public string ItemName
		{
			get
			{
				return m_ItemIdentifier.ItemName;
			}
			set
			{
				m_ItemIdentifier.ItemName=value;
			}
		}

		/// <summary>
		/// String that identifies the item within the OPC server. It is also
		/// called the OPC item path. After successfully adding a new item (to a group) this
		/// field returns the effectively allocated ItemPath if the last operation returned S_OK.
		/// This field returns null if it could not be obtained. This can occur if the value could not be obtained
		/// from the server. When calling AddItems an error in GetItemID will
		/// cause the entire call to fail. Call AddItem to determine the error.
		/// </summary>
		public string ItemPath
		{
			get
			{
				return m_ItemIdentifier.ItemPath;
			}
			set
			{
				m_ItemIdentifier.ItemPath=value;
			}
		}

		/// <summary>
		/// Reserved for future use. This value should be 0.
		/// </summary>
		public ResultID ResultID
		{
			// Built once from the internal ResultID and cached. After the server updates the
			// internal object in place, this stays stale until InternalItemIdentifier is
			// reassigned.
			get
			{
				if(m_ResultID==null)
					m_ResultID=new ResultID(m_ItemIdentifier.ResultID);
				return m_ResultID;
			}
		}

		/// <summary>
		/// Value assigned by the server. If non-zero then it must be unique within the group. 
		/// While a server may return a zero value the canonical OPC interface cannot handle this.
		/// </summary>
		public int ServerHandle
		{
			// Read-only here, because the value is assigned by the server.
			get
			{
				return m_ItemIdentifier.ServerHandle;
			}
		}

		/// <summary>
		/// Internal ItemIdentifier.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier InternalItemIdentifier
		{
			get
			{
				return m_ItemIdentifier;
			}
			// Reset the cached ResultID first so the next read wraps the new internal object
			// instead of the old one.
			set
			{
				m_ResultID=null;
				m_ItemIdentifier=value;
			}
		}

    }//public class ItemIdentifier
}
