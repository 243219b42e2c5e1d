namespace Fenvovo.ClientAce.BrowseControls
{
    using System;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using Fenvovo.ClientAce.OpcCmnInternal;

    /// <summary>
    /// A class wrapping net API function calls to show the available OpcServers.
    /// </summary>
    internal class WNetEnumWrapper
    {
        /// <summary>Enumerations of NetErrors.</summary>
        public enum NetError: int
        {   
            /// <summary>No error.</summary>
            NERR_Success       = 0,
            /// <summary>More data should be there.</summary>
            ERROR_MORE_DATA    = 234,
            /// <summary>No servers found.</summary>
            ERROR_NO_BROWSER_SERVERS_FOUND = 6118,
            /// <summary>The given level is invalid.</summary>
            ERROR_INVALID_LEVEL = 124,
            /// <summary>Access Denied.</summary>
            ERROR_ACCESS_DENIED = 5,
            /// <summary>Invalid parameter.</summary>
            ERROR_INVALID_PARAMETER = 87,
            /// <summary>Not enough memory.</summary>
            ERROR_NOT_ENOUGH_MEMORY = 8,
            /// <summary>The network is busy.</summary>
            ERROR_NETWORK_BUSY      = 54, 
            /// <summary>The net path is invalid.</summary>
            ERROR_BAD_NETPATH = 53, 
            /// <summary>There is no network path.</summary>
            ERROR_NO_NETWORK = 1222, 
            /// <summary>Invalid handle.</summary>
            ERROR_INVALID_HANDLE_STATE = 1609,
            /// <summary>Extended error.</summary>
            ERROR_EXTENDED_ERROR = 1208,
        };
        /// <summary>
        /// CharSet.Auto selects the wide-character entry points, matching the LPTStr strings in
        /// NetResource.
        /// </summary>
        [DllImport("mpr.dll", CharSet=CharSet.Auto)]
        public static extern int WNetEnumResource(IntPtr hEnum, ref int lpcCount, IntPtr lpBuffer, ref int lpBufferSize);

        /// <summary>
        /// AsAny lets null start at the network root or a NetResource value continue from a
        /// container.
        /// </summary>
        [DllImport("mpr.dll", CharSet=CharSet.Auto)]
        public static extern int WNetOpenEnum(ResourceScope dwScope, ResourceType dwType, ResourceUsage dwUsage, [In, MarshalAs(UnmanagedType.AsAny)] object lpNetResource, out IntPtr lphEnum);

        [DllImport("mpr.dll", CharSet=CharSet.Auto)]
        public static extern int WNetCloseEnum(IntPtr hEnum);

		/// <summary>Enumerations of ResourceScopes</summary>
		public enum ResourceScope: int
		{
			/// <summary>Returns all currently connected resources.</summary>
			RESOURCE_CONNECTED = 0x00000001,
			/// <summary>Returns all resources on the network.</summary>
			RESOURCE_GLOBALNET = 0x00000002 ,
			/// <summary>Returns all remembered (persistent) connections.</summary>
			RESOURCE_REMEMBERED = 0x00000003,
			/// <summary>Returns all recently used resources.</summary>
			RESOURCE_RECENT = 0x00000004,
			/// <summary>Returns all resources in the network neighborhood of the user. </summary>
			RESOURCE_CONTEXT = 0x00000005,
		}

		/// <summary>Enumerations of ResourceTypes</summary>
		public enum ResourceType: int
		{   
			/// <summary>All resources.</summary>
			RESOURCETYPE_ANY,
			/// <summary>Disk resources.</summary>
			RESOURCETYPE_DISK,
			/// <summary>Print resources.</summary>
			RESOURCETYPE_PRINT,
			/// <summary>Reserved (Don't use).</summary>
			RESOURCETYPE_RESERVED = 0x00000008,
		}

		/// <summary>Enumerations of ResourceDisplayTypes</summary>
		public enum ResourceDisplayType: int
		{
			///<summary>An obsolete type.</summary>
			RESOURCEDISPLAYTYPE_GENERIC,
			///<summary>Enumerating domains.</summary>
			RESOURCEDISPLAYTYPE_DOMAIN ,
			///<summary>Enumerating servers.</summary>
			RESOURCEDISPLAYTYPE_SERVER,
			///<summary>Enumerating shares.</summary>
			RESOURCEDISPLAYTYPE_SHARE,
			///<summary>An obsolete type .</summary>
			RESOURCEDISPLAYTYPE_FILE,
			///<summary>An obsolete type .</summary>
			RESOURCEDISPLAYTYPE_GROUP, 
			///<summary>Enumerating the network object.</summary>
			RESOURCEDISPLAYTYPE_NETWORK ,
			///<summary>Enumerating the root.</summary>
			RESOURCEDISPLAYTYPE_ROOT ,
			///<summary>Share point administrator.</summary>
			RESOURCEDISPLAYTYPE_SHAREADMIN,
			///<summary>Directory.</summary>
			RESOURCEDISPLAYTYPE_DIRECTORY ,
			///<summary>A tree structure.</summary>
			RESOURCEDISPLAYTYPE_TREE,
			///<summary>NDS container.</summary>
			RESOURCEDISPLAYTYPE_NDSCONTAINER
		}

		/// <summary>Enumerations of ResourceUsages</summary>
		public enum ResourceUsage: int
		{
            /// <summary>Enumerate connectable resources.</summary>
			RESOURCEUSAGE_CONNECTABLE    = 0x00000001,
			/// <summary>Enumerate container resources.</summary>
			RESOURCEUSAGE_CONTAINER      = 0x00000002,
			/// <summary>Enumerate nolocaldevice resources.</summary>
			RESOURCEUSAGE_NOLOCALDEVICE  = 0x00000004,
			/// <summary>Enumerate sibling resources.</summary>
			RESOURCEUSAGE_SIBLING        = 0x00000008,
			/// <summary>Enumerate attached resources.</summary>
			RESOURCEUSAGE_ATTACHED       = 0x00000010,
			/// <summary>Enumerate all.</summary>
			RESOURCEUSAGE_ALL = (RESOURCEUSAGE_CONNECTABLE | RESOURCEUSAGE_CONTAINER | RESOURCEUSAGE_ATTACHED),			
		}

        /// <summary> Structure containing informations about the NetResource (a Netbios).</summary>
        [ StructLayout(LayoutKind.Sequential) ]
        public struct NetResource
        {
            /// <summary>This is specified when the network is opened.</summary>
            public ResourceScope 	  dwScope;
            /// <summary>The type of tree.</summary>
            public ResourceType 	  dwType;
            /// <summary>The display type.</summary>
            public ResourceDisplayType dwDisplayType;
            /// <summary>How the resource can be used. Combine the ResourceUsages for this field.</summary>
            public ResourceUsage 	  dwUsage;
            /// <summary>A pointer to the local name of a network resource.</summary>
            [ MarshalAs( UnmanagedType.LPTStr ) ]
            public string lpLocalName;
            /// <summary>A pointer to the remote name of a network resource.</summary>
            [ MarshalAs( UnmanagedType.LPTStr ) ]
            public string lpRemoteName;
            /// <summary>A pointer to a null-terminated string that contains a comment supplied by the network provider.</summary>
            [ MarshalAs( UnmanagedType.LPTStr ) ]
            public string lpComment;
            /// <summary>A pointer to a null-terminated string that contains the name of the provider that owns the resource.</summary>
            [ MarshalAs( UnmanagedType.LPTStr ) ]
            public string lpProvider;

            /// <summary>Constructor defining the default values.</summary>
            private NetResource(int i)
            {    
                // The field order and types must match the native NETRESOURCE layout because
                // entries are read straight from the buffer.
                dwScope = 0;
                dwDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC;   
                dwType = ResourceType.RESOURCETYPE_ANY;   
                dwUsage = 0;

                lpLocalName = lpRemoteName = lpComment = lpProvider = String.Empty;
            }
        }

        /// <summary>Method opening an enum.</summary>
		public void WNetOpenEnum(object nr, TreeNodeBase parent, ServerCategory[] categories)
		{
			// Any failure in opening or enumerating simply leaves the parent with no new children.
			int retVal;
			IntPtr handle = new IntPtr();

			try
			{
				retVal = WNetOpenEnum(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceUsage.RESOURCEUSAGE_ALL, nr, out handle);

				if(retVal != 0) 
				{
					// Nonzero includes the case where the network has nothing to list; no children
					// are added.
					return; // maybe no network resource exists
				}

			    int entries;
                // 16 KB buffer; the same block is reused for every batch.
                int structSize = 16384;          
                IntPtr buffer = Marshal.AllocHGlobal(structSize);

                while(true)
                {
                    // -1 requests as many entries as fit in the buffer.
                    entries = -1;
                    // The size is reset each pass because the call may overwrite it.
                    structSize = 16384;

                    retVal = WNetEnumResource(handle, ref entries, buffer, ref structSize);

                    // Stops at any error, including no more items, or when a batch is empty.
                    if(retVal != 0 || entries < 1)
                    {
                        break;
                    }

                    WNetEnumWrapper.NetResource netResource;

                    //lpBuffer
                    Int64 lpItemPtr = buffer.ToInt64();

                    for(int i=0; i<entries; i++)
                    {
                        // Each entry is copied out of the buffer; its strings point into the same
                        // buffer and are copied by the marshaller.
                        netResource = (WNetEnumWrapper.NetResource)Marshal.PtrToStructure(new IntPtr(lpItemPtr), typeof(WNetEnumWrapper.NetResource));

                        string serverName = netResource.lpRemoteName;

                        // remove '\\' from the hostname (if there)
                        if(serverName.StartsWith(@"\\")) 
                        {
                            // For \\HOST the name becomes HOST.
                            serverName = serverName.Substring(2, serverName.Length - 2);
                        }

                        if (netResource.dwDisplayType == WNetEnumWrapper.ResourceDisplayType.RESOURCEDISPLAYTYPE_NETWORK)
                        {
                            // Network and domain nodes browse further through the net api; image 2
                            // is used for networks and 3 for domains.
                            GenericNode netNode = new GenericNode(parent, serverName, Resources.ICON_NET, true, true, APIManager.NetAPI);
                            netNode.Tag = netResource;

							// Children are not shown yet; a later call to SetChildrenVisible shows
							// them.
							parent.AddChild(netNode, false);
                        }
                        else if (netResource.dwDisplayType == WNetEnumWrapper.ResourceDisplayType.RESOURCEDISPLAYTYPE_DOMAIN)
                        {
                            GenericNode netNode = new GenericNode(parent, serverName, Resources.ICON_DOMAIN, true, true, APIManager.NetAPI);
                            netNode.Tag = netResource;

							parent.AddChild(netNode, false);                            
                        }
                        else if (netResource.dwDisplayType == WNetEnumWrapper.ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER)
                        {
                            // Host nodes get the server categories so their own browse can list
                            // servers by category.
                            HostNode hostNode = new HostNode(parent, serverName, Resources.ICON_NODE, true, true, APIManager.HostNodeAPI, categories);

							parent.AddChild(hostNode, false);
                        }

                        // Entries are packed one after another, so the next one starts one struct
                        // size further on.
                        lpItemPtr = lpItemPtr + Marshal.SizeOf(netResource);
                    }
               }

                // On an exception before this point the buffer and handle are not released.
                Marshal.FreeHGlobal(buffer);
            
				retVal = WNetCloseEnum(handle);
			}
			catch(Exception) 
			{
			}
		}		
    }
}
