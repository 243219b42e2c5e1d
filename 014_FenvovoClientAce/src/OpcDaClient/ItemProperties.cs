namespace Fenvovo.ClientAce.OpcDaClient
  {
	/// <summary>
	/// Encapsulates the ItemProperties structure.
	/// </summary>
	public class ItemProperties
	{

		/// <summary>
		/// Wrapped internal property set. The constructor creates it with the argument 0, and a
		/// browse element then replaces it.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ItemProperties m_ItemProperties=null;
		private ItemProperty[] m_RequestedItemProperties=null;

		internal ItemProperties()
		{
			m_ItemProperties=new Fenvovo.ClientAce.OpcDaClientInternal.ItemProperties(0);
		}

		/// <summary>
		/// Get the item properties for the item or group.
		/// </summary>
		public ItemProperty[] RequestedItemProperties
		{
			// Converted once into public ItemProperty wrappers and cached. This returns null while
			// the internal array is null, and the next call tries again.
			get
			{
				if(m_RequestedItemProperties==null && 
					m_ItemProperties.RequestedItemProperties!=null)
				{
					m_RequestedItemProperties=
						new ItemProperty[m_ItemProperties.RequestedItemProperties.Length];
					for(int i=0;i<m_ItemProperties.RequestedItemProperties.Length;i++)
					{
						m_RequestedItemProperties[i]=new ItemProperty();
						m_RequestedItemProperties[i].InternalItemProperty=
							m_ItemProperties.RequestedItemProperties[i];
					}
				}

				return m_RequestedItemProperties;
			}
		}


		/// <summary>
		/// Internal ItemProperties.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ItemProperties InternalItemProperties
		{
			get
			{
				return m_ItemProperties;
			}
			// Clears m_RequestedItemProperties, so the list is built again from the new
			// internal set.
			set
			{
				m_ItemProperties=value;
				m_RequestedItemProperties=null;
			}
		}
	}//public class ItemProperties
}
