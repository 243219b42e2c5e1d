/*
 * Keeps one shared HostNodeAPI and one NetAPI in static fields; each Initialize method builds a
 * new instance that replaces the previous one, and each property returns null until its matching
 * Initialize method has run.
 */
using Fenvovo.ClientAce.OpcCmnInternal;

namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Holds the shared browse APIs for host nodes and the network.
	/// </summary>
	internal class APIManager
	{
		private static HostNodeAPI m_HostNodeAPI = null;
		private static NetAPI m_NetAPI = null;
		
		public static void InitializeHostNodeAPI(bool browseChildren, bool browseStatus, bool browseCapabilities)
		{
			m_HostNodeAPI = new HostNodeAPI(browseChildren, browseStatus, browseCapabilities);
		}

		public static HostNodeAPI HostNodeAPI 
		{
			get
			{
				return m_HostNodeAPI;
			}
		}


		public static void InitializeNetAPI(ServerCategory[] categories)
		{
			m_NetAPI = new NetAPI(categories);
		}
	
		public static NetAPI NetAPI
		{
			get
			{
				return m_NetAPI;
			}
		}
	}
}
