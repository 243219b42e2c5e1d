namespace Fenvovo.ClientAce.OpcDaClient
{     
	/// <summary>
	/// A class that encapsulates all the connection information for the OPC COM server.  This class is used to configure the 
	/// client object prior to connecting to a server.
	/// </summary>
	public class ConnectInfo
    {
		/// <summary>
		/// Every property delegates to this object; both constructors always assign it.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.ConnectInfo m_ConnectInfo=null;

		public ConnectInfo()
		{
			m_ConnectInfo=new Fenvovo.ClientAce.OpcDaClientInternal.ConnectInfo();
		}

		/// <summary>
		/// The arguments are passed to the internal object in its own order, which differs from the
		/// order of this signature.
		/// </summary>
		public ConnectInfo(string localID,bool retryInitialConnection,bool retryAfterConnectionError,int keepAliveTime)
		{
			m_ConnectInfo=null;
			m_ConnectInfo=new Fenvovo.ClientAce.OpcDaClientInternal.ConnectInfo(localID,
				retryInitialConnection,
				retryAfterConnectionError,
				keepAliveTime);
		}

		/// <summary>
		/// Local ID of the client application.
		/// </summary>
		public string LocalID
		{
			get
			{
				return m_ConnectInfo.LocalID;
			}
			set
			{
				m_ConnectInfo.LocalID=value;
			}
		}

		/// <summary>
		/// The amount of time between keep alive checks specified in milliseconds.  A keep alive setting of zero (0) disables keep alive monitoring
		/// of the connection.  A value less than 1000 milliseconds is set to 1000 milliseconds.
		/// </summary>
		public int KeepAliveTime
		{
			get
			{
				return m_ConnectInfo.KeepAliveTime;
			}
			set
			{
				m_ConnectInfo.KeepAliveTime=value;
			}
		}

		/// <summary>
		/// Indicates that data exchange will be retried if the connection fails.  If this is set to false then the 
		/// client application must manually reconnect.  This value is ignored if the KeepAliveTime is set to zero.
		/// </summary>
		public bool RetryAfterConnectionError
		{
			get
			{
				return m_ConnectInfo.RetryAfterConnectionError;
			}
			set
			{
				m_ConnectInfo.RetryAfterConnectionError=value;
			}
		}

		/// <summary>
		/// Indicates that the initial connection to a server will be retried startup if the server fails to connect, 
		/// of there is terminal server not available.
		/// </summary>
		public bool RetryInitialConnection
		{
			get
			{
				return m_ConnectInfo.RetryInitialConnection;
			}
			set
			{
				m_ConnectInfo.RetryInitialConnection=value;
			}
		}

		/// <summary>
		/// Getter only, so the internal object cannot be replaced after construction; the client
		/// reads its connection settings from here.
		/// </summary>
		internal Fenvovo.ClientAce.OpcDaClientInternal.ConnectInfo InternalConnectInfo
		{
			get
			{
				return m_ConnectInfo;
			}
		}

    }//public class ConnectInfo
}
