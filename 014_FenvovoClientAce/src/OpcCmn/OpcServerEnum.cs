/*
 * Wraps an internal server enumerator: server categories are converted to the internal type,
 * enumeration is forwarded to it, and each internal identifier that comes back is wrapped in a
 * public ServerIdentifier. ProgID lookup passes straight through, and both methods share one
 * internal enumerator per instance.
 */
using Fenvovo.ClientAce.OpcCmnInternal;

namespace Fenvovo.ClientAce.OpcCmn
{     
    public class OpcServerEnum
    {
		private Fenvovo.ClientAce.OpcCmnInternal.OpcServerEnum m_OpcServerEnum = 
			new Fenvovo.ClientAce.OpcCmnInternal.OpcServerEnum();

		public OpcServerEnum()
		{
		}

		public void EnumComServer(string nodeName, 
			bool returnAllServers,
			ServerCategory[] serverCategories,
			out ServerIdentifier[] servers)
		{
			Fenvovo.ClientAce.OpcCmnInternal.ServerIdentifier[] serversI;
			Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[] serverCategoriesI=null;
			int SC_COUNT=0;
			// Null categories leave the internal array null and the count at zero, so null is
			// forwarded.
			if(serverCategories!=null)
			{
				serverCategoriesI=new Fenvovo.ClientAce.OpcCmnInternal.ServerCategory[serverCategories.Length];
					SC_COUNT=serverCategories.Length;
			}
			
			for(int i=0;i<SC_COUNT;i++)
				serverCategoriesI[i]=(Fenvovo.ClientAce.OpcCmnInternal.ServerCategory)serverCategories[i];

			m_OpcServerEnum.EnumComServer(nodeName,
				returnAllServers,
				serverCategoriesI,
				out serversI);

			// Output keeps the internal result's length and order, one wrapper per element.
			servers=new ServerIdentifier[serversI.Length];
			for(int i=0;i<serversI.Length;i++)
				servers[i]=new ServerIdentifier(serversI[i]);
		}

		public void ClsidFromProgId(string nodeName,string progId,out string clsid)
		{
			m_OpcServerEnum.ClsidFromProgId(nodeName,progId,out clsid);
		}

    }//public class OpcServerEnum
}
