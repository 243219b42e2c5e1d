/*
 * Hosts a WinForms control for browsing OPC servers: a tree on the left and, beside it, an item
 * list and a property list laid out according to ShowItemList and ShowPropertyList. Each added URL
 * gets a DaServerMgt stored by URL in m_Servers, a root Server node (XMLDAServer for XML-DA and
 * UA, COMServer otherwise) and an integer client handle that m_ServerNodes and m_ClientHandles tie
 * back to that node. Tree events drive everything else: expanding browses children, selecting
 * fills the lists and the context menu, and double-clicks and drags hand OpcDaItem values to the
 * host. Layout is built in EndInit, and server state callbacks are marshalled to the tree's thread
 * before they touch controls.
 */
using System;
namespace Fenvovo.ClientAce.BrowseControls{
                /// <summary>
                /// The toolbox bitmap is looked up as the resource ClientAceToolBox.bmp beside this
                /// type. The class implements ISupportInitialize so designer code can set every
                /// property between BeginInit and EndInit. BeginInit does nothing. EndInit builds
                /// the panel layout and, when enabled, the server-browser placeholder node. A
                /// control created in code without EndInit keeps the layout InitializeComponent
                /// made, with both lists in tabs, until a layout property setter rebuilds it.
                /// </summary>
                [System.Drawing.ToolboxBitmap(typeof(BrowseControls.ClientAceItemBrowser),"ClientAceToolBox.bmp")]
                public class ClientAceItemBrowser :	System.Windows.Forms.UserControl, System.ComponentModel.ISupportInitialize
                {
                                /// <summary>
                                /// These texts go into the AccessRights column written by
                                /// CreateItemList, one per AccessRights value. m_NotDefined also
                                /// fills the DataType, ItemName and ItemPath cells when the item
                                /// has no value for them.
                                /// </summary>
                                private const string m_NotDefined = "not defined";
                                private const string m_ReadWrite = "read/write";
                                private const string m_ReadOnly = "read only";
                                private const string m_WriteOnly = "write only";

                                /// <summary>
                                /// Maps each server URL string, exactly as passed to
                                /// CreateRootNode, to its DaServerMgt. The keys are the set of
                                /// servers in the browser. AddServer checks them for duplicates and
                                /// Servers turns them into OpcUrl objects. Dispose,
                                /// ResetItemBrowser, DisconnectAll, Disconnect, OnRemoveServer and
                                /// ShowServerState look managers up by the URL that GetServer
                                /// derives from a tree node.
                                /// </summary>
                                private System.Collections.Hashtable m_Servers = new System.Collections.Hashtable();
                                /// <summary>
                                /// Maps a client handle (int) to the root TreeNode of that server.
                                /// ShowServerState reads it to find the node a state callback
                                /// belongs to. A handle missing from it makes the callback do
                                /// nothing.
                                /// </summary>
                                private System.Collections.Hashtable m_ServerNodes = new System.Collections.Hashtable();
                                /// <summary>
                                /// Reverse link from server URL to client handle. Only
                                /// OnRemoveServer reads it, to drop the matching m_ServerNodes
                                /// entry when a server is removed.
                                /// </summary>
                                private System.Collections.Hashtable m_ClientHandles = new System.Collections.Hashtable();
                                /// <summary>
                                /// Next handle CreateRootNode hands out. It is incremented after
                                /// each registration and reset to 0 whenever all servers are
                                /// dropped. With three servers added in turn, the handles are 0, 1
                                /// and 2; after a reset the next server gets 0 again.
                                /// </summary>
                                private int m_ClientHandle = 0;

                                /// <summary>
                                /// Together with m_ShowItemList this decides the layout
                                /// CreateItemBrowser builds. Both true gives a tab control with
                                /// both lists. Only one true gives that list alone, filling the
                                /// right panel. Both false leaves only the tree, filling the whole
                                /// control.
                                /// </summary>
                                private bool m_ShowPropertyList = true;
                                private bool m_ShowItemList = true;
                                /// <summary>
                                /// The three tree display flags are pushed to every root node
                                /// implementing IDABrowsable by SetIDABrowsable, and copied onto
                                /// each new Server in CreateRootNode. Both read these fields
                                /// directly rather than through the property getters.
                                /// </summary>
                                private bool m_ShowItemsInTree = true;
                                private bool m_ShowPropertiesInTree = false;
                                private bool m_ShowPropertiesInBrackets	= false;
                                /// <summary>
                                /// Passed into the XMLDAServer and COMServer constructors each time
                                /// CreateRootNode creates a root node.
                                /// </summary>
                                private bool m_ShowServerStatus = false;
                                private bool m_ShowServerCapabilities = false;

                                /// <summary>
                                /// Designer-created controls. CreateItemBrowser later moves
                                /// treeView's panel, the two lists, the tab control and the
                                /// splitter between parents depending on the layout flags.
                                /// </summary>
                                private System.Windows.Forms.TreeView treeView;
                                private System.Windows.Forms.Panel panelProperties;
                                private System.Windows.Forms.Panel panelBrowser;
                                private System.Windows.Forms.Panel panelMain;
                                private System.Windows.Forms.Splitter splitter2;
                                private System.Windows.Forms.ListView itemList;
                                private System.Windows.Forms.ColumnHeader colAccessRights;
                                private System.Windows.Forms.ColumnHeader colDataType;
                                private System.ComponentModel.IContainer components;
                                private System.Windows.Forms.ContextMenu contextMenu;
                                private System.Windows.Forms.TabControl tabControl;
                                private System.Windows.Forms.TabPage tabPageItemList;
                                private System.Windows.Forms.TabPage tabPageProperties;
                                private System.Windows.Forms.ListView propertyList;
                                private System.Windows.Forms.ColumnHeader colProperty;
                                private System.Windows.Forms.ImageList imageList;
                                private System.Windows.Forms.ColumnHeader colName;

                                /// <summary>
                                /// When true, a placeholder node sits first in the tree with the
                                /// ServerBrowserDlg as its Tag. Double-clicking it, or choosing Add
                                /// Server, opens that dialog so the user can pick a server to add.
                                /// </summary>
                                private bool m_ShowInternalServerBrowser = false;
                                /// <summary>
                                /// Created lazily by CreateServerBrowserNode and kept for the
                                /// control's lifetime. Removing it or clearing the tree only
                                /// detaches it, so the same node object is reinserted later.
                                /// Handlers recognise it by its Tag being a ServerBrowserDlg.
                                /// </summary>
                                private System.Windows.Forms.TreeNode m_ServerBrowserNode = null;
                                /// <summary>
                                /// Backing field for InternalServerBrowser. One dialog instance is
                                /// created on first use and reused for every later opening.
                                /// </summary>
                                private ServerBrowserDlg m_InternalServerBrowser = null;
                                /// <summary>
                                /// When false, AddServer first disconnects and removes the existing
                                /// servers and their tree nodes, then adds the new one. When true,
                                /// new servers are appended beside those already listed.
                                /// </summary>
                                private bool m_AllowMultipleServers = false;
                                private bool m_ShowItemNameAndPathColumn = true;
                                private System.Windows.Forms.ColumnHeader colItemPath;
                                private System.Windows.Forms.ColumnHeader colItemName;
                                private System.Windows.Forms.ColumnHeader colValue;
                                /// <summary>
                                /// Stored preference, read through SwitchTabpages, which reports
                                /// false unless both lists are shown. When in effect,
                                /// treeView_AfterSelect moves to the Properties tab for a leaf item
                                /// and to the Itemlist tab otherwise.
                                /// </summary>
                                private bool m_SwitchTabPages = true;
                                /// <summary>
                                /// Checked when the context menu is built for the placeholder node,
                                /// and in treeView_MouseDown for clicks on empty tree space.
                                /// </summary>
                                private bool m_ShowAddServerMenuItem = true;

                                /// <summary>
                                /// Label of the placeholder node. It is assigned at creation, after
                                /// the dialog returns OK, and when AllowMultipleServers is set to
                                /// true.
                                /// </summary>
                                private const string m_InternalServerBrowserTextAdd = "Double click to add a server";
                                private const string m_InternalServerBrowserTextChange = "Click to change server";

                                /// <summary>
                                /// URL of the server owning the selected tree node.
                                /// treeView_AfterSelect finds it with GetServer, and it is empty
                                /// when nothing or the placeholder is selected. It is stamped into
                                /// OpcDaItem.ServerUrl before items leave the control.
                                /// DisconnectSelectedServer and the Connect menu handler use it as
                                /// the server key.
                                /// </summary>
                                private string m_UsedServer	= string.Empty;
                                /// <summary>
                                /// Parsed form of m_UsedServer, rebuilt only when the selected
                                /// server's URL differs from the cached one. Its Type decides
                                /// whether the ItemPath column is shown.
                                /// </summary>
                                private OpcUrl m_CurrentUrl	= null;
                                /// <summary>
                                /// Only one Connect item and one Disconnect item exist, shared by
                                /// every server node, so their Enabled state is a single pair of
                                /// flags. Connect and disconnect calls, state callbacks and
                                /// treeView_BeforeSelect (using the selected COM server's icon) all
                                /// overwrite it; the last writer wins.
                                /// </summary>
                                private System.Windows.Forms.MenuItem m_MenuItemConnect = null;
                                private System.Windows.Forms.MenuItem m_MenuItemDisconnect = null;
                                /// <summary>
                                /// Not kept in m_AdditionalMenuItems. It is added straight to the
                                /// context menu for the placeholder node or for a click on empty
                                /// tree space.
                                /// </summary>
                                private System.Windows.Forms.MenuItem m_AddServerMenuItem = null;

                                // This is the hashtable of all menuitems added either by Fenvovo.ClientAce.BrowseControls.ClientAceItemBrowser or the Client
                                private System.Collections.Hashtable m_AdditionalMenuItems = new System.Collections.Hashtable();
                                // This hashtable is used to store the references AddContextMenuItem got, which are returned when the menuItem is clicked
                                private System.Collections.Hashtable m_AdditionalMenuItemsTable = new System.Collections.Hashtable();

                                /// <summary>
                                /// Setting this only stores the flag. The menu is rebuilt from it
                                /// on the next mouse click or node selection, so a change shows up
                                /// then.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings")]
                                [System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowAddServerMenuItem
                                {
                                                get	{ return m_ShowAddServerMenuItem;			}
                                                set	{m_ShowAddServerMenuItem = value;	}
                                }

                                /// <summary>
                                /// A change disconnects every server and rebuilds the layout, so
                                /// browsed trees are emptied and must be expanded again. Assigning
                                /// the current value does nothing.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowPropertyList
                                {
                                                get	{ return m_ShowPropertyList;}
                                                set
                                                {
                                                                if(m_ShowPropertyList != value)
                                                                {
                                                                                m_ShowPropertyList = value;
                                                                                DisconnectAll();
                                                                                CreateItemBrowser();
                                                                }
                                                }
                                }

                                /// <summary>
                                /// Same effect as ShowPropertyList: a change disconnects all
                                /// servers and rebuilds the layout through CreateItemBrowser.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowItemList
                                {
                                                get	{ return m_ShowItemList;}
                                                set
                                                {
                                                                if(m_ShowItemList != value)
                                                                {
                                                                                DisconnectAll();
                                                                                m_ShowItemList = value;
                                                                                CreateItemBrowser();
                                                                }
                                                }
                                }

                                /// <summary>
                                /// A change first disconnects all servers, clearing their children
                                /// so later browsing uses the new setting. The flags are pushed to
                                /// the root nodes even when the value is unchanged.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowItemsInTree
                                {
                                                get	{ return m_ShowItemsInTree;}
                                                set	
                                                {
                                                                if(m_ShowItemsInTree != value)
                                                                {
                                                                                DisconnectAll();
                                                                }
                                                                m_ShowItemsInTree = value;
                                                                SetIDABrowsable();
                                                }		
                                }
				
                                /// <summary>
                                /// While ShowItemsInTree is false, this getter writes false into
                                /// the field and returns it, so a value set earlier is lost once
                                /// the getter runs. Until then, SetIDABrowsable and CreateRootNode,
                                /// which read the field, still pass on the stored value.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowPropertiesInTree
                                {
                                                get	
                                                {
                                                                if(!m_ShowItemsInTree)
                                                                {
                                                                                m_ShowPropertiesInTree = false;
                                                                }
                                                                return m_ShowPropertiesInTree;		
                                                }
                                                set	
                                                {
                                                                if(m_ShowPropertiesInTree != value)
                                                                {
                                                                                DisconnectAll();
                                                                }
                                                                m_ShowPropertiesInTree = value;
                                                                SetIDABrowsable();
                                                }		
                                }
				
                                /// <summary>
                                /// Follows the same rule as ShowPropertiesInTree: reading it while
                                /// ShowItemsInTree is false clears the stored value to false.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowPropertiesInBrackets
                                {
                                                get	
                                                {
                                                                if(!m_ShowItemsInTree)
                                                                {
                                                                                m_ShowPropertiesInBrackets = false;
                                                                }
                                                                return m_ShowPropertiesInBrackets;		
                                                }
                                                set	
                                                {
                                                                if(m_ShowPropertiesInBrackets != value)
                                                                {
                                                                                DisconnectAll();
                                                                }
                                                                m_ShowPropertiesInBrackets = value;
                                                                SetIDABrowsable();
                                                }
                                }

                                /// <summary>
                                /// Returns false whenever either list is hidden, since only the
                                /// two-list layout has a tab control. The stored value is kept and
                                /// takes effect again once both lists are shown.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool SwitchTabpages
                                {
                                                get	
                                                {	
                                                                if(!m_ShowPropertyList || !m_ShowItemList)
                                                                {
                                                                                return false;		
                                                                }
                                                                return m_SwitchTabPages;
                                                }
                                                set	{m_SwitchTabPages = value;	}
                                }

                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public bool ShowItemNameAndPath
                                {
                                                get	{ return m_ShowItemNameAndPathColumn;			}
                                                set	{m_ShowItemNameAndPathColumn = value;	}
                                }

                                /// <summary>
                                /// Reads and writes the width of the left tree panel directly. When
                                /// both lists are hidden, that panel is docked to fill the control,
                                /// so a width set here has no visible effect until a list is shown
                                /// again.
                                /// </summary>
                                [System.ComponentModel.CategoryAttribute("Browser Settings"), 
                                                System.ComponentModel.BrowsableAttribute(true)]
                                public int BrowserWidth
                                {
                                                get	{ return this.panelBrowser.Width;			}
                                                set	{ this.panelBrowser.Width = value;	}
                                }
				
                                #region properies
                                /// <summary>
                                /// Private accessor for m_UsedServer. It is read where items get
                                /// their ServerUrl and by the Connect menu handler.
                                /// </summary>
                                [System.ComponentModel.BrowsableAttribute(false)]
                                private string UsedServer
                                {
                                                get { return m_UsedServer; }
                                                set {m_UsedServer = value; }
                                }
                                #endregion

                                //!Returns all servers that are currently browsed by the browser
                                [System.ComponentModel.BrowsableAttribute(false)]
                                public OpcUrl[] Servers
                                {
                                                // Builds a new array on each call, one OpcUrl per
                                                // key of m_Servers. The order follows Hashtable
                                                // enumeration, not the order servers were added.
                                                // With no servers it returns an empty array.
                                                get
                                                {
                                                                System.Collections.ArrayList urlList = new System.Collections.ArrayList();

                                                                foreach(string serverString in this.m_Servers.Keys)
                                                                {
                                                                                if(!urlList.Contains(serverString))
                                                                                {
                                                                                                urlList.Add(new OpcUrl(serverString));
                                                                                }							
                                                                }
                                                                return (OpcUrl[])urlList.ToArray(typeof(OpcUrl));
                                                }
                                }

                                [System.ComponentModel.BrowsableAttribute(true)]
                                [System.ComponentModel.CategoryAttribute("Browser Settings")]
                                [System.ComponentModel.Description("Show the internal server browser")]
                                public bool ShowInternalServerBrowser
                                {
                                                get
                                                {
                                                                return m_ShowInternalServerBrowser;
                                                }
                                                // Only a real transition does anything. False to
                                                // true creates the placeholder if needed and inserts
                                                // it at the top. True to false removes it from the
                                                // tree but keeps the node object. The field is
                                                // updated before CreateServerBrowserNode runs
                                                // because that method inserts the node only when the
                                                // flag is already true.
                                                set
                                                {
                                                                if(!m_ShowInternalServerBrowser && value)
                                                                {
                                                                                m_ShowInternalServerBrowser = value;
                                                                                CreateServerBrowserNode();
                                                                }
                                                                else if(m_ShowInternalServerBrowser && !value)
                                                                {
                                                                                m_ShowInternalServerBrowser = value;
                                                                                RemoveServerBrowserNode();
                                                                }
                                                }
                                }

                                [System.ComponentModel.BrowsableAttribute(true)]
                                [System.ComponentModel.CategoryAttribute("Browser Settings")]
                                [System.ComponentModel.Description("Whether multiple servers are shown in the itembrowser")]
                                public bool AllowMultipleServers
                                {
                                                get
                                                {
                                                                return m_AllowMultipleServers;
                                                }
                                                // Any change resets the whole browser, disconnecting
                                                // and removing every server and raising
                                                // ServerRemoved, before the new value is stored.
                                                // Switching to true while a placeholder exists also
                                                // sets its label to the add text; switching to false
                                                // leaves the label as it is.
                                                set
                                                {
                                                                if(m_AllowMultipleServers != value)
                                                                {
                                                                                ResetItemBrowser();
                                                                }
                                                                if(m_ServerBrowserNode != null)
                                                                {
                                                                                if(value)
                                                                                {
                                                                                                m_ServerBrowserNode.Text = m_InternalServerBrowserTextAdd;
                                                                                }
                                                                }
                                                                m_AllowMultipleServers = value;
                                                }
                                }

                                private ServerBrowserDlg InternalServerBrowser
                                {
                                                // Creates the dialog on first access; every later
                                                // call returns the same instance.
                                                // OpenInternalServerBrowser and the placeholder's
                                                // Tag therefore refer to one object.
                                                get
                                                {
                                                                if(m_InternalServerBrowser == null)
                                                                {
                                                                                m_InternalServerBrowser = new ServerBrowserDlg();
                                                                }

                                                                return m_InternalServerBrowser;
                                                }
                                }

                                private System.Windows.Forms.TreeNode ServerBrowserNode
                                {
                                                // Creates the placeholder on first access.
                                                // CreateServerBrowserNode inserts it into the tree
                                                // only while ShowInternalServerBrowser is true, so
                                                // the node returned here is not necessarily in the
                                                // tree.
                                                get
                                                {
                                                                if(m_ServerBrowserNode == null)
                                                                {
                                                                                CreateServerBrowserNode();
                                                                }
                                                                return m_ServerBrowserNode;
                                                }
                                }
				
                                /// <summary>
                                /// Builds the designer controls, then the server context-menu list
                                /// holding Connect and Disconnect, stored under NodeType.Server.
                                /// AddContextMenuItem with NodeType.Server appends host items to
                                /// this same list, after these two. The Add Server item is created
                                /// here but only placed into menus later by the click and selection
                                /// handlers.
                                /// </summary>
                                public ClientAceItemBrowser()
                                {
                                                InitializeComponent();

                                                MenuItems menuItems = new MenuItems();
                                                m_AdditionalMenuItems.Add(NodeType.Server, menuItems);

                                                this.m_MenuItemConnect = new System.Windows.Forms.MenuItem("Connect", new System.EventHandler(this.OnMenuItemConnectClicked));
                                                menuItems.Add(m_MenuItemConnect);
                                                this.m_MenuItemDisconnect = new System.Windows.Forms.MenuItem("Disconnect", new System.EventHandler(this.OnMenuItemDisconnectClicked));
                                                menuItems.Add(m_MenuItemDisconnect);

                                                this.m_AddServerMenuItem = new System.Windows.Forms.MenuItem("Add Server", new System.EventHandler(this.OnMenuItemAddServerClicked));
                                }
				
                                /// <summary> 
                                /// Clean up any resources being used.
                                /// </summary>
                                protected override void Dispose( bool disposing )
                                {
                                                // Event handlers are detached before any manager is
                                                // disconnected, so a state change raised by
                                                // Disconnect no longer reaches
                                                // server_ServerStateChanged. Any exception in either
                                                // loop is swallowed, so components and the base
                                                // class are still disposed afterwards.
                                                if( disposing )
                                                {
                                                                try
                                                                {
                                                                                foreach(Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt in m_Servers.Values)
                                                                                {
                                                                                                // detach event handlers
                                                                                                serverMgt.ServerStateChanged -= new Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt.ServerStateChangedEventHandler(this.server_ServerStateChanged);
                                                                                }

                                                                                // disconnect servermgt if not already disconnected
                                                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt server = null;
                                                                                // Each manager is disconnected only if it still
                                                                                // reports an active connection; managers that were
                                                                                // never connected or already disconnected are left
                                                                                // alone.
                                                                                foreach(string serverString in m_Servers.Keys)
                                                                                {
                                                                                                server = m_Servers[serverString] as Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt;
                                                                                                // if there is an active connection then disconnect
                                                                                                if(server != null && server.IsConnected)
                                                                                                {
                                                                                                                server.Disconnect();
                                                                                                }
                                                                                }
                                                                }
                                                                catch(System.Exception)
                                                                {
                                                                }
                                                                if( components != null )
                                    components.Dispose();
                                                }
                                                base.Dispose( disposing );
                                }

                                #region Component Designer generated code
                                /// <summary> 
                                /// Required method for Designer support - do not modify 
                                /// the contents of this method with the code editor.
                                /// </summary>
                                private void InitializeComponent()
                                {
                                                this.components = new System.ComponentModel.Container();
                                                System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ClientAceItemBrowser));
                                                this.treeView = new System.Windows.Forms.TreeView();
                                                this.contextMenu = new System.Windows.Forms.ContextMenu();
                                                this.imageList = new System.Windows.Forms.ImageList(this.components);
                                                this.panelProperties = new System.Windows.Forms.Panel();
                                                this.tabControl = new System.Windows.Forms.TabControl();
                                                this.tabPageItemList = new System.Windows.Forms.TabPage();
                                                this.itemList = new System.Windows.Forms.ListView();
                                                this.colName = new System.Windows.Forms.ColumnHeader();
                                                this.colAccessRights = new System.Windows.Forms.ColumnHeader();
                                                this.colDataType = new System.Windows.Forms.ColumnHeader();
                                                this.colItemName = new System.Windows.Forms.ColumnHeader();
                                                this.colItemPath = new System.Windows.Forms.ColumnHeader();
                                                this.tabPageProperties = new System.Windows.Forms.TabPage();
                                                this.propertyList = new System.Windows.Forms.ListView();
                                                this.colProperty = new System.Windows.Forms.ColumnHeader();
                                                this.colValue = new System.Windows.Forms.ColumnHeader();
                                                this.panelBrowser = new System.Windows.Forms.Panel();
                                                this.panelMain = new System.Windows.Forms.Panel();
                                                this.splitter2 = new System.Windows.Forms.Splitter();
                                                this.panelProperties.SuspendLayout();
                                                this.tabControl.SuspendLayout();
                                                this.tabPageItemList.SuspendLayout();
                                                this.tabPageProperties.SuspendLayout();
                                                this.panelBrowser.SuspendLayout();
                                                this.panelMain.SuspendLayout();
                                                this.SuspendLayout();
                                                // 
                                                // treeView
                                                // 
                                                this.treeView.AllowDrop = true;
                                                this.treeView.ContextMenu = this.contextMenu;
                                                this.treeView.Dock = System.Windows.Forms.DockStyle.Fill;
                                                this.treeView.HideSelection = false;
                                                this.treeView.ImageList = this.imageList;
                                                this.treeView.Location = new System.Drawing.Point(0, 0);
                                                this.treeView.Name = "treeView";
                                                this.treeView.Size = new System.Drawing.Size(204, 416);
                                                this.treeView.TabIndex = 0;
                                                this.treeView.MouseDown += new System.Windows.Forms.MouseEventHandler(this.treeView_MouseDown);
                                                this.treeView.DoubleClick += new System.EventHandler(this.treeView_DoubleClick);
                                                this.treeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView_AfterSelect);
                                                this.treeView.BeforeSelect += new System.Windows.Forms.TreeViewCancelEventHandler(this.treeView_BeforeSelect);
                                                this.treeView.AfterLabelEdit += new System.Windows.Forms.NodeLabelEditEventHandler(this.treeView_AfterLabelEdit);
                                                this.treeView.BeforeExpand += new System.Windows.Forms.TreeViewCancelEventHandler(this.treeView_BeforeExpand);
                                                this.treeView.DragEnter += new System.Windows.Forms.DragEventHandler(this.treeView_DragEnter);
                                                this.treeView.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.treeView_ItemDrag);
                                                this.treeView.DragDrop += new System.Windows.Forms.DragEventHandler(this.treeView_DragDrop);
                                                // 
                                                // imageList
                                                // 
                                                this.imageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
                                                this.imageList.ImageSize = new System.Drawing.Size(16, 16);
                                                this.imageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList.ImageStream")));
                                                this.imageList.TransparentColor = System.Drawing.Color.Magenta;
                                                // 
                                                // panelProperties
                                                // 
                                                this.panelProperties.Controls.Add(this.tabControl);
                                                this.panelProperties.Dock = System.Windows.Forms.DockStyle.Fill;
                                                this.panelProperties.Location = new System.Drawing.Point(204, 0);
                                                this.panelProperties.Name = "panelProperties";
                                                this.panelProperties.RightToLeft = System.Windows.Forms.RightToLeft.No;
                                                this.panelProperties.Size = new System.Drawing.Size(452, 416);
                                                this.panelProperties.TabIndex = 1;
                                                // 
                                                // tabControl
                                                // 
                                                this.tabControl.Controls.Add(this.tabPageItemList);
                                                this.tabControl.Controls.Add(this.tabPageProperties);
                                                this.tabControl.Dock = System.Windows.Forms.DockStyle.Fill;
                                                this.tabControl.Location = new System.Drawing.Point(0, 0);
                                                this.tabControl.Name = "tabControl";
                                                this.tabControl.SelectedIndex = 0;
                                                this.tabControl.Size = new System.Drawing.Size(452, 416);
                                                this.tabControl.TabIndex = 1;
                                                // 
                                                // tabPageItemList
                                                // 
                                                this.tabPageItemList.Controls.Add(this.itemList);
                                                this.tabPageItemList.Location = new System.Drawing.Point(4, 22);
                                                this.tabPageItemList.Name = "tabPageItemList";
                                                this.tabPageItemList.Size = new System.Drawing.Size(444, 390);
                                                this.tabPageItemList.TabIndex = 0;
                                                this.tabPageItemList.Text = "Itemlist";
                                                // 
                                                // itemList
                                                // 
                                                this.itemList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
                                                                                                                                                                                                    this.colName,
                                                                                                                                                                                                    this.colAccessRights,
                                                                                                                                                                                                    this.colDataType,
                                                                                                                                                                                                    this.colItemName,
                                                                                                                                                                                                    this.colItemPath});
                                                this.itemList.Dock = System.Windows.Forms.DockStyle.Fill;
                                                this.itemList.HideSelection = false;
                                                this.itemList.ImeMode = System.Windows.Forms.ImeMode.NoControl;
                                                this.itemList.LargeImageList = this.imageList;
                                                this.itemList.Location = new System.Drawing.Point(0, 0);
                                                this.itemList.Name = "itemList";
                                                this.itemList.Size = new System.Drawing.Size(444, 390);
                                                this.itemList.SmallImageList = this.imageList;
                                                this.itemList.TabIndex = 0;
                                                this.itemList.View = System.Windows.Forms.View.Details;
                                                this.itemList.DoubleClick += new System.EventHandler(this.itemList_DoubleClick);
                                                this.itemList.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.itemList_ItemDrag);
                                                this.itemList.SelectedIndexChanged += new System.EventHandler(this.itemList_SelectedIndexChanged);
                                                // 
                                                // colName
                                                // 
                                                this.colName.Text = "Name";
                                                this.colName.Width = 80;
                                                // 
                                                // colAccessRights
                                                // 
                                                this.colAccessRights.Text = "AccessRights";
                                                this.colAccessRights.Width = 80;
                                                // 
                                                // colDataType
                                                // 
                                                this.colDataType.Text = "DataType";
                                                this.colDataType.Width = 80;
                                                // 
                                                // colItemName
                                                // 
                                                this.colItemName.Text = "ItemName";
                                                this.colItemName.Width = 80;
                                                // 
                                                // colItemPath
                                                // 
                                                this.colItemPath.Text = "ItemPath";
                                                this.colItemPath.Width = 80;
                                                // 
                                                // tabPageProperties
                                                // 
                                                this.tabPageProperties.Controls.Add(this.propertyList);
                                                this.tabPageProperties.Location = new System.Drawing.Point(4, 22);
                                                this.tabPageProperties.Name = "tabPageProperties";
                                                this.tabPageProperties.Size = new System.Drawing.Size(444, 390);
                                                this.tabPageProperties.TabIndex = 1;
                                                this.tabPageProperties.Text = "Properties";
                                                // 
                                                // propertyList
                                                // 
                                                this.propertyList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
                                                                                                                                                                                                    this.colProperty,
                                                                                                                                                                                                    this.colValue});
                                                this.propertyList.Dock = System.Windows.Forms.DockStyle.Fill;
                                                this.propertyList.LargeImageList = this.imageList;
                                                this.propertyList.Location = new System.Drawing.Point(0, 0);
                                                this.propertyList.Name = "propertyList";
                                                this.propertyList.Size = new System.Drawing.Size(444, 390);
                                                this.propertyList.SmallImageList = this.imageList;
                                                this.propertyList.TabIndex = 0;
                                                this.propertyList.View = System.Windows.Forms.View.Details;
                                                // 
                                                // colProperty
                                                // 
                                                this.colProperty.Text = "Property";
                                                this.colProperty.Width = 80;
                                                // 
                                                // colValue
                                                // 
                                                this.colValue.Text = "Value";
                                                this.colValue.Width = 80;
                                                // 
                                                // panelBrowser
                                                // 
                                                this.panelBrowser.Controls.Add(this.treeView);
                                                this.panelBrowser.Dock = System.Windows.Forms.DockStyle.Left;
                                                this.panelBrowser.Location = new System.Drawing.Point(0, 0);
                                                this.panelBrowser.Name = "panelBrowser";
                                                this.panelBrowser.Size = new System.Drawing.Size(204, 416);
                                                this.panelBrowser.TabIndex = 2;
                                                // 
                                                // panelMain
                                                // 
                                                this.panelMain.Controls.Add(this.splitter2);
                                                this.panelMain.Controls.Add(this.panelProperties);
                                                this.panelMain.Controls.Add(this.panelBrowser);
                                                this.panelMain.Dock = System.Windows.Forms.DockStyle.Fill;
                                                this.panelMain.Location = new System.Drawing.Point(0, 0);
                                                this.panelMain.Name = "panelMain";
                                                this.panelMain.Size = new System.Drawing.Size(656, 416);
                                                this.panelMain.TabIndex = 3;
                                                // 
                                                // splitter2
                                                // 
                                                this.splitter2.BackColor = System.Drawing.SystemColors.Control;
                                                this.splitter2.Location = new System.Drawing.Point(204, 0);
                                                this.splitter2.Name = "splitter2";
                                                this.splitter2.Size = new System.Drawing.Size(3, 416);
                                                this.splitter2.TabIndex = 4;
                                                this.splitter2.TabStop = false;
                                                // 
                                                // ClientAceItemBrowser
                                                // 
                                                this.AllowDrop = true;
                                                this.Controls.Add(this.panelMain);
                                                this.Name = "ClientAceItemBrowser";
                                                this.Size = new System.Drawing.Size(656, 416);
                                                this.panelProperties.ResumeLayout(false);
                                                this.tabControl.ResumeLayout(false);
                                                this.tabPageItemList.ResumeLayout(false);
                                                this.tabPageProperties.ResumeLayout(false);
                                                this.panelBrowser.ResumeLayout(false);
                                                this.panelMain.ResumeLayout(false);
                                                this.ResumeLayout(false);

                                }
                                #endregion

                                /// <summary>
                                /// Rebuilds the control hierarchy from ShowItemList and
                                /// ShowPropertyList. The list controls are reparented on each call:
                                /// adding a control to a new parent's Controls removes it from the
                                /// old one. That is why the tab pages must be given their lists
                                /// back when both are shown again. For example, after ShowItemList
                                /// is set false the property list sits directly in panelProperties.
                                /// Setting it true again re-adds both lists to their tab pages and
                                /// the tab control to the panel.
                                /// </summary>
                                private void CreateItemBrowser()
                                {
                                                if(!m_ShowItemList && m_ShowPropertyList)
                                                {
                                                                panelProperties.Controls.Clear();
                                                                this.panelProperties.Controls.Add(this.propertyList);
                                                                this.propertyList.Dock = System.Windows.Forms.DockStyle.Fill;
                                                }
                                                if(m_ShowItemList && !m_ShowPropertyList)
                                                {
                                                                this.panelProperties.Controls.Clear();
                                                                this.panelProperties.Controls.Add(this.itemList);
                                                                this.itemList.Dock = System.Windows.Forms.DockStyle.Fill;
                                                }
                                                if(m_ShowItemList && m_ShowPropertyList)
                                                {
                                                                this.panelProperties.Controls.Clear();

                                                                // The tab pages are cleared and refilled so they
                                                                // always appear in a fixed order, Itemlist first and
                                                                // Properties second, whatever the previous state
                                                                // was.
                                                                this.tabControl.TabPages.Clear();
                                                                this.tabControl.TabPages.Add(this.tabPageItemList);  
                                                                this.tabPageItemList.Controls.Add(this.itemList);
                                                                this.tabControl.TabPages.Add(this.tabPageProperties);
                                                                this.tabPageProperties.Controls.Add(this.propertyList);

                                                                this.panelProperties.Controls.Add(this.tabControl);
                                                }

                                                // The control's own children are rebuilt last. With
                                                // no list shown, the tree panel is moved out of
                                                // panelMain and fills the control alone. Otherwise
                                                // it is docked left again and panelMain is refilled
                                                // in the same order as InitializeComponent, splitter
                                                // first, which keeps the splitter between the tree
                                                // and the lists.
                                                this.Controls.Clear();
                                                if(!m_ShowItemList && !m_ShowPropertyList)
                                                {
                                                                Controls.Add(this.panelBrowser);
                                                                this.panelBrowser.Dock = System.Windows.Forms.DockStyle.Fill;
                                                }
                                                else
                                                {
                                                                this.panelBrowser.Dock = System.Windows.Forms.DockStyle.Left;
                                                                this.panelMain.Controls.Add(this.splitter2);
                                                                this.panelMain.Controls.Add(this.panelProperties);
                                                                this.panelMain.Controls.Add(this.panelBrowser);
                                                                Controls.Add(this.panelMain);
                                                }
                                }

                                /// <summary>
                                /// Creates the placeholder once, and inserts it at index 0 only
                                /// when the internal browser is enabled and the node is not already
                                /// in the tree. Repeated calls, such as from EndInit and
                                /// ResetItemBrowser, therefore never add it twice.
                                /// </summary>
                                private void CreateServerBrowserNode()
                                {
                                                if(m_ServerBrowserNode == null)
                                                {
                                                                // m_ServerBrowserNode will be initialized here
                                                                m_ServerBrowserNode = new System.Windows.Forms.TreeNode(m_InternalServerBrowserTextAdd, Resources.ICON_NEW_SERVER, Resources.ICON_NEW_SERVER);
                                                                m_ServerBrowserNode.ForeColor = System.Drawing.Color.Blue;
                                                                // The Tag holds the dialog itself. Every handler
                                                                // tells the placeholder apart from server nodes by
                                                                // checking for a ServerBrowserDlg Tag.
                                                                m_ServerBrowserNode.Tag = InternalServerBrowser;
                                                }
                                                if(m_ShowInternalServerBrowser && !this.treeView.Nodes.Contains(m_ServerBrowserNode))
                                                {
                                                                this.treeView.Nodes.Insert(0, m_ServerBrowserNode);
                                                }
                                }

                                /// <summary>
                                /// Detaches the placeholder from the tree if present. The node
                                /// object stays in m_ServerBrowserNode so it can be reinserted
                                /// later.
                                /// </summary>
                                private void RemoveServerBrowserNode()
                                {
                                                if(m_ServerBrowserNode != null && this.treeView.Nodes.Contains(m_ServerBrowserNode))
                                                {
                                                                this.treeView.Nodes.Remove(m_ServerBrowserNode);
                                                }
                                }

                                /// <summary> Creates a rootnode depending on the server string </summary>
                                private void CreateRootNode(string serverString)
                                {
                                                // server stays null until the Server object exists,
                                                // and the catch uses this to split failures. Before
                                                // that point, the m_Servers entry is removed and the
                                                // exception rethrown to the caller of AddServer.
                                                // After it, the node stays in the tree with an error
                                                // icon and the error text as its only child, and the
                                                // method returns normally.
                                                Server server = null;
                                                try
                                                {
                                                                // The manager is registered with its state handler
                                                                // and stored under the URL before anything that can
                                                                // fail. That is why the early failure path must
                                                                // remove the entry again.
                                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt = new Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt();
                                                                serverMgt.ServerStateChanged += new Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt.ServerStateChangedEventHandler(this.server_ServerStateChanged);
                                                                m_Servers.Add(serverString, serverMgt);


                                                                // Splits the property list evenly between its two
                                                                // columns. With a list 444 pixels wide, each column
                                                                // becomes 444 / 2 - 2 = 220.
                                                                if(m_Servers.Count > 0)
                                                                {
                                                                                this.colProperty.Width = this.colValue.Width = this.propertyList.Width / 2 - 2;
                                                                }

                                                                DAServerAPI api = new DAServerAPI(serverMgt, serverString);
                                                                // The API receives the current handle before the
                                                                // counter is incremented below. The same number
                                                                // becomes the key in m_ServerNodes and the value in
                                                                // m_ClientHandles, which is how ShowServerState finds
                                                                // the node for a state callback.
                                                                api.ClientHandle = m_ClientHandle;

                                                                OpcUrl url = new  OpcUrl(serverString);
                                                                // Display name used for COM server nodes. XML-DA and
                                                                // UA nodes receive the full URL string instead.
                                                                string serverName = GetName(url);

                                                                // XML-DA and UA servers show the ItemPath column,
                                                                // and each column width is a fraction of the current
                                                                // list width. At a width of 444, the first four
                                                                // columns get (int)(444 * 0.2) = 88 each and
                                                                // ItemPath gets 88 - 2 = 86.
                                                                if(url.Type == OpcType.XMLDA || url.Type == OpcType.UA)
                                                                {
                                                                                server = new XMLDAServer(null, serverString, GetIconIndex(url.Type, ServerIcon.DISCONNECTED), 
                                                                                                true, m_ShowServerStatus, m_ShowServerCapabilities, true, false, api);
                                                                                if(m_Servers.Count > 0)
                                                                                {
                                                                                                if(!this.itemList.Columns.Contains(this.colItemPath))
                                                                                                {
                                                                                                                this.itemList.Columns.Add(this.colItemPath);
                                                                                                }
                                                                                                this.colName.Width			= (int)(this.itemList.Width * 0.2);
                                                                                                this.colAccessRights.Width	= (int)(this.itemList.Width * 0.2);
                                                                                                this.colDataType.Width		= (int)(this.itemList.Width * 0.2);										
                                                                                                this.colItemName.Width		= (int)(this.itemList.Width * 0.2);	
                                                                                                this.colItemPath.Width		= (int)(this.itemList.Width * 0.2) - 2;									
                                                                                }
                                                                                ((XMLDAServer)server).ServerRemoved +=new XMLDAServer.RemovedServer(this.OnRemoveServer);
                                                                }
                                                                else
                                                                {
                                                                                // COM servers hide the ItemPath column and give the
                                                                                // freed space to ItemName. At a width of 444, that
                                                                                // column becomes (int)(444 * 0.4) - 2 = 175, next to
                                                                                // three columns of 88.
                                                                                server = new COMServer(null, serverName, GetIconIndex(url.Type, ServerIcon.DISCONNECTED), 
                                                                                                true, m_ShowServerStatus, m_ShowServerCapabilities, true, api);
                                                                                ((COMServer)server).SetUrl(url);

                                                                                if(m_Servers.Count > 0)
                                                                                {
                                                                                                if(this.itemList.Columns.Contains(this.colItemPath))
                                                                                                {
                                                                                                                this.itemList.Columns.Remove(this.colItemPath);
                                                                                                }
                                                                                                this.colName.Width			= (int)(this.itemList.Width * 0.2);
                                                                                                this.colAccessRights.Width	= (int)(this.itemList.Width * 0.2);
                                                                                                this.colDataType.Width		= (int)(this.itemList.Width * 0.2);									
                                                                                                this.colItemName.Width		= (int)(this.itemList.Width * 0.4) - 2;									
                                                                                }
                                                                                server.MenuItems.Add(new System.Windows.Forms.MenuItem("Remove Server", new EventHandler(OnRemoveServer)));
                                                                }

                                                                // The node joins the tree before its handle is
                                                                // recorded. The current m_ClientHandle becomes the
                                                                // key in m_ServerNodes and the value in
                                                                // m_ClientHandles, and only then is the counter
                                                                // advanced for the next server.
                                                                treeView.Nodes.Add(server.TreeNode);
                                                                m_ServerNodes.Add(m_ClientHandle, server.TreeNode);
                                                                m_ClientHandles.Add(serverString, m_ClientHandle);
                                                                m_ClientHandle++;

                                                                // The new server picks up the tree display flags
                                                                // from the fields, matching what SetIDABrowsable
                                                                // already pushed to existing roots.
                                                                server.ShowItemsInTree		= m_ShowItemsInTree;
                                                                server.ShowPropertiesInTree = m_ShowPropertiesInTree;
                                                                server.ShowPropertiesInBrackets = m_ShowPropertiesInBrackets;

                                                                // ServerAdded carries the new URL and the number of
                                                                // servers now held in m_Servers.
                                                                OnServerAdded(this, new ItemBrowserEventArgs(url, this.m_Servers.Count));
                                                }
                                                catch (System.Exception ex)
                                                {
                                                                if(server == null)
                                                                {
                                                                                m_Servers.Remove(serverString);
                                                                                throw;
                                                                }
                                                                // create server status
                                                                OpcUrl url = new OpcUrl(serverString);
                                                                // The error display reuses the icon lookup with
                                                                // ServerIcon.ERROR. Carriage-return/line-feed pairs
                                                                // in the exception message become spaces so the text
                                                                // sits on one tree label.
                                                                server.ImageIndex = GetIconIndex(url.Type, ServerIcon.ERROR);
                                                                server.ClearChildren(false);
                                                                server.HasChildren = false;
                                                                server.AddChild(new GenericNode(server, ex.Message.Replace("\r\n"," "),4, false, false, null),true);
                                                                return;
                                                }
                                }

                                public void AddServer(string server)
                                {
                                                if(server.StartsWith("opcdx"))
                                                {
                                                                server = "opcda" + server.Substring(5, server.Length-5);
                                                }
                                                AddServer(new OpcUrl(server));
                                }
				
                                /// <summary> Add a server to the browser </summary>
                                public void AddServer(OpcUrl server)
                                {
                                                // Rejects an empty URL, and any type other than DA,
                                                // XML-DA, DX and UA, with ApplicationException.
                                                if(server == null || server.Url == string.Empty)
                                                {
                                                                throw new System.ApplicationException("\"" + server.Url + "\" is not a valid server URL");
                                                }

                                                if(server.Type != OpcType.DA && server.Type != OpcType.XMLDA && server.Type != OpcType.DX && server.Type != OpcType.UA)
                                                {
                                                                throw new System.ApplicationException("\"" + server.Url + "\" is not a valid server URL");
                                                }

                                                // The loopback address is spelled localhost and DX
                                                // is treated as DA. Both happen before server.Url is
                                                // read for the duplicate check and passed to
                                                // CreateRootNode.
                                                if(server.HostName == "127.0.0.1")
                                                {
                                                                server.HostNameSetter = "localhost";
                                                }
												
                                                if(server.Type == OpcType.DX)
                                                {
                                                                server.TypeSetter = OpcType.DA;
                                                }


                                                // A URL already in m_Servers is not added twice. Its
                                                // root node is selected instead, which fires the
                                                // tree's selection handlers, and the method returns
                                                // without touching the menu state.
                                                if(m_Servers.ContainsKey(server.Url))
                                                {
                                                                // the server is already in the browser -> set selected node
                                                                foreach(System.Windows.Forms.TreeNode rootNode in treeView.Nodes)
                                                                {
                                                                                TreeNodeBase serverNode = rootNode.Tag as TreeNodeBase;
                                                                                if(serverNode != null)
                                                                                {
                                                                                                string serverString = GetServer(serverNode);
                                                                                                if(serverString == server.Url)
                                                                                                {
                                                                                                                treeView.SelectedNode = rootNode;
                                                                                                                break;
                                                                                                }
                                                                                }
                                                                }
                                                                return;
                                                }

                                                // In multi-server mode, the new root is simply
                                                // appended below the existing ones.
                                                if(m_AllowMultipleServers)
                                                {
                                                                CreateRootNode(server.Url);
                                                }
                                                else
                                                {
                                                                // The loop runs over a copy of the managers because
                                                                // m_Servers.Clear inside it would otherwise change
                                                                // the collection being enumerated. Tree nodes whose
                                                                // Tag is a ServerBrowserDlg are kept, so the
                                                                // placeholder survives, and the handle maps and
                                                                // counter start over. Unlike ResetItemBrowser, this
                                                                // path raises no ServerRemoved event.
                                                                foreach(Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt in new System.Collections.ArrayList(m_Servers.Values))
                                                                {
                                                                                // disconnect servermgt if not already disconnected
                                                                                if(serverMgt.IsConnected)
                                                                                {
                                                                                                serverMgt.Disconnect();
                                                                                }
                                                                                // clear servers
                                                                                m_Servers.Clear();
                                                                                // clear tree
                                                                                foreach(System.Windows.Forms.TreeNode node in treeView.Nodes)
                                                                                {
                                                                                                if(node.Tag.GetType() != typeof(ServerBrowserDlg))
                                                                                                {
                                                                                                                treeView.Nodes.Remove(node);
                                                                                                }
                                                                                }
                                                                                m_ServerNodes.Clear();
                                                                                m_ClientHandles.Clear();
                                                                                m_ClientHandle = 0;
                                                                }
                                                                // add server
                                                                CreateRootNode(server.Url);	
                                                                // Both lists are emptied because they showed data of
                                                                // the server that was just dropped.
                                                                this.itemList.Items.Clear();
                                                                this.propertyList.Items.Clear();
                                                }
                                                // The shared menu items are set to the connected
                                                // arrangement: Connect disabled, Disconnect enabled.
                                                m_MenuItemConnect.Enabled = false;
                                                m_MenuItemDisconnect.Enabled = true;
                                }

                                /// <summary> Connect to a certain server </summary>
                                public void Connect(string server)
                                {
                                                // Validates by prefix only. Null and empty strings
                                                // are rejected first, then anything not starting
                                                // with opcda, opcdx or http; both cases throw
                                                // ApplicationException.
                                                if(server == null || server == string.Empty)
                                                {
                                                                throw new ApplicationException("\""  + server + "\"" + " is not a valid server URL");
                                                }
					
                                                if(!server.StartsWith("opcda") && !server.StartsWith("opcdx") && !server.StartsWith("http"))
                                                {
                                                                throw new System.ApplicationException("\""  + server + "\"" + " is not a valid server URL");
                                                }


                                                if(server.StartsWith("opcdx"))
                                                {
                                                                server = "opcda" + server.Substring(5, server.Length-5);
                                                }

                                                // An existing root whose URL, as derived by
                                                // GetServer, equals the string is expanded; when
                                                // that node is collapsed, this raises BeforeExpand
                                                // and so browses its children. Otherwise the URL
                                                // goes through AddServer, which adds the root
                                                // without expanding it.
                                                bool serverBrowsed = false;

                                                foreach(System.Windows.Forms.TreeNode rootNode in treeView.Nodes)
                                                {
                                                                TreeNodeBase serverNode = rootNode.Tag as TreeNodeBase;
                                                                if(serverNode != null)
                                                                {
                                                                                string serverString = GetServer(serverNode);
                                                                                if(serverString == server)
                                                                                {
                                                                                                rootNode.Expand();
                                                                                                serverBrowsed = true;
                                                                                                break;
                                                                                }
                                                                }
                                                }

                                                if(!serverBrowsed)
                                                {
                                                                AddServer(server);
                                                }
                                }

                                public void Connect(OpcUrl server)
                                {
                                                // Passes the URL string on, so the prefix checks and
                                                // the opcdx rewrite apply. server must not be null.
                                                this.Connect(server.Url);
                                }

                                /// <summary> Connect to all servers that are in the browser </summary>
                                public void ConnectAll()
                                {
                                                // Expands every root node, so each collapsed server
                                                // is browsed through treeView_BeforeExpand, then
                                                // sets the shared menu to the connected arrangement.
                                                foreach(System.Windows.Forms.TreeNode rootNode in treeView.Nodes)
                                                {
                                                                rootNode.Expand();
                                                }
                                                m_MenuItemConnect.Enabled = false;
                                                m_MenuItemDisconnect.Enabled = true;
                                }

                                /// <summary> Disconnect the used server </summary>
                                public void DisconnectSelectedServer()
                                {
                                                // Works on the server owning the selected node: the
                                                // manager comes from m_UsedServer, set in
                                                // treeView_AfterSelect, and the root from
                                                // GetServerNode. Any exception is swallowed. This
                                                // includes the NullReferenceException GetServerNode
                                                // raises when no node is selected, in which case the
                                                // call does nothing. The shared menu state is left
                                                // unchanged.
                                                try
                                                {
                                                                System.Windows.Forms.TreeNode rootNode = this.GetServerNode(this.treeView.SelectedNode);

                                                                // Disconnect the OpcServer
                                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt = m_Servers[m_UsedServer] as Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt;
                                                                // if there is an active connection then disconnect
                                                                if(serverMgt != null && serverMgt.IsConnected)
                                                                {
                                                                                serverMgt.Disconnect();
                                                                }

                                                                TreeNodeBase serverNode = rootNode.Tag as TreeNodeBase;
                                                                if(serverNode != null)
                                                                {
                                                                                // remove all children
                                                                                serverNode.ClearChildren(true);
                                                                }

                                                }
                                                catch(System.Exception)
                                                {
                                                }
                                }

                                /// <summary> Disconnect all servers that are in the browser </summary>
                                public void DisconnectAll()
                                {
                                                // Each root with a TreeNodeBase Tag is handled in
                                                // its own try block, so a failure on one server does
                                                // not stop the others being disconnected and
                                                // cleared.
                                                foreach(System.Windows.Forms.TreeNode rootNode in treeView.Nodes)
                                                {
                                                                TreeNodeBase serverNode = rootNode.Tag as TreeNodeBase;
                                                                if(serverNode != null)
                                                                {
                                                                                string serverString = GetServer(serverNode);

                                                                                try
                                                                                {
                                                                                                // Disconnect the OpcServer
                                                                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt = m_Servers[serverString] as Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt;
                                                                                                // if there is an active connection then disconnect
                                                                                                if(serverMgt != null && serverMgt.IsConnected)
                                                                                                {
                                                                                                                serverMgt.Disconnect();
                                                                                                }

                                                                                                // remove all children
                                                                                                serverNode.ClearChildren(true);
                                                                                }
                                                                                catch(System.Exception)
                                                                                {
                                                                                }
                                                                }
                                                }
                                                // The menu moves to the disconnected arrangement
                                                // even when the tree held no servers.
                                                m_MenuItemConnect.Enabled = true;
                                                m_MenuItemDisconnect.Enabled = false;
                                }

                                public void Disconnect(OpcUrl server)
                                {
                                                // Passes the URL string on. server must not be null.
                                                this.Disconnect(server.Url);
                                }

                                /// <summary> Disconnect certain server </summary>
                                public void Disconnect(string server)
                                {
                                                // Finds the first root whose URL equals the string,
                                                // disconnects its manager and clears its children; a
                                                // failure simply ends the search. The menu switches
                                                // to the disconnected arrangement whether or not a
                                                // match was found. Null or empty input throws
                                                // ApplicationException.
                                                if(server == null || server == string.Empty)
                                                {
                                                                throw new System.ApplicationException("\"" + server + "\" is not a valid server URL");
                                                }

                                                foreach(System.Windows.Forms.TreeNode rootNode in treeView.Nodes)
                                                {
                                                                TreeNodeBase serverNode = rootNode.Tag as TreeNodeBase;
                                                                if(serverNode != null)
                                                                {
                                                                                string serverString = GetServer(serverNode);
                                                                                if(serverString == server)
                                                                                {
                                                                                                try
                                                                                                {
                                                                                                                // Disconnect the OpcServer
                                                                                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt = m_Servers[server] as Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt;
                                                                                                                // if there is an active connection then disconnect
                                                                                                                if(serverMgt != null && serverMgt.IsConnected)
                                                                                                                {
                                                                                                                                serverMgt.Disconnect();
                                                                                                                }

                                                                                                                // remove all children
                                                                                                                serverNode.ClearChildren(true);
                                                                                                                break;
                                                                                                }
                                                                                                catch(System.Exception)
                                                                                                {
                                                                                                                break;
                                                                                                }
                                                                                }
                                                                }
                                                }
                                                m_MenuItemConnect.Enabled = true;
                                                m_MenuItemDisconnect.Enabled = false;
                                }

                                public void OpenInternalServerBrowser()
                                {
                                                // Shows the dialog modally. On OK, the chosen URL
                                                // goes through AddServer, so the single- or
                                                // multi-server rules apply. It is also registered
                                                // with the dialog's own server list, and the
                                                // placeholder is relabelled and turned black.
                                                // ResetItemBrowser turns it blue again.
                                                if(InternalServerBrowser.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                                                {
                                                                AddServer(InternalServerBrowser.Server.Url);
                                                                InternalServerBrowser.ServerBrowser.AddServer(InternalServerBrowser.Server.Url);
                                                                this.ServerBrowserNode.Text = m_InternalServerBrowserTextAdd;
                                                                this.ServerBrowserNode.ForeColor = System.Drawing.Color.Black;
                                                }
                                }
				
                                /// <summary> Returns the selected items in the browser as OpcDaItem[] </summary>
                                public OpcDaItem[] GetSelectedItems()
                                {
                                                // Starts with an empty array, so the method never
                                                // returns null. Rows selected in the item list take
                                                // precedence, including hint rows. Only when no row
                                                // is selected is the tree selection used, and then
                                                // only when its Tag is exactly DAChild and marked as
                                                // an item.
                                                OpcDaItem[] items = new OpcDaItem[0];

                                                // check if something is seleceted in the itemlist
                                                if(itemList.SelectedItems.Count > 0)
                                                {
                                                                // The array is sized to the selection count, and
                                                                // rows are taken in the list's selection order.
                                                                items = new OpcDaItem[itemList.SelectedItems.Count];
                                                                int index = 0;
                                                                foreach(System.Windows.Forms.ListViewItem listItem in itemList.SelectedItems)
                                                                {
                                                                                items[index++] = ((DAChild)listItem.Tag).Item;
                                                                }
                                                }
                                                else
                                                {
                                                                if(this.treeView.SelectedNode != null && this.treeView.SelectedNode.Tag != null
                                                                                && this.treeView.SelectedNode.Tag.GetType() == typeof(DAChild) 
                                                                                && ((DAChild)this.treeView.SelectedNode.Tag).IsItem)
                                                                {
                                                                                items = new OpcDaItem[1];
                                                                                items[0] = ((DAChild)this.treeView.SelectedNode.Tag).Item;
                                                                }
                                                }
                                                return items;
                                }

                                /// <summary> Returns the properties of the selected items as a Hashtable </summary> 
                                public System.Collections.Hashtable GetProperties()
                                {
                                                // Uses the same selection rule as GetSelectedItems
                                                // but, unlike it, returns null when nothing
                                                // qualifies. Otherwise each selected OpcDaItem maps
                                                // to its DAChild's Properties table. Hashtable.Add
                                                // throws ArgumentException if two entries share a
                                                // key.
                                                DAChild[] itemArray = new DAChild[0];
                                                System.Collections.Hashtable returnTable = null;
				
                                                // check if something is seleceted in the itemlist
                                                if(itemList.SelectedItems.Count > 0)
                                                {
                                                                itemArray = new DAChild[itemList.SelectedItems.Count];
                                                                int index = 0;
                                                                foreach(System.Windows.Forms.ListViewItem listItem in itemList.SelectedItems)
                                                                {
                                                                                itemArray[index++] = (DAChild)listItem.Tag;
                                                                }
                                                }
                                                else
                                                {
                                                                if(this.treeView.SelectedNode != null && this.treeView.SelectedNode.Tag != null
                                                                                && this.treeView.SelectedNode.Tag.GetType() == typeof(DAChild)
                                                                                && ((DAChild)this.treeView.SelectedNode.Tag).IsItem)
                                                                {
                                                                                itemArray = new DAChild[1];
                                                                                itemArray[0] = ((DAChild)this.treeView.SelectedNode.Tag);
                                                                }
                                                }

                                                if(itemArray.Length > 0)
                                                {
                                                                returnTable = new System.Collections.Hashtable(itemArray.Length);
                                                                foreach(DAChild item in itemArray)
                                                                {
                                                                                // Keys are the OpcDaItem objects themselves, so
                                                                                // callers must look values up with the same
                                                                                // instances GetSelectedItems returns.
                                                                                returnTable.Add(item.Item, item.Properties);
                                                                }
                                                }

                                                return returnTable;
                                }

                                /// <summary> Resets the itembrowser and shuts down all connections </summary>
                                public void ResetItemBrowser()
                                {
                                                //detach event handler to avoid reseting twice
                                                foreach(Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt in m_Servers.Values)
                                                {
                                                                // detach event handlers
                                                                serverMgt.ServerStateChanged -= new Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt.ServerStateChangedEventHandler(this.server_ServerStateChanged);
                                                }

                                                //disconnect servermgts
                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt server = null;
                                                // Sized to the current server count. With no
                                                // servers, ServerRemoved still fires, with an empty
                                                // array.
                                                OpcUrl[] urls = new OpcUrl[m_Servers.Keys.Count];
                                                int index = 0;
                                                foreach(string serverString in m_Servers.Keys)
                                                {
                                                                server = m_Servers[serverString] as Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt;
                                                                // if there is an active connection then disconnect
                                                                if(server != null && server.IsConnected)
                                                                {
                                                                                server.Disconnect();
                                                                }
                                                                urls[index++] = new OpcUrl(serverString);
                                                }
                                                //clear server and items related things
                                                propertyList.Items.Clear();
                                                itemList.Items.Clear();
                                                // clear tree
                                                treeView.Nodes.Clear();
                                                // Clearing the tree also removed the placeholder. It
                                                // is recoloured blue and, when enabled, reinserted
                                                // at the top, because the tree no longer contains
                                                // it.
                                                if(this.m_ServerBrowserNode != null)
                                                {
                                                                this.m_ServerBrowserNode.ForeColor = System.Drawing.Color.Blue;
                                                }
                                                if(m_ShowInternalServerBrowser)
                                                {
                                                                this.CreateServerBrowserNode();
                                                }
                                                m_Servers.Clear();
                                                m_ServerNodes.Clear();
                                                m_ClientHandles.Clear();
                                                m_ClientHandle = 0;
                                                this.m_UsedServer = string.Empty;
                                                this.m_CurrentUrl = null;
                                                // One ServerRemoved covers every removed URL, with a
                                                // remaining count of 0.
                                                OnServerRemoved(this, new ItemBrowserEventArgs(urls, 0));
                                }

                                /// <summary> Adds new ContextMenuItem to the specific Server </summary>
                                public void AddContextMenuItem(string menuItem, object menuItemHandle, NodeType type)
                                {
                                                // Reuses the list for the node type, or creates it
                                                // on first use.
                                                MenuItems menuItems = (MenuItems)this.m_AdditionalMenuItems[type];
                                                if(menuItems == null)
                                                {
                                                                menuItems = new MenuItems();
                                                                m_AdditionalMenuItems.Add(type, menuItems);           			
                                                }

                                                System.Windows.Forms.MenuItem menu = new System.Windows.Forms.MenuItem(menuItem, new System.EventHandler(this.OnContextMenuItemClicked));
                                                menuItems.Add(menu);
                                                // The new MenuItem is the key for the caller's
                                                // handle, and a click returns that handle through
                                                // ContextMenuItemClicked. Only the NodeType.Server
                                                // list is read when menus are built, in
                                                // treeView_BeforeSelect, so these items appear on
                                                // COM server nodes after Connect and Disconnect.
                                                m_AdditionalMenuItemsTable.Add(menu, menuItemHandle);
                                }

                                private void treeView_BeforeExpand(object sender, System.Windows.Forms.TreeViewCancelEventArgs e)
                                {
                                                // Nodes without a Tag, such as error text nodes,
                                                // expand without browsing.
                                                if(e.Node == null || e.Node.Tag == null)
                                                {
                                                                return;
                                                }

                                                // Children are browsed lazily, just before a node
                                                // expands. On failure, the node's children are
                                                // replaced by a single node carrying the exception
                                                // text with line breaks turned into spaces. The wait
                                                // cursor is restored in finally on every path.
                                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                                                try
                                                {
                                                                ((TreeNodeBase)e.Node.Tag).BrowseChildren();
                                                } 
                                                catch(System.Exception ex)
                                                {
                                                                ((TreeNodeBase)e.Node.Tag).ClearChildren(false);
                                                                ((TreeNodeBase)e.Node.Tag).TreeNode.Nodes.Add(new System.Windows.Forms.TreeNode(ex.Message.Replace("\r\n"," "),4,4));
                                                } 
                                                finally
                                                {
                                                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                                                }
                                }

                                private void treeView_BeforeSelect(object sender, System.Windows.Forms.TreeViewCancelEventArgs e)
                                {
                                                //remove all contexMenuItems
                                                contextMenu.MenuItems.Clear();
                                                // The menu is rebuilt from scratch for each
                                                // selection and label editing is switched off.
                                                // treeView_AfterSelect later appends the node's own
                                                // menu items to whatever is added here.
                                                treeView.LabelEdit = false;
                                                
                                                if(e.Node == null || e.Node.Tag == null)
                                                {
                                                                return;
                                                }

                                                //add the additional items that are specific for servers
                                                COMServer server = e.Node.Tag as COMServer;
                                                // For a COM server, the Connect and Disconnect
                                                // states follow its icon. ICON_DASERVER, which
                                                // ShowServerState sets on CONNECTED, means
                                                // connected; any other icon means disconnected.
                                                if(server != null && m_AdditionalMenuItems[NodeType.Server] != null)
                                                {
                                                                if(server.TreeNode.ImageIndex == Resources.ICON_DASERVER)
                                                                {
                                                                                m_MenuItemConnect.Enabled = false;
                                                                                m_MenuItemDisconnect.Enabled = true;
                                                                }
                                                                else
                                                                {
                                                                                m_MenuItemConnect.Enabled = true;
                                                                                m_MenuItemDisconnect.Enabled = false;
                                                                }
                                                                // The shared server list goes first in the menu, so
                                                                // Connect, Disconnect and host-added items come
                                                                // before the node's own items.
                                                                contextMenu.MenuItems.AddRange(((MenuItems) m_AdditionalMenuItems[NodeType.Server]).ToArray());
                                                }
                                                else if(e.Node.Tag is ServerBrowserDlg)
                                                {
                                                                // The placeholder gets the Add Server entry only
                                                                // when ShowAddServerMenuItem is true and the entry
                                                                // is not already in the menu.
                                                                if(m_ShowAddServerMenuItem && !this.treeView.ContextMenu.MenuItems.Contains(this.m_AddServerMenuItem))
                                                                {
                                                                                this.treeView.ContextMenu.MenuItems.Add(this.m_AddServerMenuItem);
                                                                }
                                                }
                                }

                                private void treeView_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
                                {
                                                //if user clicked right or left button -> select node clicked at
                                                if(e.Button == System.Windows.Forms.MouseButtons.Right || e.Button == System.Windows.Forms.MouseButtons.Left)
                                                {
                                                                // A left or right click selects the node under the
                                                                // pointer, so a right-click menu always belongs to
                                                                // the clicked node. Clicking the placeholder, or
                                                                // empty space while ShowAddServerMenuItem is true,
                                                                // replaces the menu with Add Server alone.
                                                                System.Windows.Forms.TreeNode node = treeView.GetNodeAt(e.X, e.Y);
                                                                bool addServerMenu = false;
                                                                if(node != null)
                                                                {
                                                                                if(node.Tag is ServerBrowserDlg)
                                                                                {
                                                                                                addServerMenu = true;
                                                                                }
                                                                }							
                                                                else
                                                                {
                                                                                if(m_ShowAddServerMenuItem)
                                                                                {
                                                                                                addServerMenu = true;
                                                                                }														
                                                                }

                                                                if(addServerMenu && !this.treeView.ContextMenu.MenuItems.Contains(this.m_AddServerMenuItem))
                                                                {
                                                                                contextMenu.MenuItems.Clear();
                                                                                this.treeView.ContextMenu.MenuItems.Add(this.m_AddServerMenuItem);
                                                                }

                                                                // On empty space node is null, so the selection is
                                                                // cleared.
                                                                treeView.SelectedNode = node;
                                                }
                                }

                                private void treeView_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
                                {
                                                //clear itemlist and propertylist
                                                itemList.Items.Clear();
                                                propertyList.Items.Clear();

                                                // Selecting nothing or the placeholder also forgets
                                                // the used server, so later item stamping and
                                                // DisconnectSelectedServer see an empty URL.
                                                if(e.Node == null || e.Node.Tag == null || e.Node.Tag.GetType() == typeof(ServerBrowserDlg))
                                                {
                                                                this.m_UsedServer = string.Empty;
                                                                this.m_CurrentUrl = null;
                                                                return;
                                                }

                                                // GetServer walks up to the root Server node. The
                                                // parsed URL is cached and rebuilt only when the
                                                // selection moves to another server.
                                                this.m_UsedServer = GetServer((TreeNodeBase)e.Node.Tag);
                                                if(this.m_CurrentUrl == null || this.m_CurrentUrl.Url != this.m_UsedServer)
                                                {
                                                                this.m_CurrentUrl = new OpcUrl(m_UsedServer);
                                                }
                                                //set itempath columnheader depending on servertype
                                                if(this.m_CurrentUrl.Type == OpcType.DA || this.m_CurrentUrl.Type == OpcType.DX)
                                                {
                                                                // DA and DX URLs hide the ItemPath column and every
                                                                // other type shows it, matching the choice
                                                                // CreateRootNode makes when a server is added.
                                                                if(this.itemList.Columns.Contains(this.colItemPath))
                                                                {
                                                                                this.itemList.Columns.Remove(this.colItemPath);
                                                                }
                                                }
                                                else
                                                {
                                                                if(!this.itemList.Columns.Contains(this.colItemPath))
                                                                {
                                                                                this.itemList.Columns.Add(this.colItemPath);
                                                                }
                                                }

                                                // fill contexMenu with items from the node
                                                if(((TreeNodeBase)e.Node.Tag).MenuItems != null)
                                                {
                                                                // The node's own menu items are appended after any
                                                                // that treeView_BeforeSelect added.
                                                                contextMenu.MenuItems.AddRange(((TreeNodeBase)e.Node.Tag).MenuItems.ToArray());
                                                }

                                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                                                try
                                                {
                                                                if(e.Node.Tag.GetType() == typeof(DAChild))
                                                                {
                                                                                // fill propertylist with properties from selected node
                                                                                DAChild child = (DAChild)e.Node.Tag;

                                                                                // Notify changes in selected items
                                                                                if(child.IsItem)
                                                                                {
                                                                                                // For a DAChild, the host learns through
                                                                                                // ItemsSelected whether the selection is an item (1)
                                                                                                // or not (0). BrowseChildren then runs before
                                                                                                // Children and Properties are read below.
                                                                                                OnItemsSelected(this, 1);
                                                                                }
                                                                                else
                                                                                {
                                                                                                OnItemsSelected(this, 0);
                                                                                }

                                                                                child.BrowseChildren();

                                                                                if(this.ShowPropertyList)
                                                                                {
                                                                                                CreatePropertyList(child.Properties);
                                                                                }

                                                                                // change Tab
                                                                                if(this.ShowItemList && this.ShowPropertyList && this.SwitchTabpages)
                                                                                {
                                                                                                // A leaf item switches to the Properties tab; a
                                                                                                // branch or non-item switches to the item list.
                                                                                                if(child.IsItem && !child.IsBranch)
                                                                                                {
                                                                                                                this.tabControl.SelectedTab = this.tabPageProperties;
                                                                                                }
                                                                                                else
                                                                                                {
                                                                                                                this.tabControl.SelectedTab = this.tabPageItemList;
                                                                                                }
                                                                                }
                                                                }
                                                                if(this.ShowItemList)
                                                                {
                                                                                // fill itemlist
                                                                                if(((TreeNodeBase)e.Node.Tag).Children.Count > 0)
                                                                                {
                                                                                                // Each item child becomes a row with the used server
                                                                                                // stamped into its ServerUrl. A child that is
                                                                                                // neither an item nor named, with empty ItemName and
                                                                                                // ItemPath, is shown as a hint row. Other non-item
                                                                                                // children, such as named branches, are left out of
                                                                                                // the list.
                                                                                                for(int index = 0; index < (((TreeNodeBase)e.Node.Tag).Children.Count); index++)
                                                                                                {
                                                                                                                DAChild child = ((TreeNodeBase)e.Node.Tag).Children[index] as DAChild;
                                                                                                                if(child != null)
                                                                                                                {
                                                                                                                                if(child.IsItem)
                                                                                                                                {
                                                                                                                                                child.Item.ServerUrl = this.UsedServer;
                                                                                                                                                CreateItemList(child, false);
                                                                                                                                }
                                                                                                                                else if(child.Item.ItemPath.Length == 0 && child.Item.ItemName.Length == 0)
                                                                                                                                {
                                                                                                                                                // no valid item -> means we have a hint
                                                                                                                                                child.Item.ServerUrl = this.UsedServer;
                                                                                                                                                CreateItemList(child, true);
                                                                                                                                }
                                                                                                                }
                                                                                                }
                                                                                }
                                                                                else
                                                                                {
                                                                                                // A node without children that is itself an item is
                                                                                                // shown as a single row, so a selected leaf still
                                                                                                // appears in the list.
                                                                                                if(e.Node.Tag.GetType() == typeof(DAChild))
                                                                                                {
                                                                                                                if(((DAChild)e.Node.Tag).IsItem)
                                                                                                                {
                                                                                                                                CreateItemList((DAChild)e.Node.Tag, false);
                                                                                                                }
                                                                                                }
                                                                                }

                                                                                if(this.ShowPropertyList && this.SwitchTabpages)
                                                                                {
                                                                                                // Selecting a server root turns to the item list.
                                                                                                // The check compares the direct base type, so only
                                                                                                // classes derived straight from Server match.
                                                                                                if(e.Node.Tag.GetType().BaseType == typeof(Server))
                                                                                                {
                                                                                                                this.tabControl.SelectedTab = this.tabPageItemList;
                                                                                                }
                                                                                }
                                                                }
                                                }
                                                catch(System.Exception)
                                                {										
                                                }
                                                finally
                                                {
                                                                // Errors while browsing or filling are swallowed,
                                                                // leaving whatever rows were already added, and the
                                                                // cursor is restored either way.
                                                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                                                }
                                }

                                private void treeView_DoubleClick(object sender, System.EventArgs e)
                                {
                                                if(treeView.SelectedNode == null || treeView.SelectedNode.Tag == null)
                                                {
                                                                return;
                                                }

                                                // The placeholder opens the server dialog. For a
                                                // DAChild, the used server is stamped into its item,
                                                // and only item nodes raise ItemDoubleClicked.
                                                if(treeView.SelectedNode.Tag.GetType() == typeof(ServerBrowserDlg))
                                                {
                                                                this.OpenInternalServerBrowser();
                                                }
                                                else if(treeView.SelectedNode.Tag.GetType() == typeof(DAChild))
                                                {
                                                                DAChild child = (DAChild)treeView.SelectedNode.Tag;
                                                                child.Item.ServerUrl = this.UsedServer;
                                                                if(child.IsItem)
                                                                {
                                                                                OnItemDoubleClicked(this, child.Item);
                                                                }
                                                }
                                }

                                private void treeView_AfterLabelEdit(object sender, System.Windows.Forms.NodeLabelEditEventArgs e)
                                {
                                                // A cancelled edit (null label), an unchanged label
                                                // or an empty one is rejected. Otherwise the Tag
                                                // must be an XMLDAServer, or the cast throws. The
                                                // label becomes the node text and the URL of a fresh
                                                // DAServerAPI; the old children are cleared and the
                                                // node collapsed, so the next expansion browses
                                                // through the new API.
                                                if(e.Label == null || e.Label == e.Node.Text || e.Label == string.Empty)
                                                {
                                                                e.CancelEdit = true;
                                                                return;
                                                }
                                                ((XMLDAServer)e.Node.Tag).TreeNode.Text = e.Label;
                                                ((XMLDAServer)e.Node.Tag).API = new DAServerAPI(e.Label);
                                                ((XMLDAServer)e.Node.Tag).ClearChildren(true);
                                                ((XMLDAServer)e.Node.Tag).TreeNode.Collapse();
                                }

                                private void CreateItemList(DAChild child, bool isHint)
                                {
                                                // Adds one row labelled with the item's Name and
                                                // keeps the DAChild in Tag, where GetSelectedItems,
                                                // GetProperties, double-click and drag read it back.
                                                System.Windows.Forms.ListViewItem listItem = itemList.Items.Add(child.Item.Name);
                                                listItem.Tag = child;

                                                if(isHint)
                                                {
                                                                // Hint rows get only the hint icon and no further
                                                                // cells.
                                                                listItem.ImageIndex = Resources.ICON_HINT;
                                                }
                                                else
                                                {
                                                                listItem.ImageIndex = Resources.ICON_ITEM;
                                                                // Non-hint rows add cells in column order
                                                                // AccessRights, DataType, ItemName, ItemPath. An
                                                                // AccessRights value other than the four listed adds
                                                                // no cell.
                                                                if(child.Item.AccessRights == AccessRights.READWRITE)
                                                                {
                                                                                listItem.SubItems.Add(m_ReadWrite);
                                                                }
                                                                else if(child.Item.AccessRights == AccessRights.READONLY)
                                                                {
                                                                                listItem.SubItems.Add(m_ReadOnly);
                                                                }
                                                                else if(child.Item.AccessRights == AccessRights.WRITEONLY)
                                                                {
                                                                                listItem.SubItems.Add(m_WriteOnly);
                                                                }
                                                                else if(child.Item.AccessRights == AccessRights.NOTDEFINED)
                                                                {
                                                                                listItem.SubItems.Add(m_NotDefined);
                                                                }

                                                                if(child.Item.DataType != null)
                                                                {
                                                                                // The type's name loses its System. prefix, so
                                                                                // System.Int32 is shown as Int32.
                                                                                listItem.SubItems.Add(child.Item.DataType.ToString().Replace("System.", ""));
                                                                }
                                                                else
                                                                {
                                                                                listItem.SubItems.Add(m_NotDefined);
                                                                }

                                                                // A null or empty ItemName, or ItemPath, is shown as
                                                                // not defined.
                                                                if(child.Item.ItemName != null && child.Item.ItemName.Length != 0)
                                                                {
                                                                                listItem.SubItems.Add(child.Item.ItemName);
                                                                }
                                                                else
                                                                {
                                                                                listItem.SubItems.Add(m_NotDefined);
                                                                }

                                                                if(child.Item.ItemPath != null && child.Item.ItemPath.Length != 0)
                                                                {
                                                                                listItem.SubItems.Add(child.Item.ItemPath);
                                                                }
                                                                else
                                                                {
                                                                                listItem.SubItems.Add(m_NotDefined);
                                                                }
                                                }
                                }

                                private void itemList_SelectedIndexChanged(object sender, System.EventArgs e)
                                {
                                                // Reports the number of selected rows on every
                                                // selection change, including 0 when the selection
                                                // is cleared.
                                                this.OnItemsSelected(this, itemList.SelectedItems.Count);
                                }

                                private void itemList_DoubleClick(object sender, System.EventArgs e)
                                {
                                                // Double-clicks with zero or several rows selected
                                                // do nothing.
                                                if(itemList.SelectedItems.Count == 1)
                                                {
                                                                this.OnItemDoubleClicked(this, ((DAChild)itemList.SelectedItems[0].Tag).Item);
                                                }
                                }

                                private void CreatePropertyList(System.Collections.Hashtable properties)
                                {
                                                // Adds one row per property key, with the value in
                                                // the second column. The foreach casts every key to
                                                // string, so the table's keys must be strings. A
                                                // null value leaves the row with its name only.
                                                System.Collections.ICollection keys = properties.Keys;
                                                foreach(string key in keys)
                                                {
                                                                System.Windows.Forms.ListViewItem listItem = propertyList.Items.Add(key);
                                                                listItem.ImageIndex = Resources.ICON_PROPERTY;
                                                                if(properties[key] != null)
                                                                {
                                                                                object value = properties[key];

                                                                                // lists will be displayed in the following form: { elem1 | .. | elemN }
                                                                                if(value.GetType().BaseType == typeof(System.Array))
                                                                                {
                                                                                                System.Text.StringBuilder listStr = new System.Text.StringBuilder();
                                                                                                listStr.Append("{ ");
                                                                                                for(int index = 0; index < ((System.Array)value).Length; index++)
                                                                                                {
                                                                                                                listStr.Append(((System.Array)value).GetValue(index).ToString());
                                                                                                                // The separator is added after every element except
                                                                                                                // the last, so there is no trailing bar.
                                                                                                                if(index < ((System.Array)value).Length - 1)
                                                                                                                {
                                                                                                                                listStr.Append(" | ");
                                                                                                                }
                                                                                                }
                                                                                                listStr.Append(" }");
                                                                                                value = listStr.ToString();
                                                                                }

                                                                                listItem.SubItems.Add(value.ToString());
                                                                }
                                                }
                                }

                                #region events
                                /// <summary> Eventhandler for doubleclick on item </summary>
                                public event ItemDoubleClickedEventHandler ItemDoubleClicked;
                                /// <summary>
                                /// Signature of ItemDoubleClicked, carrying the double-clicked
                                /// OpcDaItem.
                                /// </summary>
                                public delegate void ItemDoubleClickedEventHandler(object sender, OpcDaItem item);
                                /// <summary>
                                /// Public raiser, so host code can raise the event itself; it does
                                /// nothing when no handler is attached.
                                /// </summary>
                                public void OnItemDoubleClicked(object sender, OpcDaItem item)
                                {
                                                if(this.ItemDoubleClicked != null)
                                                                this.ItemDoubleClicked(sender, item);
                                }

                                /// <summary> Eventhandler is invoked if the selection of items in the ItemList changes </summary>
                                public event ItemsSelectedEventHandler ItemsSelected;
                                /// <summary>
                                /// Signature of ItemsSelected. itemCount is the number of selected
                                /// list rows, or 1 or 0 when a tree node is selected.
                                /// </summary>
                                public delegate void ItemsSelectedEventHandler(object sender, int itemCount);
                                public void OnItemsSelected(object sender, int itemCount)
                                {
                                                if(this.ItemsSelected != null)
                                                                this.ItemsSelected(sender, itemCount);
                                }

                                private void OnRemoveServer(object sender, System.EventArgs e)
                                {
                                                // Acts on the selected tree node, not on sender, so
                                                // it must run while a server root is selected, as it
                                                // does from the Remove Server menu item. It clears
                                                // the lists, disconnects and forgets the manager,
                                                // and drops both handle entries so later callbacks
                                                // for this handle are ignored. It then removes the
                                                // node and raises ServerRemoved.
                                                this.itemList.Items.Clear();
                                                this.propertyList.Items.Clear();

                                                string serverString			= ((Server)this.treeView.SelectedNode.Tag).GetUrl().Url;
                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt = (Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt)this.m_Servers[serverString];
                                                if(serverMgt.IsConnected)
                                                {
                                                                serverMgt.Disconnect();
                                                }
                                                m_Servers.Remove(serverString);

                                                // The handle is read before its entry is removed
                                                // because it is the key of the m_ServerNodes entry
                                                // dropped next.
                                                int clientHandle = (int)this.m_ClientHandles[serverString];
                                                this.m_ClientHandles.Remove(serverString);
                                                this.m_ServerNodes.Remove(clientHandle);

                                                this.m_UsedServer = string.Empty;
                                                this.treeView.Nodes.Remove(this.treeView.SelectedNode);
                                                // The count passed is the number of servers still in
                                                // the browser after this removal.
                                                OnServerRemoved(this, new ItemBrowserEventArgs(new OpcUrl(serverString), m_Servers.Count));
                                }

                                /// <summary>
                                /// Raised for host-added menu items. The first argument is the
                                /// handle given to AddContextMenuItem, not the MenuItem itself.
                                /// </summary>
                                public event ContextMenuItemClickedEventHandler ContextMenuItemClicked;
                                public delegate void ContextMenuItemClickedEventHandler(object menuItemHandle, System.EventArgs args);
                                private void OnContextMenuItemClicked(object sender, System.EventArgs args)
                                {
                                                // sender is the clicked MenuItem, the key under
                                                // which the caller's handle was stored.
                                                if(this.ContextMenuItemClicked != null)
                                                                this.ContextMenuItemClicked(m_AdditionalMenuItemsTable[sender], args);
                                }

                                private void OnMenuItemConnectClicked(object sender, System.EventArgs args)
                                {
                                                // Connect finds the already-listed server and
                                                // expands it. Collapsing and expanding again forces
                                                // BeforeExpand even if the node was open, so
                                                // children are browsed afresh. A server node must be
                                                // selected, since an empty UsedServer makes Connect
                                                // throw.
                                                this.Connect(this.UsedServer);
                                                this.treeView.SelectedNode.Collapse();
                                                this.treeView.SelectedNode.Expand();
                                }

                                private void OnMenuItemDisconnectClicked(object sender, System.EventArgs args)
                                {
                                                // Disconnects whichever server owns the current
                                                // selection.
                                                this.DisconnectSelectedServer();
                                }

                                private void OnMenuItemAddServerClicked(object sender, System.EventArgs args)
                                {
                                                // Same action as double-clicking the placeholder
                                                // node.
                                                this.OpenInternalServerBrowser();
                                }

                                /// <summary>
                                /// Raised from CreateRootNode once a server's node is in place,
                                /// carrying its URL and the new server count.
                                /// </summary>
                                public event ServerAddedEventHandler ServerAdded;
                                public delegate void ServerAddedEventHandler(object sender, ItemBrowserEventArgs args);
                                public void OnServerAdded(object sender, ItemBrowserEventArgs args)
                                {
                                                if(this.ServerAdded != null)
                                                {
                                                                this.ServerAdded(sender, args);
                                                }
                                }

                                /// <summary>
                                /// Raised by OnRemoveServer for a single server and by
                                /// ResetItemBrowser for all servers at once.
                                /// </summary>
                                public event ServerRemovedEventHandler ServerRemoved;
                                public delegate void ServerRemovedEventHandler(object sender, ItemBrowserEventArgs args);
                                public void OnServerRemoved(object sender, ItemBrowserEventArgs args)
                                {
                                                if(this.ServerRemoved != null)
                                                {
                                                                this.ServerRemoved(sender, args);
                                                }
                                }
                                #endregion

                                public void BeginInit()
                                {
                                }

                                /// <summary>
                                /// Builds the layout from the flags the designer has set, and
                                /// inserts the placeholder when enabled. CreateServerBrowserNode
                                /// checks the tree first, so running it after the
                                /// ShowInternalServerBrowser setter already did adds no second
                                /// node.
                                /// </summary>
                                public void EndInit()
                                {
                                                CreateItemBrowser();
                                                if(this.m_ShowInternalServerBrowser)
                                                {
                                                                this.CreateServerBrowserNode();
                                                }
                                }

                                /// <summary>
                                /// Connection state that GetIconIndex turns into an icon index for
                                /// a server type.
                                /// </summary>
                                private enum ServerIcon
                                {
                                                CONNECTED,
                                                DISCONNECTED,
                                                ERROR
                                }

                                private void SetIDABrowsable()
                                {
                                                // Pushes the current field values, not the property
                                                // getters, to each root node whose Tag implements
                                                // IDABrowsable; nodes with another Tag are skipped.
                                                foreach(System.Windows.Forms.TreeNode rootNodes in this.treeView.Nodes)
                                                {
                                                                IDABrowsable browsable = rootNodes.Tag as IDABrowsable;
                                                                if(browsable != null)
                                                                {
                                                                                browsable.ShowItemsInTree = m_ShowItemsInTree;
                                                                                browsable.ShowPropertiesInTree = m_ShowPropertiesInTree;
                                                                                browsable.ShowPropertiesInBrackets = m_ShowPropertiesInBrackets;
                                                                }
                                                }
                                }

                                private string GetName(OpcUrl opcUrl)
                                {
                                                // Local servers show the ProgID alone; others get
                                                // the host in front, so HostName host1 with ProgID
                                                // Srv.1 gives host1/Srv.1.
                                                string name = opcUrl.ProgID;
                                                if(opcUrl.HostName != "127.0.0.1" && opcUrl.HostName != "localhost")
                                                {
                                                                name = opcUrl.HostName + "/" + opcUrl.ProgID;
                                                }
                                                return name;
                                }

                                private int GetIconIndex(OpcType type, ServerIcon serverIcon)
                                {
                                                // XML-DA and UA servers use one icon for both
                                                // connected and disconnected, plus a separate error
                                                // icon. Other types have distinct connected,
                                                // disconnected and error icons. The initial value is
                                                // what an unlisted ServerIcon value returns.
                                                int iconIndex = Resources.ICON_DASERVER;

                                                switch(serverIcon)
                                                {
                                                                case ServerIcon.CONNECTED:
                                                                                if(type == OpcType.XMLDA || type == OpcType.UA)
                                                                                {
                                                                                                iconIndex = Resources.ICON_XMLSERVER;
                                                                                }
                                                                                else
                                                                                {
                                                                                                iconIndex = Resources.ICON_DASERVER;
                                                                                }
                                                                                break;
                                                                case ServerIcon.DISCONNECTED:
                                                                                if(type == OpcType.XMLDA || type == OpcType.UA)
                                                                                {
                                                                                                iconIndex = Resources.ICON_XMLSERVER;
                                                                                }
                                                                                else
                                                                                {
                                                                                                iconIndex = Resources.ICON_DASERVERDISCONNECTED;
                                                                                }
                                                                                break;
                                                                case ServerIcon.ERROR:
                                                                                if(type == OpcType.XMLDA || type == OpcType.UA)
                                                                                {
                                                                                                iconIndex = Resources.ICON_XMLSERVERERROR;
                                                                                }
                                                                                else
                                                                                {
                                                                                                iconIndex = Resources.ICON_DASERVERERROR;
                                                                                }
                                                                                break;
                                                }

                                                return iconIndex;
                                }

                                private bool IsUrlValid(OpcUrl url)
                                {
                                                // Used by treeView_DragEnter to decide whether a
                                                // dragged OpcUrl is accepted. It requires IsValid
                                                // and the same four types AddServer allows.
                                                if(url == null || !url.IsValid)
                                                {
                                                                return false;
                                                }
                                                if(url.Type != OpcType.DA && url.Type != OpcType.DX && url.Type != OpcType.XMLDA && url.Type != OpcType.UA)
                                                {
                                                                return false;
                                                }
				
                                                return true;
                                }

                                private void treeView_ItemDrag(object sender, System.Windows.Forms.ItemDragEventArgs e)
                                {
                                                System.Windows.Forms.TreeNode node = (System.Windows.Forms.TreeNode) e.Item;

                                                // Only item nodes can be dragged. The data is a
                                                // one-element OpcDaItem array stamped with the used
                                                // server, allowing move, copy or scroll.
                                                if(node.Tag.GetType() == typeof(DAChild) && ((DAChild)node.Tag).IsItem)
                                                {
                                                                DAChild child = (DAChild)node.Tag;
                                                                child.Item.ServerUrl = this.UsedServer;
                                                                this.treeView.DoDragDrop(new OpcDaItem[]{child.Item}, System.Windows.Forms.DragDropEffects.Move | System.Windows.Forms.DragDropEffects.Copy | System.Windows.Forms.DragDropEffects.Scroll);
                                                }
                                }

                                private void itemList_ItemDrag(object sender, System.Windows.Forms.ItemDragEventArgs e)
                                {
                                                // Collects every selected row's item with the used
                                                // server stamped, skipping items with neither name
                                                // nor path, such as hint rows; if nothing remains,
                                                // no drag starts. The drag starts on the tree
                                                // control with the same data shape as a tree drag.
                                                System.Collections.ArrayList Items = new System.Collections.ArrayList();
                                                foreach(System.Windows.Forms.ListViewItem listItem in itemList.SelectedItems)
                                                {
                                                                OpcDaItem item = ((DAChild)listItem.Tag).Item;
                                                                item.ServerUrl = this.UsedServer;
                                                                if(item.ItemName.Length != 0 || item.ItemPath.Length != 0)
                                                                {
                                                                                Items.Add(item);  
                                                                }
                                                }
                                                if(Items.Count > 0)
                                                {
                                                                this.treeView.DoDragDrop(Items.ToArray(typeof(OpcDaItem)), System.Windows.Forms.DragDropEffects.Move | System.Windows.Forms.DragDropEffects.Copy | System.Windows.Forms.DragDropEffects.Scroll);
                                                }
                                }

                                private string GetServer(TreeNodeBase node)
                                {
                                                // Climbs through TreeNode.Parent until it meets a
                                                // Tag whose direct base type is Server, then returns
                                                // that server's URL. Every ancestor on the way must
                                                // carry a TreeNodeBase Tag. For example, an item two
                                                // levels under a server takes two recursive steps.
                                                if (node.GetType().BaseType == typeof (Server))
                                                {
                                                                return ((Server)node).GetUrl().Url;
                                                }
                                                else
                                                {
                                                                return GetServer((TreeNodeBase)node.TreeNode.Parent.Tag);
                                                }
                                }

                                private System.Windows.Forms.TreeNode GetServerNode(System.Windows.Forms.TreeNode node)
                                {
                                                // Same climb over TreeNodes, returning the root node
                                                // itself. Nodes without a Tag are passed through,
                                                // and a null start node throws
                                                // NullReferenceException.
                                                if(node.Tag != null && node.Tag.GetType().BaseType == typeof(Server))
                                                {
                                                                return node;
                                                }
                                                else
                                                {
                                                                return GetServerNode(node.Parent);
                                                }
                                }

                                private void treeView_DragEnter(object sender, System.Windows.Forms.DragEventArgs e)
                                {
                                                // Accepts the drag only when the data holds a valid
                                                // OpcUrl of a supported type, offering Copy; other
                                                // data keeps the default effect.
                                                OpcUrl url = (OpcUrl)e.Data.GetData(typeof(OpcUrl));
                                                if(IsUrlValid(url))
                                                {
                                                                e.Effect = System.Windows.Forms.DragDropEffects.Copy;
                                                }
                                }

                                private void treeView_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
                                {
                                                // A dropped URL goes through Connect, so an already
                                                // listed server is expanded and a new one is added.
                                                OpcUrl url = (OpcUrl)e.Data.GetData(typeof(OpcUrl));
                                                e.Effect = System.Windows.Forms.DragDropEffects.None;
                                                this.Connect(url.Url);
                                }

                                /// <summary>
                                /// Same signature as ShowServerState, so BeginInvoke can call it
                                /// with the handle and state packed into an object array.
                                /// </summary>
                                private delegate void CallbackDelegate(int clientHandle, Fenvovo.ClientAce.OpcDaClientInternal.ServerState state);
                                /// <summary>
                                /// This handler only queues ShowServerState on the tree's thread
                                /// with BeginInvoke and returns without waiting. All tree and menu
                                /// changes for a state change therefore run on the thread that owns
                                /// the controls. The handle and state are passed through unchanged.
                                /// </summary>
                                private void server_ServerStateChanged(int clientHandle, Fenvovo.ClientAce.OpcDaClientInternal.ServerState state)
                                {
                                                CallbackDelegate callback = new CallbackDelegate(this.ShowServerState);
                                                this.treeView.BeginInvoke(callback, new object[]{clientHandle, state});
                                }

                                private void ShowServerState(int clientHandle, Fenvovo.ClientAce.OpcDaClientInternal.ServerState state)
                                {
                                                // Handles whose node is gone, after a removal or
                                                // reset, find nothing and are ignored. CONNECTED
                                                // shows the connected DA icon. Any other state shows
                                                // the disconnected DA icon, disconnects the manager
                                                // if it still reports a connection, and clears the
                                                // node's children. The DA icons are used whatever
                                                // the server's type, and the shared menu items
                                                // follow the last state received.
                                                System.Windows.Forms.TreeNode node = this.m_ServerNodes[clientHandle] as System.Windows.Forms.TreeNode;
                                                if(node != null)
                                                {
                                                                if(state == Fenvovo.ClientAce.OpcDaClientInternal.ServerState.CONNECTED)
                                                                {
                                                                                node.ImageIndex = Resources.ICON_DASERVER;
                                                                                node.SelectedImageIndex = Resources.ICON_DASERVER;

                                                                                m_MenuItemConnect.Enabled = false;
                                                                                m_MenuItemDisconnect.Enabled = true;
                                                                }
                                                                else
                                                                {
                                                                                node.ImageIndex = Resources.ICON_DASERVERDISCONNECTED;
                                                                                node.SelectedImageIndex = Resources.ICON_DASERVERDISCONNECTED;

                                                                                m_MenuItemConnect.Enabled = true;
                                                                                m_MenuItemDisconnect.Enabled = false;

                                                                                TreeNodeBase tmpNode = node.Tag as TreeNodeBase;
                                                                                // node is a root, so GetServer returns that server's
                                                                                // own URL without climbing.
                                                                                string serverString = GetServer(tmpNode);

                                                                                Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt serverMgt = this.m_Servers[serverString] as Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt;

                                                                                // if there is an active connection then disconnect
                                                                                if(serverMgt != null && serverMgt.IsConnected)
                                                                                {
                                                                                                serverMgt.Disconnect();
                                                                                }

                                                                                // remove all children
                                                                                tmpNode.ClearChildren(true);
                                                                }
                                                }
                                }
                }
}
