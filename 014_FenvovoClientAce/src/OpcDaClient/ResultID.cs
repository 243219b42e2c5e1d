/*
 * Exposes OPC DA and Windows result codes to callers through a public type that wraps an instance
 * of the internal ResultID and passes Description, Code, Succeeded and Name through to it.
 * Internal code builds instances either from an internal object or from a raw code. Static fields
 * offer ready-made wrappers for the common codes. The == and != operators defer to the wrapped
 * internal objects, while Equals and GetHashCode go by the numeric Code alone.
 */
using System;

namespace Fenvovo.ClientAce.OpcDaClient
{
	public class ResultID
	{
		
		/// <summary>
		/// Wrapped internal result that every property reads from; only the constructors assign it,
		/// and nothing replaces it afterwards.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ResultID m_ResultID = null;

		/// <summary>
		/// Stores the object as given with no null check, so a null argument makes every property
		/// throw NullReferenceException when read.
		/// </summary>
		internal ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID resultID)
		{
			m_ResultID = resultID;
		}

		/// <summary>
		/// The uint is cast to int first; in the default unchecked context values above
		/// int.MaxValue wrap to negatives, e.g. 4294967295 becomes -1, so high-bit codes still fit.
		/// </summary>
		internal ResultID(uint code)
		{
			m_ResultID = new Fenvovo.ClientAce.OpcDaClientInternal.ResultID((int)code);
		}

		/// <summary>
		/// Each predefined code wraps the matching member of the internal type; they are created
		/// once, in this order, when the type is first initialized.
		/// </summary>
		public static ResultID CONNECT_E_NOCONNECTION = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_CONNECT_E_NOCONNECTION);
		public static ResultID CONNECT_E_ADVISELIMIT = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_CONNECT_E_ADVISELIMIT);
		public static ResultID E_INVALIDHANDLE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_INVALIDHANDLE);
		public static ResultID E_BADTYPE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_BADTYPE);
		public static ResultID E_PUBLIC = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_PUBLIC);
		public static ResultID E_BADRIGHTS = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_BADRIGHTS);
		public static ResultID E_UNKNOWNITEMID = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_UNKNOWNITEMID);
		public static ResultID E_INVALIDITEMID = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_INVALIDITEMID);
		public static ResultID E_INVALIDFILTER = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_INVALIDFILTER);
		public static ResultID E_UNKNOWNPATH = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_UNKNOWNPATH);
		public static ResultID E_RANGE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_RANGE);
		public static ResultID E_DUPLICATENAME = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_DUPLICATENAME);
		public static ResultID S_UNSUPPORTEDRATE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_S_UNSUPPORTEDRATE);
		public static ResultID S_CLAMP = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_S_CLAMP);
		public static ResultID S_INUSE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_S_INUSE);
		public static ResultID E_INVALIDCONFIGFILE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_INVALIDCONFIGFILE);
		public static ResultID E_NOTFOUND = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_NOTFOUND);
		public static ResultID E_INVALID_PID = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_INVALID_PID);
		public static ResultID E_DEADBANDNOTSET = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_DEADBANDNOTSET);
		public static ResultID E_DEADBANDNOTSUPPORTED = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_DEADBANDNOTSUPPORTED);
		public static ResultID E_NOBUFFERING = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_NOBUFFERING);
		public static ResultID E_INVALIDCONTINUATIONPOINT = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_INVALIDCONTINUATIONPOINT);
		public static ResultID S_DATAQUEUEOVERFLOW = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_S_DATAQUEUEOVERFLOW);
		public static ResultID E_RATENOTSET = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_RATENOTSET);
		public static ResultID E_NOTSUPPORTED = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_NOTSUPPORTED);

		public static ResultID DISP_E_TYPEMISMATCH = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_DISP_E_TYPEMISMATCH);
		public static ResultID E_INVALIDARG = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_E_INVALIDARG);
		public static ResultID E_FAIL = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_E_FAIL);
		public static ResultID RPC_S_SERVER_UNAVAILABLE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_RPC_S_SERVER_UNAVAILABLE);
		public static ResultID RPC_S_CALL_FAILED = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_RPC_S_CALL_FAILED);
		public static ResultID WIN_S_OK = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_S_OK);
		public static ResultID WIN_S_FALSE = new ResultID(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.WIN_S_FALSE);


		public String Description
		{
			get {return m_ResultID.Description; }
		}

		public int Code
		{
			get {return m_ResultID.Code; }
		}

		public bool Succeeded
		{
			get {return m_ResultID.Succeeded; }
		}

		public String Name
		{
			get {return m_ResultID.Name; }
		}

		internal Fenvovo.ClientAce.OpcDaClientInternal.ResultID InternalResultID
		{
			get {return m_ResultID; }
		}

		public static bool operator == (ResultID operand ,ResultID operand2)
		{
			// The casts to Object make these plain reference null tests; without them operand ==
			// null would call this operator again and recurse without end.
			if ((Object)operand == null && (Object)operand2 == null) return true;
			if ((Object)operand == null || (Object)operand2 == null) return false;
			// Two non-null wrappers are equal when the internal type's == says their wrapped
			// objects are.
			return operand.m_ResultID == operand2.m_ResultID;
		}


		public static bool operator != (ResultID operand ,ResultID operand2)
		{
			return !(operand == operand2);
		}


		public override bool Equals(Object obj)
		{
			ResultID rs = obj as ResultID;
			// This test goes through the overloaded operator, which is true only when rs is a null
			// reference, covering both a null obj and an object of another type.
			if (rs == null)
				return false;
			// Matching numeric codes is enough here, whichever wrapped objects hold them.
			return this.Code == rs.Code;
		}

		public override int GetHashCode()
		{
			// Hashing the same Code that Equals compares keeps objects that are equal in the same
			// hash bucket.
			return this.Code.GetHashCode();
		}

	}
}
