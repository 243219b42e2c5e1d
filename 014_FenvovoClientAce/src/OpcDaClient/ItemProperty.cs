using System;

namespace Fenvovo.ClientAce.OpcDaClient
  {
	/// <summary>
	/// Encapsulates the ItemProperty structure.
	/// </summary>
	public class ItemProperty
	{
		/// <summary>
		/// Created eagerly so a new ItemProperty is usable before any internal property is
		/// assigned.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ItemProperty m_ItemProperty=
			new Fenvovo.ClientAce.OpcDaClientInternal.ItemProperty();
		/// <summary>
		/// Cached wrapper for ResultID; it is reset whenever the internal property is replaced.
		/// </summary>
		private ResultID m_ResultID=null;
		

		public ItemProperty()
		{
		}

		/// <summary>
		/// Requested runtime data type of item in the OPC server (in terms of our native type system). Since our type system consists of
		/// value types which correspond uniquely to one variant VT_XXX type, it is equivalent to pass the VT_XXX
		/// type  that in the canonical OPC. The OPCBrowseServerAddressSpace interface
		/// returns this information under the OPC_BROWSE_ITEMID browse
		/// property. Setting a null reference will auto-select the canonical data type of the OPC server.
		/// </summary>
		public Type DataType
		{
			get
			{
				return m_ItemProperty.DataType;
			}
			set
			{
				m_ItemProperty.DataType=value;
			}
		}

		/// <summary>
		/// Name of the item.  In case the item does not have a name this string may be empty
		/// This member must be a valid item name for the item based on the following rules: 
		/// 1. If the ItemPath member is an empty string then this member specifies the fully qualified name of the property.
		/// Example: English Units for Tag.Value would be specified as Tag.Value.EngUnit. 
		/// 2. If the ItemPath member is not an empty string then this member specifies the property name relative to the 
		/// name specified in the ItemPath member. Example: If the item is Channel1.Device1.Tag1, item path is 
		/// set to Channel1.Device1, and this member is set to Tag1.EngUnit.
		/// </summary>
		public string ItemName
		{
			get
			{
				return m_ItemProperty.ItemName;
			}
			set
			{
				m_ItemProperty.ItemName=value;
			}
		}

		/// <summary>
		/// String that identifies the item within the OPC server. It is also called the 
		/// OPC item path. In case the item does not have an item path it will contain an empty string.
		/// </summary>
		public string ItemPath
		{
			get
			{
				return m_ItemProperty.ItemPath;
			}
			set
			{
				m_ItemProperty.ItemPath=value;
			}
		}

		/// <summary>
		/// Reserved for future use. This value should be 0.
		/// </summary>
		public ResultID ResultID
		{
			// Lazily wraps the internal ResultID and reuses it on later reads.
			get
			{
				if(m_ResultID==null)
					m_ResultID=new ResultID(m_ItemProperty.ResultID);
				return m_ResultID;
			}
		}

		/// <summary>
		/// The description of the property or an empty string if error OPC_E_INVALIDPID is returned.
		/// </summary>
		public string Description
		{
			get
			{
				return m_ItemProperty.Description;
			}
		}

		/// <summary>
		/// Get the property ID of this property.
		/// </summary>
		public int PropertyID
		{
			// Read-only; it comes from the server's property data, not from the client.
			get
			{
				return m_ItemProperty.PropertyID;
			}
		}

		/// <summary>
		/// The value of the property in the canonical type.  If an error occurs getting the value then the element will have a 
		/// null reference.
		/// </summary>
		public object Value
		{
			// Null when reading the property failed.
			get
			{
				return m_ItemProperty.Value;
			}
		}

		/// <summary>
		/// Internal ItemProperty.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ItemProperty InternalItemProperty
		{
			get
			{
				return m_ItemProperty;
			}
			// Clear the cached ResultID before swapping the backing object so the two cannot get
			// out of step.
			set
			{
				m_ResultID=null;
				m_ItemProperty=value;
			}
		}
	}//public class ItemProperty
}
