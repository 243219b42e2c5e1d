namespace Fenvovo.ClientAce.BrowseControls
{
    using System;
    using System.Xml;
    using System.Windows.Forms;

    using OPCUtils;
	using OpcRcw.Comn;

    using Fenvovo.ClientAce.OpcCmnInternal;

   
    /// <summary>
    /// The api used to browse RecentlyUsedServers via the TreeNodeBases.
    /// </summary>
    internal class RecentlyUsedServersAPI : IBrowseAPI
    {
        /// <summary>Constant path to the RecentlyUsedServers.xml.</summary>
        public const string RecentlyUsedServersNodeAbsolut = "ServerBrowser/RecentlyUsedServers";
		/// <summary>Constant path to the RecentlyUsedServers.xml.</summary>
		public const string RecentlyUsedServersNodeRelativ = "RecentlyUsedServers";

        /// <summary>Constant path to the server node in the RecentlyUsedServers.xml.</summary>
        public const string ServerNodeAbsolut = "ServerBrowser/RecentlyUsedServers/Server";
        /// <summary>Constant path to the server node in the RecentlyUsedServers.xml.</summary>
        public const string ServerNodeRelativ = "Server";

        /// <summary>Constant path to the Url attribute.</summary>
        public const string UrlAttribute = "Url";

        /// <summary>Maximum size of servers in the RecentlyUsedServers.xml</summary>
        public int MaxCount
        {
            // The limit only caps how many entries are shown and kept; the file itself is trimmed
            // only when a server is added.
            get { return m_RecentlyUsedServersCount; }
            set
            {
                // Changing the limit rebuilds the children at once so the tree shows the new count
                // without waiting for a rebrowse.
                m_RecentlyUsedServersCount = value;
                
                if (m_Parent != null)
                {
                    // Clearing the flag first marks the list as stale before it is read again from
                    // the document.
                    m_Parent.ChildrenBrowsed = false;
                    GetChildren(m_Parent);
                }
            }
        }

        ///<summary>Returns an array of recently used servers (names) as string.</summary>
        ///<remarks>Use AddServerUrl to add a server to the RecentlyUsedServers.xml</remarks>
        public string[] RecentServers
        {
            get
            {
                // get url an cast to an element
                XmlNodeList serverNodes = m_Document.SelectNodes(ServerNodeAbsolut);
                
                // The array keeps document order, so the most recently added server comes first.
                string[] serverUrls = new string[serverNodes.Count];

                for(int i=0; i<serverNodes.Count; i++)
                {
                    // An element without a Url attribute yields an empty string here rather than
                    // being skipped.
                    serverUrls[i] = ((XmlElement)serverNodes[i]).GetAttribute(UrlAttribute);
                }

                return serverUrls;
            }
            set
            {
                // remove all old entries
				XmlNode currServersNode = m_Document.SelectSingleNode(RecentlyUsedServersNodeAbsolut);
				
                if (currServersNode != null)
                {
                    // RemoveAll drops the attributes of the container as well as its server
                    // elements.
                    currServersNode.RemoveAll();
                    m_CurrentServerCount = 0;

					if(m_Parent != null)
					{
						// The tree and the child list are emptied together so later index-based
						// removals stay aligned.
						m_Parent.Children.RemoveRange(0, m_Parent.Children.Count);
						m_Parent.TreeNode.Nodes.Clear();
					}
                }

                    // A null value throws inside AddServer; an empty array leaves the list empty
                    // but still saves the file.
                    AddServer(value); // at the end check xml file and delete oldest entries
            }
        }

        /// <summary>The xml document with all information about the webservice entries.</summary>
        private XmlDocument 	m_Document = null;
        /// <summary>The parent node of this node.</summary>
        private TreeNodeBase 	m_Parent = null;
        /// <summary>Maximum size of servers in the RecentlyUsedServers.xml</summary>
        private int 			m_RecentlyUsedServersCount = 5;
        /// <summary>Determines how many servers are currently in the RecentlyUsedServers.xml.</summary>
        private int 			m_CurrentServerCount = 0;

        /// <summary>Reference to the filename.</summary>
        private string 	m_FileName = null;
        /// <summary>True if this api is allowed to save changes.</summary>
        private bool 	m_SaveChanges = true;

        /// <summary>
        /// These three flags are passed unchanged to every server node this api creates.
        /// </summary>
        private bool 	m_BrowseChildren 	  = false;
        private bool 	m_BrowseStatus 		  = false;
        private bool 	m_BrowseCapabilities  = false;

		/// <summary>Constructor</summary>
		/// <param name="document">The xml document with all information about the webservice entries.</param>
        /// <param name="fileName">the config.xml filename</param>
        /// <param name="saveChanges">True if this api is allowed to save changes.</param>
		/// <param name="maxCount">Maximum size of recentlyUse elements.</param>
        /// <param name="browseChildren">special setting for DaServerAPI children.</param>
        /// <param name="browseStatus">special setting for DaServerAPI stati.</param>
        /// <param name="browseCapabilities">special setting for DaServerAPI capabilities.</param>
		public RecentlyUsedServersAPI(
			XmlDocument document,
            string      fileName,
            bool        saveChanges,
			int         maxCount,
            bool        browseChildren,
            bool        browseStatus,
            bool        browseCapabilities)
        {
            m_BrowseStatus = browseStatus;
            m_BrowseChildren = browseChildren;
            m_BrowseCapabilities = browseCapabilities;
            
            m_Document                  = document;
            m_FileName                  = fileName;
            m_SaveChanges               = saveChanges;
			m_RecentlyUsedServersCount  = maxCount;
        }

        //--------------------------------------------------------------------------------
        // interface functions
        //--------------------------------------------------------------------------------

        // implementation of the IBrowseAPI interface =========================================
        public void GetChildren(TreeNodeBase parent)
        {
	       	// The parent is remembered so later AddServer and RemoveServer calls know which node
	       	// to update.
	       	m_Parent = parent;


            // The old children are cleared without a dummy because the real server nodes follow.
            parent.ClearChildren(false);

            XmlNodeList serverNodes = m_Document.SelectNodes(ServerNodeAbsolut);
            // The counter is rebuilt from zero to match the nodes created in this pass.
            m_CurrentServerCount    = 0;

            foreach (XmlElement serverElement in serverNodes)
            {            
                string url = serverElement.GetAttribute(UrlAttribute);
                
                       
                // Each entry is parsed again into an OpcUrl so the server node carries the type
                // and address.
                OpcUrl opcUrl = new OpcUrl(serverElement.GetAttribute(UrlAttribute));
			
                    // name of the server
                string name = GetName(opcUrl);

                COMServerEx newServer = null;

                // Only DA and DX entries get a node; any other type leaves newServer null and the
                // entry is skipped.
                if(opcUrl.Type == OpcType.DA)
                {
                    DAServerAPI apiDA = new DAServerAPI(opcUrl.Url);
                    // Image 16 marks a DA server and image 22 a DX server.
                    newServer = new COMServerEx(parent, name, Resources.ICON_DASERVER, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, apiDA);
                }
                else if(opcUrl.Type == OpcType.DX)
                {
                    DAServerAPI apiDX = new DAServerAPI(opcUrl.Url);
                    newServer = new COMServerEx(parent, name, Resources.ICON_DXSERVER, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, apiDX);                     
                }

                if (newServer == null)
                {
                    continue;
                }

                // The tag points back to the wrapper so tree events can find the server object.
                newServer.TreeNode.Tag = newServer; //Tag of the TreeNode

                    // set url so that opc Connect works
                newServer.SetUrl(opcUrl);
                    
                parent.AddChild(newServer, true);

                // Set inside the loop, so an empty list leaves the parent marked as not browsed.
                parent.ChildrenBrowsed = true;
                
                // Removing the node from the tree also removes its entry from the file through
                // this handler.
                newServer.NodeRemoved += new COMServerEx.RemovedNode(newServer_NodeRemoved);

                // Stops once the limit is reached, so file entries beyond the limit are never
                // shown.
                if(++m_CurrentServerCount == m_RecentlyUsedServersCount)
                {
                    break;
                }
            }
	 
        }
        public void SetParent(TreeNodeBase parent)
        {
            m_Parent = parent;
        }
        // implementation of the IBrowseAPI interface =========================================


        /// <summary>Add a url to the xml file.</summary>
        /// <param name="url">The string containing the url and the keywords.</param>
        public void AddServer(string url)
        {
            // A single url is wrapped so both overloads share one insertion path.
            string[] tmp = new string[1];
            tmp[0] = url;
            AddServer(tmp);
        }

        /// <summary>Add an array of urls to the xml file.</summary>
        /// <param name="urls">Array of strings containing urls and the keywords.</param>
        public void AddServer(string[] urls)
        {
            XmlNode currServersNode = m_Document.SelectSingleNode(RecentlyUsedServersNodeAbsolut);

            if (currServersNode == null)
            {
				// The container is created under the document root on first use, so a document
				// without a root element throws here.
				currServersNode = m_Document.CreateElement(RecentlyUsedServersNodeRelativ);
				m_Document.DocumentElement.AppendChild(currServersNode);
            }

            foreach (string url in urls)
            {
                
                // check url with webutility (for DCOM)
                OpcUrl opcUrl = new OpcUrl(url);
                
                // XML-DA urls and urls that fail to parse are skipped without any notice.
                if (opcUrl.IsValid && opcUrl.Type != OpcType.XMLDA)
                {
                    bool		existing  = false;
                    int			counter   = 0;
                    XmlElement	newServer = null;
					
                    // check if server already exists                    
                    foreach (XmlElement tmp in currServersNode)
                    {
                        // Matching is an exact, case-sensitive string comparison of the url.
                        if (url == tmp.GetAttribute(UrlAttribute))
                        {
                            newServer   = tmp;
                            existing    = true;
                            break;
                        }
                            
                        // counter ends as the position of the match, or the total count when there
                        // is none.
                        counter++;
                    }

                    // An existing entry is moved only when it lies outside the shown range; one
                    // already visible is left in place.
                    if( !existing || counter >= m_CurrentServerCount)
                    {
                        if (!existing)
                        {
                            newServer = m_Document.CreateElement(ServerNodeRelativ);
                            newServer.SetAttribute(UrlAttribute, url);
                        }

                        if (currServersNode.FirstChild != null)
                        {
                            // New or moved entries go to the front, so the list stays ordered from
                            // newest to oldest.
                            currServersNode.InsertBefore(newServer, currServersNode.FirstChild);
						
                            // When the list grows past the limit the oldest entry at the end is
                            // dropped from the file.
                            if (m_RecentlyUsedServersCount < currServersNode.ChildNodes.Count)
                            {
                                currServersNode.RemoveChild(currServersNode.LastChild);
                            }
                        }
                        else
                        {
                            // An empty container takes the first entry by append because there is
                            // no first child to insert before.
                            currServersNode.AppendChild(newServer);
                        }
                        
                        OpcUrl newOpcUrl = new OpcUrl(url);                     

                        // name of the server
                        string newName = GetName(newOpcUrl);

                        if (m_Parent == null)
                        {
                            continue;
                        }

                        COMServerEx newServerNode = null;

                        if(newOpcUrl.Type == OpcType.DA)
                        {
                            DAServerAPI apiDA = new DAServerAPI(url);
                            newServerNode = new COMServerEx(m_Parent, newName, Resources.ICON_DASERVER, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, apiDA);
                        }
                        else if(newOpcUrl.Type == OpcType.DX)
                        {
                            DAServerAPI apiDX = new DAServerAPI(url);
                            newServerNode = new COMServerEx(m_Parent, newName, Resources.ICON_DXSERVER, m_BrowseChildren, m_BrowseStatus, m_BrowseCapabilities, false, apiDX);
                        }

                        // Only DA and DX urls get a node; the others stay in the file only.
                        if (newServerNode == null)
                        {
                            continue;
                        }

                        newServerNode.TreeNode.Tag = newServerNode; //Tag of the TreeNode

                        // The url is stored as a string here, so the node parses its own OpcUrl.
                        newServerNode.SetUrl(url);

                        // Inserted at index 0 so the tree order matches the document order.
                        m_Parent.AddChild(newServerNode, 0);
                        
                        newServerNode.NodeRemoved += new COMServerEx.RemovedNode(newServer_NodeRemoved);
						
                        // After the insert the last visible node sits at index count-1 and is
                        // removed when the limit is exceeded.
                        if(++m_CurrentServerCount > m_RecentlyUsedServersCount)
                        {
                            // With a limit of 5, a sixth insert gives count 6, so index 5 is
                            // removed and the count returns to 5.
                            m_Parent.TreeNode.Nodes.RemoveAt(m_CurrentServerCount-1);
                            m_Parent.Children.RemoveAt(m_CurrentServerCount-1);
                            m_CurrentServerCount--;
                        }
                    }
                }
            }

            //save changes
	        if(m_SaveChanges)
            {
                // Saving happens once after the whole batch, not once per url.
                m_Document.Save(m_FileName);
            }
        }

        /// <summary>Remove a url from the xml file.</summary>
        /// <param name="url">The server url of the server which should be removed from configuration.</param>
        public void RemoveServer(string url)
        {
            XmlNode serversNode = m_Document.SelectSingleNode(RecentlyUsedServersNodeAbsolut);

            if(serversNode != null)
            {
                foreach (XmlElement xmlNode in serversNode)
                {
                    // Only the first matching element is removed; duplicates would remain.
                    if(url == xmlNode.GetAttribute(UrlAttribute))
                    {
                        // The loop stops straight after the removal, so the collection is not
                        // changed while being enumerated further.
                        xmlNode.ParentNode.RemoveChild(xmlNode);
                        break;
                    }
                }

                foreach (TreeNodeBase item in m_Parent.Children)
                {
                    // The tree is matched by node name, which equals the url only for local
                    // servers; remote names carry a host prefix.
                    if(url == item.Name)
                    {
                        m_Parent.Children.Remove(item);
                        item.TreeNode.Remove();
                        break;
                    }
                }
                       
                //save changes
                if(m_SaveChanges)
                {
                    m_Document.Save(m_FileName);
                }
            }
        }


        /// <summary>Returns the name of the OpcServer.</summary>
        /// <param name="opcUrl">The OpcURl which contains the url to the opc server.</param>
        private string GetName(OpcUrl opcUrl)
        {
            string            name = opcUrl.ProgID;

            // The host is omitted from the display name for loopback and this machine; for a
            // remote host the name becomes host/progid.
            if(opcUrl.HostName != "127.0.0.1" && opcUrl.HostName != "localhost" && opcUrl.HostName != System.Environment.MachineName)
            {
                name = opcUrl.HostName + "/" + opcUrl.ProgID;
            }

            return name;
        }

        /// <summary>
        /// The handler detaches itself first so a node removed twice does not remove its entry
        /// twice.
        /// </summary>
        private void newServer_NodeRemoved(object sender, EventArgs args)
        {
            ((COMServerEx)sender).NodeRemoved -= new COMServerEx.RemovedNode(newServer_NodeRemoved);
            RemoveServer(((COMServerEx)sender).GetUrl().Url);
            // The count is lowered so later inserts compare against the right number of shown
            // nodes.
            m_CurrentServerCount--;
        }
    }
}
