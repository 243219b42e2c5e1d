using System;

namespace Fenvovo.ClientAce.OpcDaClient
  {
	/// <summary>
	/// Class that encapsulates the Value, Quality, Timestamp and ResultID of an item's value callback.
	/// </summary>
	public class ItemValueCallback
	{
		/// <summary>
		/// Created eagerly so the getters work before the client assigns the callback data.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ItemValueCallback m_ItemValueCallback=
			new Fenvovo.ClientAce.OpcDaClientInternal.ItemValueCallback();
		private ResultID m_ResultID=null;
		private QualityID m_Quality=null;

		internal ItemValueCallback()
		{
		}

		/// <summary>
		/// Gets the client handle assigned by the client for subscription callbacks.
		/// </summary>
		public object ClientHandle
		{
			get
			{
				return m_ItemValueCallback.ClientHandle;
			}
		}

		/// <summary>
		/// The QualityID of the Value.  These are provided by the server and are generally defined by the data source.
		/// This is a subset of a standard that maps the implementation defined quality 
		/// indicators provided by servers of a specific OPC specification to a
		/// common enum set.
		/// </summary>
		public QualityID Quality
		{
			// Wrapped on first read and cached until InternalItemValueCallback is reassigned.
			get
			{
				// from ItemValue
				if(m_Quality==null)
					m_Quality=new QualityID(m_ItemValueCallback.Quality);
				return m_Quality;
			}
		}

		/// <summary>
		/// Result ID asociated with this subscription callback.
		/// </summary>
		public ResultID ResultID
		{
			// Lazily wrapped; it is cleared together with Quality when the backing object changes.
			get
			{
				if(m_ResultID==null)
					m_ResultID=new ResultID(m_ItemValueCallback.ResultID);
				return m_ResultID;
			}
		}

		/// <summary>
		/// Returns the timestamp of the value. The timestamp is a DateTime object in UTC (Universal Coordinated Time)
		/// meaning that GMT offsets and Daylight Savings Time do not effect the accuracy of the timestamp. It is
		/// the client applications responsibility to display this timestamp in the time format of the respected local time zone.
		/// </summary>
		public DateTime TimeStamp
		{
			get
			{
				return m_ItemValueCallback.TimeStamp;
			}
		}

		/// <summary>
		/// Value of the item.
		/// </summary>
		public object Value
		{
			get
			{
				return m_ItemValueCallback.Value;
			}
		}

		/// <summary>
		/// Internal ItemValueCallback.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ItemValueCallback InternalItemValueCallback
		{
			get
			{
				return m_ItemValueCallback;
			}
			// Both caches must be reset here. Otherwise Quality and ResultID would describe the
			// previous callback while Value and TimeStamp describe the new one.
			set
			{
				m_ResultID=null;
				m_Quality=null;
				m_ItemValueCallback=value;
			}
		}

	}//public class ItemValueCallback
}
