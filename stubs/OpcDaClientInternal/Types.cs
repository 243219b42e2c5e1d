// Stand-in for the internal OPC DA client library (Fenvovo.ClientAce.OpcDaClientInternal): the value
// classes, result and quality codes, enums and exception that the public facade (014) and the
// browse controls (011, 012, 013) use. Codes are the numbers of the OPC DA specification.
using System;

namespace Fenvovo.ClientAce.OpcDaClientInternal
{
	public enum ReturnCode { Succeeded = 0, ItemError = 1, QualityNotGood = 2, ItemAndQualityError = 3, UnsupportedUpdateRate = 4, Failure = 5 }

	public enum ServerState { UNDEFINED = 0, DISCONNECTED = 1, ERRORSHUTDOWN = 2, ERRORWATCHDOG = 3, CONNECTED = 4 }

	public enum BrowseFilter { All = 0, Branch = 1, Item = 2 }

	public enum ConnectFlags { CONNECT_DEFAULT = 0, CONNECT_FULLBLOBS = 1 }

	public class ResultID
	{
		public static readonly ResultID WIN_S_OK = new ResultID(0);
		public static readonly ResultID WIN_S_FALSE = new ResultID(1);
		public static readonly ResultID WIN_E_FAIL = new ResultID(unchecked((int)0x80004005));
		public static readonly ResultID WIN_E_INVALIDARG = new ResultID(unchecked((int)0x80070057));
		public static readonly ResultID WIN_DISP_E_TYPEMISMATCH = new ResultID(unchecked((int)0x80020005));
		public static readonly ResultID WIN_CONNECT_E_NOCONNECTION = new ResultID(unchecked((int)0x80040200));
		public static readonly ResultID WIN_CONNECT_E_ADVISELIMIT = new ResultID(unchecked((int)0x80040201));
		public static readonly ResultID WIN_RPC_S_SERVER_UNAVAILABLE = new ResultID(unchecked((int)0x800706BA));
		public static readonly ResultID WIN_RPC_S_CALL_FAILED = new ResultID(unchecked((int)0x800706BE));
		public static readonly ResultID OPC_E_INVALIDHANDLE = new ResultID(unchecked((int)0xC0040001));
		public static readonly ResultID OPC_E_BADTYPE = new ResultID(unchecked((int)0xC0040004));
		public static readonly ResultID OPC_E_PUBLIC = new ResultID(unchecked((int)0xC0040005));
		public static readonly ResultID OPC_E_BADRIGHTS = new ResultID(unchecked((int)0xC0040006));
		public static readonly ResultID OPC_E_UNKNOWNITEMID = new ResultID(unchecked((int)0xC0040007));
		public static readonly ResultID OPC_E_INVALIDITEMID = new ResultID(unchecked((int)0xC0040008));
		public static readonly ResultID OPC_E_INVALIDFILTER = new ResultID(unchecked((int)0xC0040009));
		public static readonly ResultID OPC_E_UNKNOWNPATH = new ResultID(unchecked((int)0xC004000A));
		public static readonly ResultID OPC_E_RANGE = new ResultID(unchecked((int)0xC004000B));
		public static readonly ResultID OPC_E_DUPLICATENAME = new ResultID(unchecked((int)0xC004000C));
		public static readonly ResultID OPC_S_UNSUPPORTEDRATE = new ResultID(0x0004000D);
		public static readonly ResultID OPC_S_CLAMP = new ResultID(0x0004000E);
		public static readonly ResultID OPC_S_INUSE = new ResultID(0x0004000F);
		public static readonly ResultID OPC_E_INVALIDCONFIGFILE = new ResultID(unchecked((int)0xC0040010));
		public static readonly ResultID OPC_E_NOTFOUND = new ResultID(unchecked((int)0xC0040011));
		public static readonly ResultID OPC_E_INVALID_PID = new ResultID(unchecked((int)0xC0040203));
		public static readonly ResultID OPC_E_DEADBANDNOTSET = new ResultID(unchecked((int)0xC0040400));
		public static readonly ResultID OPC_E_DEADBANDNOTSUPPORTED = new ResultID(unchecked((int)0xC0040401));
		public static readonly ResultID OPC_E_NOBUFFERING = new ResultID(unchecked((int)0xC0040402));
		public static readonly ResultID OPC_E_INVALIDCONTINUATIONPOINT = new ResultID(unchecked((int)0xC0040403));
		public static readonly ResultID OPC_S_DATAQUEUEOVERFLOW = new ResultID(0x00040404);
		public static readonly ResultID OPC_E_RATENOTSET = new ResultID(unchecked((int)0xC0040405));
		public static readonly ResultID OPC_E_NOTSUPPORTED = new ResultID(unchecked((int)0xC0040406));

		private static readonly object[,] s_Texts =
		{
			{ 0, "S_OK", "" },
			{ WIN_S_FALSE.Code, "S_FALSE", "" },
			{ WIN_E_FAIL.Code, "E_FAIL", "Unspecified error." },
			{ WIN_E_INVALIDARG.Code, "E_INVALIDARG", "An argument is invalid." },
			{ WIN_DISP_E_TYPEMISMATCH.Code, "DISP_E_TYPEMISMATCH", "Type mismatch." },
			{ WIN_CONNECT_E_NOCONNECTION.Code, "CONNECT_E_NOCONNECTION", "The client is not connected to the server." },
			{ WIN_CONNECT_E_ADVISELIMIT.Code, "CONNECT_E_ADVISELIMIT", "Advise limit exceeded." },
			{ WIN_RPC_S_SERVER_UNAVAILABLE.Code, "RPC_S_SERVER_UNAVAILABLE", "The server is unavailable." },
			{ WIN_RPC_S_CALL_FAILED.Code, "RPC_S_CALL_FAILED", "The remote call failed." },
			{ OPC_E_INVALIDHANDLE.Code, "OPC_E_INVALIDHANDLE", "The handle is invalid." },
			{ OPC_E_BADTYPE.Code, "OPC_E_BADTYPE", "The server cannot convert between the requested and the canonical data type." },
			{ OPC_E_PUBLIC.Code, "OPC_E_PUBLIC", "The operation cannot be performed on a public group." },
			{ OPC_E_BADRIGHTS.Code, "OPC_E_BADRIGHTS", "The item's access rights do not allow the operation." },
			{ OPC_E_UNKNOWNITEMID.Code, "OPC_E_UNKNOWNITEMID", "The item ID is not defined in the server address space." },
			{ OPC_E_INVALIDITEMID.Code, "OPC_E_INVALIDITEMID", "The item ID does not conform to the server's syntax." },
			{ OPC_E_INVALIDFILTER.Code, "OPC_E_INVALIDFILTER", "The filter string is not valid." },
			{ OPC_E_UNKNOWNPATH.Code, "OPC_E_UNKNOWNPATH", "The item's access path is not known to the server." },
			{ OPC_E_RANGE.Code, "OPC_E_RANGE", "The value was out of range." },
			{ OPC_E_DUPLICATENAME.Code, "OPC_E_DUPLICATENAME", "Duplicate name not allowed." },
			{ OPC_S_UNSUPPORTEDRATE.Code, "OPC_S_UNSUPPORTEDRATE", "The server does not support the requested rate." },
			{ OPC_S_CLAMP.Code, "OPC_S_CLAMP", "A value passed to write was accepted but clamped." },
			{ OPC_S_INUSE.Code, "OPC_S_INUSE", "The operation cannot be performed because the object is being referenced." },
			{ OPC_E_INVALIDCONFIGFILE.Code, "OPC_E_INVALIDCONFIGFILE", "The server's configuration file is an invalid format." },
			{ OPC_E_NOTFOUND.Code, "OPC_E_NOTFOUND", "The requested object was not found." },
			{ OPC_E_INVALID_PID.Code, "OPC_E_INVALID_PID", "The property ID is not valid for the item." },
			{ OPC_E_DEADBANDNOTSET.Code, "OPC_E_DEADBANDNOTSET", "The item deadband has not been set." },
			{ OPC_E_DEADBANDNOTSUPPORTED.Code, "OPC_E_DEADBANDNOTSUPPORTED", "The item does not support deadband." },
			{ OPC_E_NOBUFFERING.Code, "OPC_E_NOBUFFERING", "The server does not support buffering." },
			{ OPC_E_INVALIDCONTINUATIONPOINT.Code, "OPC_E_INVALIDCONTINUATIONPOINT", "The continuation point is not valid." },
			{ OPC_S_DATAQUEUEOVERFLOW.Code, "OPC_S_DATAQUEUEOVERFLOW", "Not every detected change has been returned." },
			{ OPC_E_RATENOTSET.Code, "OPC_E_RATENOTSET", "There is no sampling rate set for the item." },
			{ OPC_E_NOTSUPPORTED.Code, "OPC_E_NOTSUPPORTED", "The server does not support writing of quality and/or timestamp." },
		};

		private readonly int m_Code;

		public ResultID(int code) { m_Code = code; }

		public int Code { get { return m_Code; } }
		public bool Succeeded { get { return m_Code >= 0; } }
		public string Name { get { return Text(1, "0x" + m_Code.ToString("X8")); } }
		public string Description { get { return Text(2, string.Empty); } }

		private string Text(int column, string otherwise)
		{
			for (int i = 0; i < s_Texts.GetLength(0); i++)
				if ((int)s_Texts[i, 0] == m_Code)
					return (string)s_Texts[i, column];
			return otherwise;
		}

		public static bool operator ==(ResultID a, ResultID b)
		{
			if ((object)a == null || (object)b == null) return (object)a == (object)b;
			return a.m_Code == b.m_Code;
		}
		public static bool operator !=(ResultID a, ResultID b) { return !(a == b); }
		public override bool Equals(object obj) { ResultID r = obj as ResultID; return (object)r != null && r.m_Code == m_Code; }
		public override int GetHashCode() { return m_Code; }
		public override string ToString() { return Name; }
	}

	public class QualityID
	{
		public const int OPC_QUALITY_GOOD = 0xC0;
		public const int OPC_QUALITY_LOCAL_OVERRIDE = 0xD8;
		public const int OPC_QUALITY_BAD = 0x00;
		public const int OPC_QUALITY_CONFIG_ERROR = 0x04;
		public const int OPC_QUALITY_NOT_CONNECTED = 0x08;
		public const int OPC_QUALITY_DEVICE_FAILURE = 0x0C;
		public const int OPC_QUALITY_SENSOR_FAILURE = 0x10;
		public const int OPC_QUALITY_LAST_KNOWN = 0x14;
		public const int OPC_QUALITY_COMM_FAILURE = 0x18;
		public const int OPC_QUALITY_OUT_OF_SERVICE = 0x1C;
		public const int OPC_QUALITY_WAITING_FOR_INITIAL_DATA = 0x20;
		public const int OPC_QUALITY_UNCERTAIN = 0x40;
		public const int OPC_QUALITY_LAST_USABLE = 0x44;
		public const int OPC_QUALITY_SENSOR_CAL = 0x50;
		public const int OPC_QUALITY_EGU_EXCEEDED = 0x54;
		public const int OPC_QUALITY_SUB_NORMAL = 0x58;

		private readonly int m_Code;

		public QualityID(int code) { m_Code = code; }

		public int FullCode { get { return m_Code; } }
		public int Quality { get { return m_Code & 0xFC; } }
		public int LimitBits { get { return m_Code & 0x03; } }
		public int VendorBits { get { return (m_Code >> 8) & 0xFF; } }
		public bool IsGood { get { return (m_Code & 0xC0) == 0xC0; } }

		public string Name
		{
			get
			{
				foreach (System.Reflection.FieldInfo f in typeof(QualityID).GetFields())
					if (f.IsLiteral && (int)f.GetRawConstantValue() == Quality)
						return f.Name;
				return "0x" + m_Code.ToString("X4");
			}
		}
		public string Description { get { return Name.Replace("OPC_QUALITY_", "").Replace('_', ' ').ToLower(); } }
		public override string ToString() { return Name; }
	}

	public class OPCException : ApplicationException
	{
		private readonly ResultID m_ResultID;
		public OPCException(ResultID resultID) : base(resultID.Description) { m_ResultID = resultID; }
		public ResultID ResultID { get { return m_ResultID; } }
	}

	public class ConnectInfo
	{
		public ConnectInfo() : this("en", false, false, 10000) { }
		public ConnectInfo(string localID, bool retryInitialConnection, bool retryAfterConnectionError, int keepAliveTime)
		{
			LocalID = localID;
			RetryInitialConnection = retryInitialConnection;
			RetryAfterConnectionError = retryAfterConnectionError;
			KeepAliveTime = keepAliveTime;
		}
		public string LocalID { get; set; }
		public bool RetryInitialConnection { get; set; }
		public bool RetryAfterConnectionError { get; set; }
		private int m_KeepAliveTime;
		/// <summary>Zero disables keep-alive; anything below 1000 ms becomes 1000 ms.</summary>
		public int KeepAliveTime
		{
			get { return m_KeepAliveTime; }
			set { m_KeepAliveTime = value <= 0 ? 0 : Math.Max(value, 1000); }
		}
	}

	public class ItemIdentifier
	{
		public ItemIdentifier() : this(string.Empty, string.Empty, null) { }
		public ItemIdentifier(string itemID, string itemPath) : this(itemID, itemPath, null) { }
		public ItemIdentifier(string itemID, string itemPath, object clientHandle)
		{
			ItemName = itemID;
			ItemPath = itemPath;
			ClientHandle = clientHandle;
			ResultID = ResultID.WIN_S_OK;
		}
		public object ClientHandle { get; set; }
		public Type DataType { get; set; }
		public string ItemName { get; set; }
		public string ItemPath { get; set; }
		public ResultID ResultID { get; set; }
		public int ServerHandle { get; set; }
	}

	public class ItemValue
	{
		public ItemValue() { Quality = new QualityID(QualityID.OPC_QUALITY_BAD); }
		public object Value { get; set; }
		public QualityID Quality { get; set; }
		public DateTime TimeStamp { get; set; }
	}

	public class ItemValueCallback : ItemValue
	{
		public ItemValueCallback() { ResultID = ResultID.WIN_S_OK; }
		public object ClientHandle { get; set; }
		public ResultID ResultID { get; set; }
	}

	public class ItemResultCallback
	{
		public ItemResultCallback(object clientHandle, ResultID resultID) { ClientHandle = clientHandle; ResultID = resultID; }
		public object ClientHandle { get; set; }
		public ResultID ResultID { get; set; }
	}

	public class ItemProperty
	{
		public ItemProperty() { ResultID = ResultID.WIN_S_OK; Description = string.Empty; }
		public Type DataType { get; set; }
		public string ItemName { get; set; }
		public string ItemPath { get; set; }
		public ResultID ResultID { get; set; }
		public string Description { get; set; }
		public int PropertyID { get; set; }
		public object Value { get; set; }
	}

	public class ItemProperties
	{
		public ItemProperties(int count) { RequestedItemProperties = new ItemProperty[count]; }
		public ItemProperty[] RequestedItemProperties { get; set; }
	}

	public class BrowseElement
	{
		public BrowseElement() { Name = ItemName = ItemPath = string.Empty; ItemProperties = new ItemProperties(0); }
		public string Name { get; set; }
		public string ItemName { get; set; }
		public string ItemPath { get; set; }
		public bool IsItem { get; set; }
		public bool HasChildren { get; set; }
		public ItemProperties ItemProperties { get; set; }
	}
}
