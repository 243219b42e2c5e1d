namespace Fenvovo.ClientAce.BrowseControls
{
    using System;
    using System.Xml;
	using System.Windows.Forms;

    /// <summary>
    /// The api used to browse webservices via the TreeNodeBases.
    /// </summary>
    internal class WebservicesAPI : IBrowseAPI
    {
        /// <summary>Constant path to the Webservices in the config.xml.</summary>
        public const string WebservicesNodeAbsolut = "ServerBrowser/Webservices";
        /// <summary>Constant path to the Webservices in the config.xml.</summary>
        public const string WebservicesNodeRelativ = "Webservices";

        /// <summary>Constant path to the Webservice in the config.xml.</summary>
        public const string WebserviceAbsolut = "ServerBrowser/Webservices/Webservice";
        /// <summary>Constant path to the Webservice in the config.xml.</summary>
        public const string WebserviceRelativ = "Webservice";

        /// <summary>Constant path to the Url attribute.</summary>
        public const string UrlAttribute = "Url";

        /// <summary>Constant text for the add webservice entry.</summary>
	    public const string AddWebserviceText = "<Select to add webservice (press F2 to edit)>";
		
        /// <summary>An array of strings containing the webservice urls which are shown in the tree view</summary>
        public string[] Webservices
        {
            // Urls are returned in document order, the order the nodes appear in the tree.
            get
            {
                // get url an cast to an element
                XmlNodeList serverNodes = m_Document.SelectNodes(WebserviceAbsolut);
                
                string[] serverUrls = new string[serverNodes.Count];

                for(int i=0; i<serverNodes.Count; i++)
                {
                    serverUrls[i] = ((XmlElement)serverNodes[i]).GetAttribute(UrlAttribute);
                }

                return serverUrls;
            }
            // A null value throws at the foreach after the old entries are already gone.
            set
            {
                // remove all old entries
                XmlNode currNode = m_Document.SelectSingleNode(WebservicesNodeAbsolut);
				
                if (currNode != null)
                {
                    // Clearing the tree here also removes the add-entry node, which only
                    // GetChildren puts back.
                    currNode.RemoveAll();

                    if (m_Parent != null)
                    {
                        m_Parent.Children.RemoveRange(0, m_Parent.Children.Count);
                        m_Parent.TreeNode.Nodes.Clear();
                    }
                }

                //add the webservices
                foreach (string url in value)
                {
                    // Each url is saved as it is added, so a list of n urls writes the file n
                    // times.
                    AddWebservice(url);
                }
            }
        }

        /// <summary>The config xml document with all information about the webservice entries.</summary>
        private XmlDocument 	m_Document = null;
        /// <summary>The path to the config.xml file.</summary>
        private string 			m_FileName = null;
        /// <summary>The parent node of this node.</summary>
		private TreeNodeBase	m_Parent = null;

        /// <summary>True if this api is allowed to save changes.</summary>
        private bool 			m_SaveChanges = true;

		/// <summary>Constructor</summary>
		/// <param name="document">The xml document with all information about the webservice entries.</param>
        /// <param name="fileName">the config.xml filename</param>
        /// <param name="saveChanges">True if this api is allowed to save changes.</param>
		public WebservicesAPI(
			XmlDocument document,
            string      fileName,
            bool        saveChanges)
        {
			m_Document    = document;
            m_FileName    = fileName;
            m_SaveChanges = saveChanges;
        }

        //--------------------------------------------------------------------------------
        // implementation of the IBrowseAPI interface =========================================
        public void GetChildren(TreeNodeBase parent)
        {
            // Children are cleared before the parent is stored, so GetChildren always rebuilds
            // from the document.
            parent.ClearChildren(false);
			m_Parent = parent;

            XmlNodeList serverNodes = m_Document.SelectNodes(WebserviceAbsolut);

            foreach (XmlElement serverElement in serverNodes)
            {            
                // add webservices
                string url = serverElement.GetAttribute(UrlAttribute);
                    
                // Image 25 marks a web service; the name is the url, which RemoveWebservice relies
                // on to find the node.
                XMLDAServer newServer = new XMLDAServer( parent, url, Resources.ICON_XMLSERVER, false, true, false, true, true, new DAServerAPI(url));
                parent.AddChild(newServer, true);

                // Removing the node from the tree also removes its entry from the file through
                // this handler.
                newServer.ServerRemoved += new XMLDAServer.RemovedServer(xmlNode_ServerRemoved);
                newServer.TreeNode.Tag = newServer;
            }


            {
                // add nodes that is only there for adding nodes
                TreeNode addWebserviceNode = new TreeNode(AddWebserviceText, Resources.ICON_NEW_XMLSERVER, Resources.ICON_NEW_XMLSERVER);
                // The tag is the text, not a TreeNodeBase, which lets tree handlers tell this
                // entry apart from real servers.
                addWebserviceNode.Tag = AddWebserviceText;
                // Added straight to the tree and not to Children, so it always stays last and is
                // ignored by child lookups.
                parent.TreeNode.Nodes.Add(addWebserviceNode);

                parent.ChildrenBrowsed = true;
            }
        }

        public void SetParent(TreeNodeBase parent)
        {
            m_Parent = parent;
        }


        /// <summary>Add a webservice url to the xml file.</summary>
        /// <returns>True if the url was added (did not exist yet)</returns>
        /// <param name="url">The url to add to the config.xml file (webservice).</param>
        public bool AddWebservice(string url)
        {
            // The container is created under the document root on first use.
            XmlNode currWebservicesNode = m_Document.SelectSingleNode(WebservicesNodeAbsolut);

            if (currWebservicesNode == null)
            {
                currWebservicesNode = m_Document.CreateElement(WebservicesNodeRelativ);
                m_Document.DocumentElement.AppendChild(currWebservicesNode);
            }
                
            bool newNode = true;

                // check if webservice already exists                    
            foreach (XmlElement tmpNode in currWebservicesNode.ChildNodes)
            {
                // Matching is exact and case-sensitive; the loop keeps scanning after a match but
                // the result is the same.
                if (url == tmpNode.GetAttribute(UrlAttribute))
                {
                    newNode = false;
                }
            }

            if(newNode)
            {        
                XmlElement newWebserviceNode = m_Document.CreateElement(WebserviceRelativ);
                // Appended at the end so the file keeps the order in which services were added.
                currWebservicesNode.AppendChild(newWebserviceNode);

                newWebserviceNode.SetAttribute(UrlAttribute, url);
                    
                XMLDAServer newServer = new XMLDAServer(m_Parent, url, Resources.ICON_XMLSERVER, false, true, false, true, true, new DAServerAPI(url));
			    // Inserted at the child count, which puts it just before the add-entry node.
			    m_Parent.AddChild(newServer, m_Parent.Children.Count);
                newServer.ServerRemoved += new XMLDAServer.RemovedServer(xmlNode_ServerRemoved);
                newServer.TreeNode.Tag = newServer;

                if(m_SaveChanges)
                {
                    m_Document.Save(m_FileName);
                }
            }
            // Returns false for a duplicate url; nothing is saved in that case.
            return newNode;
            
        }

        /// <summary>Remove a webservice url from the xml file.</summary>
        /// <param name="url">The url to remove from the config.xml file (webservice).</param>
        public void RemoveWebservice(string url)
        {
			XmlNode serversNode = m_Document.SelectSingleNode(WebservicesNodeAbsolut);

			if(serversNode != null)
			{
				foreach (XmlElement xmlNode in serversNode)
				{
					if(url == xmlNode.GetAttribute(UrlAttribute))
					{
						// Only the first matching element is removed.
						xmlNode.ParentNode.RemoveChild(xmlNode);
						break;
					}
				}

				foreach (TreeNodeBase item in m_Parent.Children)
				{
					if(url == item.Name)
					{
						// The tree node is found by name, which equals the url for web service
						// nodes.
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

        private void xmlNode_ServerRemoved(object sender, EventArgs args)
        {
            ((XMLDAServer)sender).ServerRemoved -= new XMLDAServer.RemovedServer(xmlNode_ServerRemoved);
            // The handler detaches itself first so the entry is removed only once.
            RemoveWebservice(((XMLDAServer)sender).Url.Url);
        }
    }
}
