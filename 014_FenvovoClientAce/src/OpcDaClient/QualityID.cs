/*
 * Wraps an object of the internal QualityID class and exposes its code, name, description and bit
 * fields through read-only properties that only forward to it. Sixteen shared static instances are
 * built when the type initializes, one for each same-named internal quality. Other instances come
 * from the two internal constructors, which either wrap an existing internal object or build one
 * from a raw code. The wrapped object can be replaced later through InternalQualityID, and every
 * getter reads whichever object is held at that moment.
 */
using System;
using Fenvovo.ClientAce.OpcDaClientInternal;

namespace Fenvovo.ClientAce.OpcDaClient
{
	/// <summary>
	/// Equals and == are not overridden, so comparison is by reference: a new wrapper built from
	/// the same code as OPC_QUALITY_GOOD is not == to it.
	/// </summary>
	public class QualityID
	{
		//take from QualityID class
		public static QualityID OPC_QUALITY_GOOD = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_GOOD);						
		/// <summary>
		/// These fields are not readonly, and each is one wrapper shared by all callers, so
		/// reassigning a field or setting its InternalQualityID changes what every reader of that
		/// field sees.
		/// </summary>
		public static QualityID OPC_QUALITY_LOCAL_OVERRIDE = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_LOCAL_OVERRIDE);
		public static QualityID OPC_QUALITY_BAD = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_BAD);
		public static QualityID OPC_QUALITY_CONFIG_ERROR = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_CONFIG_ERROR);
		public static QualityID OPC_QUALITY_NOT_CONNECTED = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_NOT_CONNECTED);
		public static QualityID OPC_QUALITY_DEVICE_FAILURE = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_DEVICE_FAILURE);
		public static QualityID OPC_QUALITY_SENSOR_FAILURE = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_SENSOR_FAILURE);
		public static QualityID OPC_QUALITY_LAST_KNOWN = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_LAST_KNOWN);
		public static QualityID OPC_QUALITY_COMM_FAILURE = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_COMM_FAILURE);
		public static QualityID OPC_QUALITY_OUT_OF_SERVICE = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_OUT_OF_SERVICE);
		public static QualityID OPC_QUALITY_WAITING_FOR_INITIAL_DATA = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_WAITING_FOR_INITIAL_DATA);
		public static QualityID OPC_QUALITY_UNCERTAIN = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_UNCERTAIN);
		public static QualityID OPC_QUALITY_LAST_USABLE = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_LAST_USABLE);
		public static QualityID OPC_QUALITY_SENSOR_CAL = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_SENSOR_CAL);
		public static QualityID OPC_QUALITY_EGU_EXCEEDED = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_EGU_EXCEEDED);
		public static QualityID OPC_QUALITY_SUB_NORMAL = new QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID.OPC_QUALITY_SUB_NORMAL);

		
		/// <summary>
		/// The reference is stored as given, so this wrapper and the caller share one internal
		/// object.
		/// </summary>
		internal QualityID(Fenvovo.ClientAce.OpcDaClientInternal.QualityID qualityID)
		{
			m_QualityID = qualityID;
		}
		/// <summary>
		/// In an unchecked context the cast wraps large values, for example 0x80000000 becomes
		/// -2147483648 before it reaches the internal constructor.
		/// </summary>
		internal QualityID(uint code)
		{
			m_QualityID = new Fenvovo.ClientAce.OpcDaClientInternal.QualityID((Int32)code);
		}
		/// <summary>
		/// The initializer runs before either constructor body, which then assigns the field, so it
		/// holds null afterwards only if null was passed in.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.QualityID m_QualityID = null;
		public string Description
		{
			get
			{
				return m_QualityID.Description;
			}
		}
		public Int32 FullCode
		{
			get
			{
				return m_QualityID.FullCode;
			}
		}
		public bool IsGood
		{
			get
			{
				return m_QualityID.IsGood;
			}
		}
		public string Name
		{
			get
			{
				return m_QualityID.Name;
			}
		}
		public Int32 Quality
		{
			get
			{
				return m_QualityID.Quality;
			}
		}
		public Int32  LimitBits
		{
			get
			{
				return m_QualityID.LimitBits;
			}
		}
		public Int32 VendorBits
		{
			get
			{
				return m_QualityID.VendorBits;
			}
		}
		internal Fenvovo.ClientAce.OpcDaClientInternal.QualityID InternalQualityID
		{
			get
			{
				return m_QualityID;
			}
			// Assigning null here makes every public getter throw NullReferenceException.
			set
			{
				m_QualityID = value;
			}
		}		
	}
}
