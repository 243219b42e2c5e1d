using System;

using Fenvovo.ClientAce.OpcDaClientInternal;

namespace Fenvovo.ClientAce.OpcDaClient
{
	/// <summary>
	/// Read-only public view of one browse result, backed by an internal element.
	/// </summary>
	public class BrowseElement
	{
		/// <summary>
		/// Starts with an empty internal element so the properties never dereference null before
		/// InternalBrowseElement is assigned.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.BrowseElement m_BrowseElement=new Fenvovo.ClientAce.OpcDaClientInternal.BrowseElement();
		private ItemProperties m_ItemProperties=null;
		
		internal BrowseElement()
		{
		}

		/// <summary>
		/// Type and Name of the element.
		/// </summary>
		public string Name
		{	
			get
			{
				return m_BrowseElement.Name;
			}	
		}

		/// <summary>
		/// Item ID of the element.
		/// </summary>
		public string ItemName
		{	
			get
			{
				return m_BrowseElement.ItemName;
			}	
		}
		
		/// <summary>
		/// Item path of the element.
		/// </summary>
		public string ItemPath
		{	
			get 
			{
				return m_BrowseElement.ItemPath;
			}	
		}

		/// <summary>
		/// Is this an item.
		/// </summary>
		public bool IsItem
		{	
			get
			{
				return m_BrowseElement.IsItem;
			}	
		}

		/// <summary>
		/// Does this element have any children.
		/// </summary>
		public bool HasChildren
		{	
			get
			{
				return m_BrowseElement.HasChildren;
			}	
		}

		/// <summary>
		/// Item properties of this element.
		/// </summary>
		public ItemProperties ItemProperties
		{	
			// Built on first access and then cached. Assigning InternalBrowseElement later does
			// not refresh this cache, so it keeps the old element's properties.
			get
			{
				if(m_ItemProperties==null)
				{
					m_ItemProperties=new ItemProperties();
					m_ItemProperties.InternalItemProperties=m_BrowseElement.ItemProperties;
				}
				return m_ItemProperties;
			}	
		}

		/// <summary>
		/// Internal BrowseElement.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.BrowseElement InternalBrowseElement
		{
			get
			{
				return m_BrowseElement;
			}
			set
			{
				m_BrowseElement=value;
			}
		}
	}//public class BrowseElement
}
