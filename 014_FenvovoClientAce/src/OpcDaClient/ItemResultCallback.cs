namespace Fenvovo.ClientAce.OpcDaClient
  {
	/// <summary>
	/// Encapsulates the ItemResultCallback struct.
	/// </summary>
	public class ItemResultCallback
	{
		/// <summary>
		/// Set only through the internal constructor or setter. The getters assume it is non-null.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ItemResultCallback m_ItemResultCallback=null;
		private ResultID m_ResultID=null;

		internal ItemResultCallback(Fenvovo.ClientAce.OpcDaClientInternal.ItemResultCallback itemResultCallback)
		{
			m_ItemResultCallback=itemResultCallback;
		}

		/// <summary>
		/// Gets the client handle assigned by the client for subscription callbacks.
		/// </summary>
		public object ClientHandle
		{
			get
			{
				return m_ItemResultCallback.ClientHandle;
			}
		}

		/// <summary>
		/// Gets the result ID for the subscription callback.
		/// </summary>
		public ResultID ResultID
		{
			// Wrapped once and cached. Unlike the other wrappers, the setter below does not clear
			// this cache.
			get
			{
				if(m_ResultID==null)
					m_ResultID=new ResultID(m_ItemResultCallback.ResultID);
				return m_ResultID;
			}
		}

		/// <summary>
		/// Internal ItemResultCallback.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ItemResultCallback InternalItemResultCallback
		{
			get
			{
				return m_ItemResultCallback;
			}
			// Replaces the backing object but leaves m_ResultID as it is, so an earlier ResultID
			// read keeps returning the previous result.
			set
			{
				m_ItemResultCallback=value;
			}
		}

	}//public class ItemResultCallback
}
