// Stand-in for the internal server enumeration of the OPC client library
// (Fenvovo.ClientAce.OpcCmnInternal). There is no COM registry here: the only OPC server on any
// node is the in-process stand-in server (StandInServer), listed for the local machine.
using System;
using System.Collections.Generic;

namespace Fenvovo.ClientAce.OpcCmnInternal
{
	/// <summary>Numbered so that the public ServerCategory (OPCDA, OPCDX, OPCAE, OPCHDA, OPCXMLDA) casts onto it.</summary>
	public enum ServerCategory { DA20 = 0, DX10 = 1, AE10 = 2, HDA10 = 3, XMLDA10 = 4, DA10 = 5, DA30 = 6 }

	public class ServerIdentifier
	{
		public ServerIdentifier(string url) { Url = url; HostName = "localhost"; Category = ServerCategory.DA20; }
		public ServerIdentifier(string nodeName, string progId, string clsid, ServerCategory category)
		{
			HostName = string.IsNullOrEmpty(nodeName) ? "localhost" : nodeName;
			ProgID = progId;
			CLSID = clsid;
			Category = category;
			Url = (category == ServerCategory.DX10 ? "opcdx" : category == ServerCategory.AE10 ? "opcae" : "opcda")
				+ "://" + HostName + "/" + progId + "/{" + clsid + "}";
		}
		public string ProgID { get; set; }
		public string HostName { get; set; }
		public string Url { get; set; }
		public string CLSID { get; set; }
		public ServerCategory Category { get; set; }
	}

	public class OpcServerEnum
	{
		/// <summary>The stand-in server is a DA 2.0 server on this machine; it is listed when DA20 is asked for, or all servers.</summary>
		public void EnumComServer(string nodeName, bool returnAllServers, ServerCategory[] serverCategories, out ServerIdentifier[] servers)
		{
			List<ServerIdentifier> list = new List<ServerIdentifier>();
			bool wanted = returnAllServers || serverCategories == null || Array.IndexOf(serverCategories, ServerCategory.DA20) >= 0;
			if (wanted && Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.IsLocalNode(nodeName))
				list.Add(new ServerIdentifier(nodeName, Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.ProgID,
					Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.Clsid, ServerCategory.DA20));
			servers = list.ToArray();
		}

		public void ClsidFromProgId(string nodeName, string progId, out string clsid)
		{
			if (string.Equals(progId, Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.ProgID, StringComparison.OrdinalIgnoreCase)
				&& Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.IsLocalNode(nodeName))
				clsid = Fenvovo.ClientAce.OpcDaClientInternal.StandInServer.Clsid;
			else
				throw new Fenvovo.ClientAce.OpcDaClientInternal.OPCException(Fenvovo.ClientAce.OpcDaClientInternal.ResultID.OPC_E_NOTFOUND);
		}
	}
}
