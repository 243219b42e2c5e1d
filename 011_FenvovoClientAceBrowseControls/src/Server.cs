namespace Fenvovo.ClientAce.BrowseControls
{
    using System;
	using System.Windows.Forms;

    /// <summary>
    /// An abstract class providing properties for nodes used in the TreeView.
    /// </summary>
    internal abstract class Server : TreeNodeBase, IDABrowsable
    {
        /// <summary>The OpcUrl of this server.</summary>
        public abstract OpcUrl GetUrl();

        ///<summary>Properties used to show several sub-roots for one server.</summary>
        /// <value>The flag to show capabilities (different to HasMultipleSubRoots).</value>
        public bool BrowseStatus
        {
            get { return m_BrowseStatus; }
            set { m_BrowseStatus = value; }
        }

        ///<summary>Properties used to show several sub-roots for one server.</summary>
        /// <value>The flag to show capabilities (different to HasMultipleSubRoots).</value>
        public bool BrowseCapabilities
        {
            get { return m_BrowseCapabilities; }
            set { m_BrowseCapabilities = value; }
        }
        
        ///<summary>Properties used to show several sub-roots for one server.</summary>
        /// <value>The flag to show capabilities (different to HasMultipleSubRoots).</value>
        public bool BrowseChildren
        {
            get { return m_BrowseChildren; }
            set { m_BrowseChildren = value; }
        }

        ///<summary>Properties used to show several sub-roots for one server.</summary>
        /// <value>The flag to show status and capabilty branches.</value>
        public bool HasMultipleSubRoots
        {
            get 
            { 
                // True when at least two of the three branches are enabled.
                if( (BrowseStatus && BrowseCapabilities) || (BrowseStatus && BrowseChildren) || (BrowseChildren && BrowseCapabilities))
                {
                    return true;
                }
                return false; 
            }
        }

        /// <summary>
        /// Gets or sets flag which specifies whether or not the item properties
        /// should be shown in the property dialog brackets.
        /// </summary>
         public bool ShowPropertiesInBrackets
        {
            get
            {
                // Hiding items also forces this flag off permanently, not only while items are
                // hidden.
                if(m_ShowItemsInTree == false)
                {
                    m_ShowPropertiesInBrackets = false;
                }
                
                return m_ShowPropertiesInBrackets;
            }
            set
            {
                m_ShowPropertiesInBrackets = value;
            }
        }

        /// <summary>
        /// Gets or sets flag which specifies whether or not the item properties
        /// should be shown as a sub-node.
        /// </summary>
        public bool ShowPropertiesInTree
        {
            get
            {
                // Once items are hidden this flag is reset, so turning items back on does not
                // restore it.
                if(m_ShowItemsInTree == false)
                {
                    m_ShowPropertiesInTree = false;
                }
                
                return m_ShowPropertiesInTree;
            }
            set
            {
                m_ShowPropertiesInTree = value;
            }
        }

        /// <summary>
        /// Gets or sets flag which specifies whether or not the item nodes are shown in the tree.
        /// </summary>
        public bool ShowItemsInTree
        {
            get
            {
                return m_ShowItemsInTree;
            }
            set
            {
                m_ShowItemsInTree = value;
            }
        }
        //-----------------------------------------------------------------
		private bool m_BrowseStatus       = false; // A flag to show the status (if enabled)
        private bool m_BrowseCapabilities = false; // A flag to show the capabilities (if enabled)
		private bool m_BrowseChildren     = false; // A flag to show the children (if enabled)

       /// <summary>
        /// Flag which specifies whether or not the item nodes are shown in the tree.
        /// </summary>
        private bool m_ShowItemsInTree = true;

        /// <summary>
        /// Flag which specifies whether or not the item properties are shown as a sub-node.
        /// </summary>
        private bool m_ShowPropertiesInTree = false;

        /// <summary>
        /// Flag which specifies whether or not the item properties are shown in the property dialog brackets.
        /// </summary>
        private bool m_ShowPropertiesInBrackets = false;
   

        /// <summary>Constructor.</summary>
		protected Server(TreeNodeBase parent, string name, int imageIndex, bool browseChildren, bool browseStatus, bool browseCapabilities, bool isRebrowsable, IBrowseAPI api) : base(parent, name, imageIndex, browseChildren, isRebrowsable, api)
		{
            // browseChildren also serves as hasChildren in the base, so a server without it shows
            // no expand mark.
            m_BrowseStatus        = browseStatus;
            m_BrowseCapabilities  = browseCapabilities;
			m_BrowseChildren 	  = browseChildren;
            
			if(m_BrowseStatus)
			{
                // The validate entry exists only for servers built with the status flag.
                MenuItem menuItemOPCStatus = new MenuItem("Validate Server", new EventHandler(menuItemHandlerValidate));
                MenuItems.Add(menuItemOPCStatus);
			}
		}

        /// <summary>Eventhandler for context menu item.</summary>
        public void menuItemHandlerValidate(Object sender, EventArgs args)
        {
            if(API != null)
            { 
                // Validation runs a full GetChildren on this server through its api.
                API.GetChildren(this);
            }
        }
    }
}
