using System;

namespace Fenvovo.ClientAce.OpcDaClient
{
	/// <summary>
	/// Class that encapsulates the value, quality and timestamp of an OPC item.
	/// </summary>
	public class ItemValue
	{

		/// <summary>
		/// Created eagerly, but InternalItemValue can set it to null. Value and Quality handle that
		/// case, while TimeStamp throws.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ItemValue m_Value=
			new Fenvovo.ClientAce.OpcDaClientInternal.ItemValue();
		private QualityID m_QualityID=null;

		public ItemValue()
		{
		}

		/// <summary>
		/// Value of the item.  The quality and the timestamp are only valid if the Value is non-null. 
		/// Also quality is always zero and timestamp is always 0 if this is Value the result of a write.
		/// </summary>
		public object Value
		{
			// A null backing object reads as a null value instead of throwing.
			get
			{
				if(m_Value==null)
					return null;
				else
					return m_Value.Value;
			}
			set
			{
				// No null check here, unlike the getter, so setting Value after a null
				// InternalItemValue throws.
				m_Value.Value=value;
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
			get
			{
				// Cached after the first read. With no backing value, the quality is reported as
				// QualityID(0).
				if(m_QualityID==null)
					// valid only if value!=null
					if(m_Value==null)
						m_QualityID=new QualityID(0);
					else
						m_QualityID=new QualityID(m_Value.Quality);
				return m_QualityID;
			}
		}

		/// <summary>
		/// Returns the timestamp of the value. The timestamp is a DateTime object in UTC (Universal Coordinated Time)
		/// meaning that GMT offsets and Daylight Savings Time do not effect the accuracy of the timestamp. It is
		/// the client applications responsibility to display this timestamp in the time format of the respected local time zone.
		/// The timestamp is only valid if the Value property is non-null.
		/// </summary>
		public DateTime TimeStamp
		{
			// Throws NullReferenceException if the backing value has been set to null.
			get
			{
				return m_Value.TimeStamp;
			}
		}

		/// <summary>
		/// Internal ItemValue.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ItemValue InternalItemValue
		{
			get
			{
				return m_Value;
			}
			set
			{
				// Drop the cached quality so it is rebuilt from the new backing value.
				m_QualityID=null;
				m_Value=value;
			}
		}

	}//public class ItemValue
}
