using System;

namespace Fenvovo.ClientAce.OpcDaClient
{
	/// <summary>
	/// Managed Base Class for OPC Exceptions.
	/// </summary>
	public class OPCException : ApplicationException
	{
		/// <summary>
		/// The internal exception that supplies the ResultID. Its message becomes this exception's
		/// Message unless an explicit message is given.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.OPCException m_Exception;
		private ResultID m_ResultID;

		/// <summary>
		/// Takes the message from the internal exception, so the argument must be non-null or
		/// base(...) throws before the body runs.
		/// </summary>
		internal OPCException(Fenvovo.ClientAce.OpcDaClientInternal.OPCException exception)
			: base(exception.Message)
		{
			m_Exception=exception;
		}

		/// <summary>
		/// Uses the caller's message instead of the internal one. The ResultID still comes from the
		/// internal exception.
		/// </summary>
		internal OPCException(Fenvovo.ClientAce.OpcDaClientInternal.OPCException exception,string message)
			: base(message)
		{
			m_Exception=null;
			m_ResultID=null;
			m_Exception=exception;
		}

		/// <summary>
		/// Returns the ResultID associated with the Exception.
		/// </summary>
		public ResultID ResultID
		{
			// Wrapped on first access. Throws if the stored internal exception is null.
			get
			{
				if(m_ResultID==null)
					m_ResultID=new ResultID(m_Exception.ResultID);
				return m_ResultID;
			}
		}

	}//public class OPCException : System.ApplicationException
}
