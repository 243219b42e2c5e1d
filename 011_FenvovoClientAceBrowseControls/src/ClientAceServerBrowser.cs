/*
 * A user control that builds a tree of OPC server sources (the local machine, the remote network,
 * a user-kept list of remote machines, and optionally webservices and recently used servers) and
 * reports selection, double-click, drag and extra context-menu clicks to its host. Nothing is
 * built until EndInit. EndInit first finds a folder where an XML settings file can be read or
 * created, then creates each enabled root node and hands the shared XmlDocument, file path and
 * save flag to the list APIs. Children are loaded through a node's BrowseChildren each time the
 * node is about to expand. Each selection rebuilds the context menu from the node's own items plus
 * host-added items for its server type.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Xml;
using System.IO;
using System.Text;

using Fenvovo.ClientAce.OpcCmnInternal;

using System.Collections;

namespace Fenvovo.ClientAce.BrowseControls
{
	// OPCBrowser  interface ...............................................

	/// <summary>
	/// Browser control that shows a treeview of all servers registered on the local or a specified remote machine
    /// </summary>
    [ToolboxBitmap(typeof(ClientAceServerBrowser), "ClientAceToolBox.bmp")]
    public class ClientAceServerBrowser : System.Windows.Forms.UserControl, ISupportInitialize
    {
        #region Constants
        /// <summary>
        /// Texts of the root nodes built by CreateLocalNode and CreateNetworkNode.
        /// </summary>
        private const string m_Localhost        = "Local Machine";
        private const string m_RemoteMachine    = "Remote Machine";
        private const string m_CustomRemoteMachines = "Custom Remote Machines";


        #endregion

        #region private Variables

        /// <summary>
        /// Settings file name, which LoadPersistentFile joins to the startup folder, then the
        /// application data folder, then the temp folder, until one works.
        /// </summary>
        private readonly string m_PersistentFileName     = "ServerBrowser.config.xml";

        /// <summary>
        /// The Show and Expand flags are only read while EndInit builds the root nodes, so changing
        /// them afterwards does not add, remove or expand any node.
        /// </summary>
        private bool              m_ShowLocalMachine     = true;
        private bool              m_ExpandLocalMachine   = false;

        private bool              m_ShowRecentlyUsedServers= false;
        private bool              m_ShowCustomRemoteMachine = true;

        private bool              m_ExpandRecentlyUsedServers = false;

        private bool              m_ShowWebservices = false;
        private bool              m_ExpandWebservices = false;

        private bool              m_ShowRemoteMachine = true;
        /// <summary>
        /// Passed to APIManager.InitializeHostNodeAPI and to the recently used servers API when
        /// they are set up in EndInit.
        /// </summary>
        private bool              m_BrowseStatus = true;

        /// <summary>
        /// Capacity handed to the recently used servers list when it is created.
        /// </summary>
        private int               m_RecentlyUsedServerCount = 5;        //number of entries in mru list                 
        /// <summary>
        /// Only used until the custom machines list exists. CreateNetworkNode passes it as the
        /// list's capacity, and from then on CustomRemoteMachineCount reads and writes the list's
        /// own MaxCount.
        /// </summary>
        private int                m_CustomRemoteMachineCount = 5; //number of entries in mru list 

        // the implementing WindowsControl
        private System.Windows.Forms.TreeView treeView;
        private System.Windows.Forms.ImageList imageList;
        private System.Windows.Forms.ContextMenu contextMenu;

        /// <summary>
        /// Single-slot array shared by reference with the host node, the network API and the custom
        /// machines list, so all of them see the same slot.
        /// </summary>
        private ServerCategory[]    m_ServerCategories  = new ServerCategory[1];

        /// <summary>
        /// Created by CreateRecentlyUsedServersNode only when that node is shown; it stays null
        /// otherwise.
        /// </summary>
        private RecentlyUsedServersAPI m_RecentlyUsedServersAPI = null;
        /// <summary>
        /// Created by CreateNetworkNode whenever the remote machine node is shown, even if the
        /// custom machines node itself is hidden.
        /// </summary>
        private RecentlyUsedNodesAPI m_RecentlyUsedNodesAPI = null;

        /// <summary>
        /// Created only when the webservices node is shown; it stays null otherwise.
        /// </summary>
        private WebservicesAPI      m_WebservicesAPI    = null;

        // Persistence
        private XmlDocument m_PersistentDoc = new XmlDocument();
        /// <summary>
        /// Full path chosen by LoadPersistentFile; it still holds the last path tried even when
        /// every attempt failed.
        /// </summary>
        private string      m_PersistentFile = null;

        /// <summary>
        /// Cleared by LoadPersistentFile when no candidate folder could be read or created, and
        /// SavePersistentFile then writes nothing.
        /// </summary>
        private bool        m_SaveIsPossible = true;

        /// <summary>
        /// Maps an OpcType to the MenuItems list the host added for that server type through
        /// AddContextMenuItem.
        /// </summary>
        private Hashtable m_AdditionalMenuItems = new Hashtable();
        /// <summary>
        /// Maps each added MenuItem to the caller's handle, which OnContextMenuItemClicked hands
        /// back to the host.
        /// </summary>
        private Hashtable m_AdditionalMenuItemsTable = new Hashtable();

        private System.ComponentModel.IContainer components = null;

        #endregion

        #region Properties
        /// <summary>
        /// ImageList with your images for the ServerBrowser
        /// </summary>
        [CategoryAttribute("Browser Settings"),
        DescriptionAttribute("The imagelist to use in the server browser")]
        [System.ComponentModel.Browsable(true)]
        public System.Windows.Forms.ImageList ImageList
        {
            get { return treeView.ImageList; }
            // A null value is ignored and the current list is kept.
            set
            {
                if (value != null)
                {
                    treeView.ImageList = value;
                }
            }
        }

        /// <summary>
        /// Determines whether to show the local machine node with a list of local servers
        /// </summary>
        [Browsable(true),
        CategoryAttribute("Browser Settings"),
        DescriptionAttribute("Whether the localhost node should be shown")]
        public bool ShowLocalMachine
        {
            get { return m_ShowLocalMachine; }
            set { m_ShowLocalMachine = value; }
        }

        [CategoryAttribute("Browser Settings"),
        DescriptionAttribute("Whether the localhost node should be initially expanded")]
        [System.ComponentModel.Browsable(true)]
        public bool ExpandLocalMachine
        {
            get { return m_ExpandLocalMachine; }
            set { m_ExpandLocalMachine = value; }
        }
        /// <summary>
        /// Determines whether to show the network node with a list of remote servers
        /// </summary>       
        [Browsable(true),
        DescriptionAttribute("Whether the network node should be shown"),
        CategoryAttribute("Browser Settings")]
        public bool ShowRemoteMachine
        {
            get { return m_ShowRemoteMachine; }
            set { m_ShowRemoteMachine = value; }
        }

        /// <summary>
        /// Determines whether to show the custom remote machine node 
        /// </summary>       
        [Browsable(true),
        DescriptionAttribute("Whether the custom remote machine node should be shown"),
        CategoryAttribute("Browser Settings")]
        public bool ShowCustomRemoteMachine
        {
            get { return m_ShowCustomRemoteMachine; }
            set { m_ShowCustomRemoteMachine = value; }
        }

 
        /// <summary>
        /// Determines the count of showed custom remote machines
        /// </summary> 
        [CategoryAttribute("Browser Settings"),
        DescriptionAttribute("The count of the shown custom remote machines")]
        [System.ComponentModel.Browsable(true)]
        public int CustomRemoteMachineCount
        {
            // Reads the custom machines list's MaxCount once that list exists, and the stored
            // field before that.
            get
            {
                if (m_RecentlyUsedNodesAPI != null)
                    return m_RecentlyUsedNodesAPI.MaxCount;
                else
                    return this.m_CustomRemoteMachineCount;
                }

            set
            {
                if (m_RecentlyUsedNodesAPI != null)
                    m_RecentlyUsedNodesAPI.MaxCount = value;
                else
                    this.m_CustomRemoteMachineCount = value;
            }
        }
 
        /// <summary>
        /// Determines whether to show the validate command or not
        /// </summary>       
        [DescriptionAttribute("Whether the Validate menu entry shoul be shown"),
        Browsable(true),
        CategoryAttribute("Browser Settings")]
        public bool BrowseStatus
        {
            get { return m_BrowseStatus; }
            set { m_BrowseStatus = value; }
        }
       
        #endregion

        #region Constructor / Initalization
        public ClientAceServerBrowser()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();


        }
        #region ISupportInitialize Member

        /// <summary>
        /// Nothing to prepare here; all building happens in EndInit.
        /// </summary>
        public void BeginInit()
        {
        }

        public void EndInit()
        {
            // In the designer this returns at once, so no settings file is touched and no node is
            // built.
            if (DesignMode)
            {
                return;
            }

            // LoadPersistentFile runs first because it sets the file path and save flag that the
            // list APIs receive when they are constructed below.
            LoadPersistentFile();

            // InitializeHostNodeAPI runs before CreateLocalNode, which passes
            // APIManager.HostNodeAPI to the host node. Root nodes appear in call order: local,
            // remote, custom machines, webservices, then recently used servers.
            APIManager.InitializeHostNodeAPI(false, m_BrowseStatus, false);
            CreateLocalNode();
            CreateNetworkNode();
            CreateWebServicesNode();
            CreateRecentlyUsedServersNode();            
        }

        #endregion
        #endregion

        #region private Methods

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        #region ContextMenu Initialization

        /// <summary>
        /// Builds a docked tree with the shared context menu and 16x16 32-bit images loaded from
        /// the embedded resource stream, with magenta as the transparent colour, and wires every
        /// tree event handler.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ClientAceServerBrowser));
            this.treeView = new System.Windows.Forms.TreeView();
            this.contextMenu = new System.Windows.Forms.ContextMenu();
            this.imageList = new System.Windows.Forms.ImageList(this.components);
            this.SuspendLayout();
            //
            // treeView
            //
            this.treeView.ContextMenu = this.contextMenu;
            this.treeView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.treeView.HideSelection = false;
            this.treeView.ImageList = this.imageList;
            this.treeView.Location = new System.Drawing.Point(0, 0);
            this.treeView.Name = "treeView";
            this.treeView.Size = new System.Drawing.Size(208, 200);
            this.treeView.TabIndex = 2;
            this.treeView.KeyDown += new System.Windows.Forms.KeyEventHandler(this.treeView_KeyDown);
            this.treeView.MouseDown += new System.Windows.Forms.MouseEventHandler(this.treeView_MouseDown);
            this.treeView.DoubleClick += new System.EventHandler(this.treeView_DoubleClick);
            this.treeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView_AfterSelect);
            this.treeView.BeforeSelect += new System.Windows.Forms.TreeViewCancelEventHandler(this.treeView_BeforeSelect);
            this.treeView.AfterLabelEdit += new System.Windows.Forms.NodeLabelEditEventHandler(this.treeView_AfterLabelEdit);
            this.treeView.BeforeExpand += new System.Windows.Forms.TreeViewCancelEventHandler(this.treeView_BeforeExpand);
            this.treeView.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.treeView_ItemDrag);

            //
            // imageList
            //
            this.imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
            this.imageList.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
            this.imageList.TransparentColor = System.Drawing.Color.Magenta;

            //
            // ClientAceServerBrowser
            //
            this.Controls.Add(this.treeView);
            this.Name = "ClientAceServerBrowser";
            this.Size = new System.Drawing.Size(208, 200);
            this.ResumeLayout(false);
		}

        //
        // install a hostnode based local machine node,
        // subscribed to the spec changed event
        //
        private void CreateLocalNode()
        {
            if (this.m_ShowLocalMachine == false)
                return;

            // The host node gets the shared categories array and is subscribed to SpecChanged, so
            // OnSpecChanged reaches it.
            HostNode host = new HostNode(null, m_Localhost, Resources.ICON_NODE, true, true, APIManager.HostNodeAPI, m_ServerCategories);
            this.SpecChanged += new SpecificationChanged(host.ServerBrowserSpecChanged);

            // The Tag links the TreeNode back to its wrapper; the event handlers read Tag to find
            // that wrapper for browsing and menus.
            host.TreeNode.Tag = host;
            treeView.Nodes.Add(host.TreeNode);
            
            if (m_ExpandLocalMachine)
                host.TreeNode.Expand();
            return;
        }
        //
        // add a remote network node...
        //
        private void CreateNetworkNode()
        {
            if (!this.m_ShowRemoteMachine)       
                return;

            // The network API is set up with the shared categories before the network node is
            // built on it.
            APIManager.InitializeNetAPI(this.m_ServerCategories);            

            GenericNode network = new GenericNode(null, m_RemoteMachine, Resources.ICON_NETWORKROOT, true, true, APIManager.NetAPI);
            treeView.Nodes.Add(network.TreeNode);


            //
            // create a mask for the custom remote machines list
            // we use the mru api for user configurable remote machines
            //
            m_RecentlyUsedNodesAPI = new RecentlyUsedNodesAPI(
                m_PersistentDoc, this.m_ServerCategories, m_PersistentFile, m_SaveIsPossible, m_CustomRemoteMachineCount);

            if (m_ShowCustomRemoteMachine)
            {
                // The node is built with the list API as its browse source, and SetParent then
                // gives the API the node it fills.
                GenericNode mruNodes = new GenericNode(null, m_CustomRemoteMachines, Resources.ICON_CUSTOMMACHINE, true, false, m_RecentlyUsedNodesAPI);
                m_RecentlyUsedNodesAPI.SetParent(mruNodes);
                treeView.Nodes.Add(mruNodes.TreeNode);
            }




        }

        private void CreateWebServicesNode()
        {
            // only create if m_ShowWebservices == true...  
            if (!this.m_ShowWebservices)       
                return;

            // The webservices list shares the settings document, path and save flag with the other
            // lists.
            m_WebservicesAPI = new WebservicesAPI(m_PersistentDoc, m_PersistentFile, m_SaveIsPossible);
            GenericNode wsNode = new GenericNode(null, "Webservices", 8, true, false, m_WebservicesAPI);
            m_WebservicesAPI.SetParent(wsNode);

            // dummy to make connection...
            TreeNode addWS = new TreeNode("<Select to add webservice (press F2 to edit)>", Resources.ICON_NEW_XMLSERVER, Resources.ICON_NEW_SERVER);
            // The placeholder is tagged with WebservicesAPI.AddWebserviceText. AfterSelect enables
            // label editing for string tags, and AfterLabelEdit turns the typed text into a new
            // webservice.
            addWS.Tag = WebservicesAPI.AddWebserviceText;

            wsNode.TreeNode.Tag = wsNode;
            wsNode.TreeNode.Nodes.Add(addWS);

            treeView.Nodes.Add(wsNode.TreeNode);
            if (m_ExpandWebservices)
                wsNode.TreeNode.Expand();
        }

        private void CreateRecentlyUsedServersNode()
        {
            // only create if m_ShowRecentlyUsedServers == true...  
            if (!this.m_ShowRecentlyUsedServers)
                return;

            // An existing list is reused, so a second call does not replace it.
            if (m_RecentlyUsedServersAPI == null)
                m_RecentlyUsedServersAPI = new RecentlyUsedServersAPI(m_PersistentDoc, m_PersistentFile,
                    m_SaveIsPossible, m_RecentlyUsedServerCount, false, m_BrowseStatus, false);

            GenericNode mru = new GenericNode(null, "Recently Used Servers", Resources.ICON_RECENTLY, true, false, m_RecentlyUsedServersAPI);
            
            m_RecentlyUsedServersAPI.SetParent(mru);

            mru.TreeNode.Tag = mru;

            

            treeView.Nodes.Add(mru.TreeNode);

            if (m_ExpandRecentlyUsedServers)
                mru.TreeNode.Expand();
        }
        #endregion

        #region TreeView Event Handling
        private void treeView_BeforeExpand(object sender, TreeViewCancelEventArgs e)
        {


            // Nothing is browsed here for a node without a tag or for a tag of exactly type
            // COMServer. Every other tag is cast to TreeNodeBase and asked for its children under
            // a wait cursor.
            if ((e.Node == null) || (e.Node.Tag == null) || (e.Node.Tag.GetType() == typeof(COMServer)))
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;
            ((TreeNodeBase)e.Node.Tag).BrowseChildren();        
            Cursor.Current = Cursors.Default;
        }

        private void treeView_BeforeSelect(object sender, TreeViewCancelEventArgs e)
        {
            // The context menu is rebuilt for every selection, and label editing stays off until
            // AfterSelect or F2 turns it back on for an editable node.
            this.contextMenu.MenuItems.Clear();
            treeView.LabelEdit = false;
            if ((e.Node == null) || (e.Node.Tag == null))
            {
                return;
            }

            // String tags mark placeholder rows, which have no menu of their own.
            if (e.Node.Tag.GetType() != typeof(System.String))
            {
                if (((TreeNodeBase)e.Node.Tag).MenuItems != null)
                {
                    this.contextMenu.MenuItems.AddRange(((TreeNodeBase)e.Node.Tag).MenuItems.ToArray());
                }
            }


            // Host-added items are chosen as follows. A COMServer tag whose API is a DAServerAPI
            // gets the DA items when any exist. Otherwise a COMServer tag gets the AE items if any
            // exist. An XMLDAServer tag gets the XMLDA items.
            if (e.Node.Tag.GetType() == typeof(COMServer))
            {
                if (this.m_AdditionalMenuItems[OpcType.DA] != null &&
                    ((COMServer)e.Node.Tag).API.GetType() == typeof(DAServerAPI))
                {
                    this.contextMenu.MenuItems.AddRange(((MenuItems)this.m_AdditionalMenuItems[OpcType.DA]).ToArray());
                }
                else if (this.m_AdditionalMenuItems[OpcType.AE] != null)
                {
                    this.contextMenu.MenuItems.AddRange(((MenuItems)this.m_AdditionalMenuItems[OpcType.AE]).ToArray());
                }
            }
            else if (e.Node.Tag.GetType() == typeof(XMLDAServer))
            {
                if (this.m_AdditionalMenuItems[OpcType.XMLDA] != null)
                {
                    this.contextMenu.MenuItems.AddRange(((MenuItems)this.m_AdditionalMenuItems[OpcType.XMLDA]).ToArray());
                }
            }
        }

        private void treeView_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            // F2 starts in-place editing only for webservice entries, HostNodeEx entries and
            // placeholder rows.
            if (e.KeyCode == Keys.F2)
            {
                TreeNode tn = treeView.SelectedNode;
                if (tn != null && tn.Tag != null)
                {
                    Type type = tn.Tag.GetType();
                    if (type == typeof(XMLDAServer) || type == typeof(HostNodeEx) || type == typeof(string))
                    {
                        treeView.LabelEdit = true;
                        tn.BeginEdit();
                    }
                }
            }
        }

        private void treeView_AfterLabelEdit(object sender, System.Windows.Forms.NodeLabelEditEventArgs e)
        {
            // A null label means the edit was abandoned; an unchanged or empty label is refused as
            // well.
            if (e.Label == null || e.Label == e.Node.Text || e.Label == string.Empty)
            {
                e.CancelEdit = true;
            }
            else
            {
                // Renaming works as add-then-remove: the new text is added to the list first, and
                // the old one is removed only if that add succeeded. The edit is cancelled in
                // every case, so the TreeView does not apply the typed text to this node itself.
                if (e.Node.Tag.GetType() == typeof(XMLDAServer))
                {
                    e.CancelEdit = !m_WebservicesAPI.AddWebservice(e.Label);
                    if (!e.CancelEdit)
                    {
                        m_WebservicesAPI.RemoveWebservice(e.Node.Text);
                        e.CancelEdit = true;
                    }
                }
                else if (e.Node.Tag.GetType() == typeof(HostNodeEx))
                {
                    e.CancelEdit = !m_RecentlyUsedNodesAPI.AddNode(e.Label);
                    if (!e.CancelEdit)
                    {
                        m_RecentlyUsedNodesAPI.RemoveNode(e.Node.Text);
                        e.CancelEdit = true;
                    }
                }
                else if (e.Node.Tag.GetType() == typeof(string))
                {
                    // On placeholder rows the typed text becomes a new webservice or a new machine
                    // entry (lowercased for machines), while the placeholder keeps its own text.
                    if ((string)(e.Node.Tag) == WebservicesAPI.AddWebserviceText)
                    {
                        m_WebservicesAPI.AddWebservice(e.Label);
                        e.CancelEdit = true;
                    }
                    if ((string)(e.Node.Tag) == "<Select to add a node (press F2 to edit)>")
                    {
                        m_RecentlyUsedNodesAPI.AddNode(e.Label.ToLower());
                        e.CancelEdit = true;
                    }

                    // Selection then moves to the previous sibling. PrevNode is null for a first
                    // child, which clears the selection.
                    treeView.SelectedNode = e.Node.PrevNode;
                }
            }
        }

        private void treeView_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if ((e.Node == null) || (e.Node.Tag == null))
            {
                return;
            }

            // Selecting a placeholder row enables label editing so it can be typed into directly.
            if (e.Node.Tag.GetType() == typeof(System.String))
                treeView.LabelEdit = true;

            // Only the immediate base type is checked, so a tag counts as a server when its class
            // derives directly from Server or COMServer. SelectionChanged then reports true, and
            // false for everything else.
            if (e.Node.Tag.GetType().BaseType == typeof(Server) || e.Node.Tag.GetType().BaseType == typeof(COMServer))
                OnSelectionChanged(true);
            else
                OnSelectionChanged(false);
        }

        private void treeView_DoubleClick(object sender, EventArgs e)
        {
            if ((treeView.SelectedNode == null) || (treeView.SelectedNode.Tag == null))
            {
                return;
            }

            // Raises ServerDoubleClicked only for server tags, using the same immediate-base test
            // as AfterSelect.
            if (treeView.SelectedNode.Tag.GetType().BaseType == typeof(Server) || treeView.SelectedNode.Tag.GetType().BaseType == typeof(COMServer))
                OnServerDoubleClicked();
        }

        private void treeView_MouseDown(object sender, MouseEventArgs e)
        {
            // Left and right clicks select the node under the pointer, so BeforeSelect has built
            // that node's menu. A click on empty space selects nothing and empties the menu.
            if (e.Button == MouseButtons.Right || e.Button == MouseButtons.Left)
            {
                TreeNode node = treeView.GetNodeAt(e.X, e.Y);
                treeView.SelectedNode = node;

                if (node == null)
                    this.treeView.ContextMenu.MenuItems.Clear();
            }
        }

        #region Utility methods
        /// <summary>
        /// Walks depth-first from node and collects the Text of every node whose tag type equals
        /// type exactly, excluding subclasses. The list is appended to, never cleared.
        /// </summary>
        private void IterateTags(TreeNode node, Type type, ref ArrayList list)
        {
            if (node.Tag != null && node.Tag.GetType() == type)
                list.Add(node.Text);

            foreach (TreeNode tn in node.Nodes) 
                IterateTags(tn, type, ref list);
        }

        #endregion
        #endregion

        #region Public Methods

        //
        // adds a server to the recently used lists
        //
        public void AddServer(string url)
        {
            // ignore if the recently used servers are not shown
            if (!m_ShowRecentlyUsedServers)
                return;

            OpcUrl purl = new OpcUrl(url);
            if (purl.IsValid)
            {
                if (purl.Type == OpcType.XMLDA || purl.Type == OpcType.UA)
                {
                    m_WebservicesAPI.AddWebservice(url);
                }
                else
                {
                    m_RecentlyUsedServersAPI.AddServer(url);
                }
                if (purl.HostName != "127.0.0.1" && purl.HostName != "localhost")
                {
                    m_RecentlyUsedNodesAPI.AddNode(purl.HostName);
                }
                
                this.SavePersistentFile();
            }
        }        

        // validates the selected server
        public void ValidateServer()
        {
            // Validation is handed to the selected server's own Validate menu handler, as if that
            // menu entry were clicked.
            if (this.treeView.SelectedNode != null && this.treeView.SelectedNode.Tag != null &&
                (this.treeView.SelectedNode.Tag.GetType().BaseType == typeof(Server) || this.treeView.SelectedNode.Tag.GetType().BaseType == typeof(COMServer)))
                ((Server)this.treeView.SelectedNode.Tag).menuItemHandlerValidate(this, EventArgs.Empty);
        }

        // returns the selected server url
        public OpcUrl GetSelectedServer()
        {
            if (this.treeView.SelectedNode != null && this.treeView.SelectedNode.Tag != null &&
                (this.treeView.SelectedNode.Tag.GetType().BaseType == typeof(Server) || this.treeView.SelectedNode.Tag.GetType().BaseType == typeof(COMServer)))
            {
                Server server = (Server)this.treeView.SelectedNode.Tag;

                return server.GetUrl();
            }

            // With no server selected, an OpcUrl built from an empty string is returned rather
            // than null.
            return new OpcUrl("");
        }
        #endregion
       

        // support for multiple extended context menus
        public void AddContextMenuItem(string menuItem, object menuItemHandle, OpcType type)
        {
            // Each OpcType gets its own list, created on first use. Every call makes a new
            // MenuItem, so the same text added twice gives two entries, each with its own handle
            // in the lookup table.
            MenuItems additionalMenuItems = (MenuItems)m_AdditionalMenuItems[type];

            if (additionalMenuItems == null)
            {
                additionalMenuItems = new MenuItems();
                this.m_AdditionalMenuItems.Add(type, additionalMenuItems);
            }
            // All added items share one click handler, which looks up the handle by the clicked
            // MenuItem.
            MenuItem newEntry = new MenuItem(menuItem, new EventHandler(OnContextMenuItemClicked));

            additionalMenuItems.Add(newEntry);
            this.m_AdditionalMenuItemsTable.Add(newEntry, menuItemHandle);
        }

        // collapses the tree and marks the root nodes to be browsed again on expand
        public void RebrowseAll()
        {
            this.treeView.CollapseAll();

            // Only root wrappers are reset; deeper nodes keep their ChildrenBrowsed value. Every
            // root node's Tag is cast to TreeNodeBase.
            foreach (TreeNode node in treeView.Nodes)
                ((TreeNodeBase)node.Tag).ChildrenBrowsed = false;
        }

        #endregion

        #region Events
        public delegate void SelectionChangedEventHandler(bool serverIsSelected);
        public event SelectionChangedEventHandler SelectionChanged;
        /// <summary>
        /// Raised from AfterSelect, with true when a server node is selected.
        /// </summary>
        public void OnSelectionChanged(bool serverIsSelected)
        {
            if (this.SelectionChanged != null)
                SelectionChanged(serverIsSelected);
        }

        public delegate void ServerDoubleClickedEventHandler();
        public event ServerDoubleClickedEventHandler ServerDoubleClicked;
        public void OnServerDoubleClicked()
        {
            if (this.ServerDoubleClicked != null)
                ServerDoubleClicked();
        }

        internal delegate void SpecificationChanged(ServerCategory[] specs);
        private event SpecificationChanged SpecChanged;
        /// <summary>
        /// Sends a category array to every host node subscribed in CreateLocalNode.
        /// </summary>
        internal void OnSpecChanged(ServerCategory[] specs)
        {
            if (this.SpecChanged != null)
            {
                SpecChanged(specs);
            }
        }

        public delegate void ContextMenuItemClickedEventHandler(object menuItemHandle, EventArgs args);
        public event ContextMenuItemClickedEventHandler ContextMenuItemClicked;

        /// <summary>
        /// Gives the host the handle it registered for the clicked item.
        /// </summary>
        private void OnContextMenuItemClicked(object sender, EventArgs args)
        {
            if (this.ContextMenuItemClicked != null)
                ContextMenuItemClicked(this.m_AdditionalMenuItemsTable[sender], args);
        }

        #endregion

        #region -- DragDrop

        private void treeView_ItemDrag(object sender, ItemDragEventArgs e)
        {
            // Only server tags start a drag. The drag data is the server's URL, offered for copy,
            // move or scroll.
            if (((TreeNode)e.Item).Tag.GetType().BaseType == typeof(Server) || ((TreeNode)e.Item).Tag.GetType().BaseType == typeof(COMServer))
            {
                Server server = (Server)((TreeNode)e.Item).Tag;

                treeView.DoDragDrop(server.GetUrl(), DragDropEffects.Copy | DragDropEffects.Move | DragDropEffects.Scroll);
            }
        }

        #endregion

        #region Persistence methods
        
        private void SavePersistentFile()
        {
            if (this.m_SaveIsPossible)
            {
                // Overwrites the whole file in UTF-8 with the document shared with the list APIs.
                StreamWriter sw = new StreamWriter(m_PersistentFile, false, Encoding.UTF8);
                m_PersistentDoc.Save(sw);
                sw.Close();
            }
        }

        private void LoadPersistentFile()
        {
            // Tries the startup folder, then the user's application data folder, then the temp
            // folder, and stops at the first one that loads or creates a file. m_SaveIsPossible
            // records whether any of them succeeded.
            bool success = false;

            // check if we can work in AppPath folder
            m_PersistentFile = Path.Combine(Application.StartupPath, m_PersistentFileName);

            success = LoadPersistentFile(m_PersistentFile);
            if (!success)
            {
                // check if we can work in Documents and Settings\User\Application Data
                string mydocs = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);

                m_PersistentFile = Path.Combine(mydocs, m_PersistentFileName);

                success = LoadPersistentFile(m_PersistentFile);
            }

            if (!success)
            {
                // check if we can work in temp folder
                string mydocs = Path.GetTempPath();

                m_PersistentFile = Path.Combine(mydocs, m_PersistentFileName);

                success = LoadPersistentFile(m_PersistentFile);
            }

            this.m_SaveIsPossible = success;
        }

        private bool LoadPersistentFile(string file)
        {
            // The access check also fails for a missing file, because opening a missing file
            // raises FileNotFoundException, which is an IOException. That case is then handled by
            // creating the file instead.
            bool success = CheckAccessRights(file);

            // An existing file counts only if it opens for reading and writing and parses as XML;
            // a failed load leaves success false.
            if (File.Exists(file))
            {
                // Load 
                if (success)
                {
                    try
                    {
                        m_PersistentDoc.Load(file);
                        success = true;
                    }
                    catch (Exception)
                    {
                        success = false;
                    }
                }
            }
            else
            {
                // Create
                try
                {
                    // For a new location, creating the file is the success test. Any exception,
                    // such as one from a read-only folder, means the next folder is tried.
                    CreateNewPersistentFile(file);
                    success = true;
                }
                catch (Exception)
                {
                    success = false;
                }
            }

            return success;
        }

        /// <summary>
        /// Returns false when the file cannot be opened for reading and writing, including when it
        /// does not exist.
        /// </summary>
        private bool CheckAccessRights(string file)
        {
            try
            {
                // try to open the file
                FileStream strm = File.Open(file, FileMode.Open, FileAccess.ReadWrite);

                // we can work on the file
                strm.Close();
            }
            catch (UnauthorizedAccessException)
            {
                return false;
            }
            catch (IOException)
            {
                return false;
            }
            catch (System.Security.SecurityException)
            {
                return false;
            }
            catch (NotSupportedException)
            {
                return false;
            }

            return true;
        }

        private void CreateNewPersistentFile(string file)
        {
            // start from an empty document, an earlier failed attempt may have left a root node
            m_PersistentDoc.RemoveAll();

            // no mru file
            XmlElement rootNode = m_PersistentDoc.CreateElement("ServerBrowser");

            // The document becomes a ServerBrowser root holding an empty RecentlyUsedServers
            // element and is written to the file at once.
            m_PersistentDoc.AppendChild(rootNode);

            XmlElement mruNode = m_PersistentDoc.CreateElement("RecentlyUsedServers");

            rootNode.AppendChild(mruNode);

            // If writing throws, the document still holds the new root; the caller's catch treats
            // the folder as unusable, and the next attempt starts again with RemoveAll.
            StreamWriter sw = new StreamWriter(file, false, Encoding.UTF8);
            m_PersistentDoc.Save(sw);
            sw.Close();
        }
        #endregion
	}
}
