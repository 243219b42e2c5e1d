/*
 * Edits, in a modal form, the list of connections that tie server items to properties of controls
 * on the connector component's parent. An item browser and a control/property tree sit above a
 * grid bound to m_Connections, whose last entry is kept as a blank placeholder row. Double-clicks
 * and drags from either browser insert rows above that placeholder. The grid's cell-change handler
 * completes rows with default properties and appends a new placeholder once the old one is edited.
 * The constructor must deserialize the connector's configuration and load the layout file before
 * CreateDataGrid runs. OK and Apply serialize the list into Configuration, Apply also writes it
 * back to the connector, and closing saves window and column layout to an XML file and asks about
 * unsaved edits while m_IsDirty is set.
 */
using System;
using System.Collections;
using System.Reflection;
using System.ComponentModel;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcDaClient;
using Fenvovo.ClientAce.BrowseControls;
using System.Xml;
using System.IO;
using Microsoft.Win32;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Summary description for Configuration.
	/// </summary>
	internal partial class ConfigurationForm : Form
	{
		#region Private Consts

		/// <summary>
		/// Bare file name; LoadPersistentFile joins it to the startup, application data or temp
		/// folder, whichever first works.
		/// </summary>
		private const string m_PersistentFileName = "ClientAceDA_Junction.config.xml";
		private const string m_CancelHeadline = "ClientAceDA Junction";
		/// <summary>
		/// Name of the root element CreateNewPersistentFile writes; Closing appends the Size and
		/// ControlTree children under whatever root the loaded document has.
		/// </summary>
		private const string m_XmlNodeConnector = "ClientAceDA_Junction";
		private const string m_CancelMessage = "Do you want to save your changes?";
		/// <summary>
		/// The Size element carries window bounds, the maximized flag, splitter positions and all
		/// seven grid column widths; Closing rebuilds it on every save.
		/// </summary>
		private const string m_XmlNodeSize = "Size";
		private const string m_XmlAttrMaximized = "Maximized";
		private const string m_XmlAttrHeight = "Height";
		private const string m_XmlAttrWidth = "Width";
		private const string m_XmlAttrLocationX = "LocationX";
		private const string m_XmlAttrLocationY = "LocationY";
		private const string m_XmlAttrLeftBrowserWidth = "LeftBrowserWidth";
		private const string m_XmlAttrBrowserHeight = "BrowserHeight";
		/// <summary>
		/// The ControlTree element carries the tree view's combo entry, iteration depth, read-only
		/// flag and one Filter child per type; it is only rewritten when the form closes with OK.
		/// </summary>
		private const string m_XmlNodeControlTree = "ControlTree";
		private const string m_XmlAttrControlsCurrentEntry = "CurrentEntry";
		private const string m_XmlNodeFilter = "Filter";
		private const string m_XmlAttrFilter = "Type";
		private const string m_XmlAttrIterationDepth = "IterationDepth";
		private const string m_XmlAttrReadOnlyProperties = "ReadOnlyProperties";
		private const string m_XmlIsActiveColumnWith = "IsActiveColumnWith";
		private const string m_XmlServerColumnWith = "ServerColumnWith";
		private const string m_XmlItemColumnWith = "ItemColumnWith";
		private const string m_XmlDirColumnWith = "DirectionColumnWith";
		private const string m_XmlControlColumnWith = "ControlColumnWith";
		private const string m_XmlPropColumnWith = "PropertyColumnWith";
		private const string m_XmlDlgColumnWith = "SettingsColumnWith";
		
		/// <summary>
		/// Column indices into m_ArgsTable.GridColumnStyles and the grid indexer; they must follow
		/// the order in which CreateDataGrid adds the column styles.
		/// </summary>
		private const int COLACTIVE = 0;
		private const int COLSERVER = 1;
		private const int COLITEMID = 2;
		private const int COLDIRECTION = 3;
		private const int COLCONTROL = 4;
		private const int COLPROPERTY = 5;
		private const int COLSETTINGS = 6;

		#endregion

		#region Private Properties

		/// <summary>
		/// Cell that was current before the latest cell change. dataGrid1_CurrentCellChanged
		/// finishes that row before switching to the new one, and RefreshDataGrid puts it back as
		/// current after re-adding the style. It starts as row 0, column 0.
		/// </summary>
		private DataGridCell m_LastSelectedCell;
       
		#endregion

		#region Private Controls

		private System.Windows.Forms.Button buttonOK;
		private System.Windows.Forms.Button buttonApply;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.Button buttonHelp;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ContextMenu contextMenuGrid;
		private System.Windows.Forms.Panel panelBrowser;
		private ConnectorGrid dataGrid;
		private System.Windows.Forms.Splitter splitterHorizontal;
		private System.Windows.Forms.Panel panelGrid;
		private System.Windows.Forms.ImageList imageListControls;
		private System.Windows.Forms.Panel panelButtons;

		#endregion

		#region Private Variables

		/// <summary>
		/// Component passed to the constructor; it supplies the parent whose controls are listed,
		/// the auto-added servers, the default update rate and the configuration string.
		/// </summary>
		private ClientAceDA_Junction m_Connector = null;
		/// <summary>
		/// Serialized connection list produced by Serialize; stays null until OK or Apply is
		/// pressed.
		/// </summary>
		private string m_Configuration = null;
		/// <summary>
		/// Update rate given to connections whose UpdateRate is still -1; the constructor replaces
		/// it with the connector's own default.
		/// </summary>
		private int m_DefaultUpdateRate = 1000;
		/// <summary>
		/// Server URLs copied from the item browser in Serialize.
		/// </summary>
		private string[] m_Servers = null;
		/// <summary>
		/// Rows bound to the grid. Deserialize replaces the list when a configuration exists, and
		/// one blank placeholder connection is kept at its end.
		/// </summary>
		private Connections m_Connections = new Connections();
		private ConnectionSerializer m_Serializer = new ConnectionSerializer();
		private ConnectionValidator m_Validator = new ConnectionValidator();
		/// <summary>
		/// Maps control names to Control objects and is handed to the ControlTreeView constructor;
		/// this form looks controls up by name in it and lists its keys in the control column.
		/// </summary>
		private Hashtable m_Controls = new Hashtable();
		/// <summary>
		/// True from the first drag-over on the grid until drag-leave or drop. While it is set,
		/// dataGrid1_CurrentCellChanged leaves rows alone, so moving the current row to follow the
		/// pointer edits nothing.
		/// </summary>
		private bool m_Draggin = false;
		/// <summary>
		/// Every edit path sets it and enables Apply; OK and Apply clear it; Closing prompts to
		/// save while it is true.
		/// </summary>
		private bool m_IsDirty = false;
		private bool m_ApplyWasClicked = false;
		/// <summary>
		/// Makes ConnectConnectionEventhandler subscribe to the deserialized connections only once.
		/// </summary>
		private bool m_ConnectionEventHandlerConnected = false;
		/// <summary>
		/// Single table style for the grid; its column styles are added in COL* index order.
		/// </summary>
		private DataGridTableStyle m_ArgsTable = new DataGridTableStyle();
		private ControlComparer m_CtrlComparer = new ControlComparer();
		private PropertyComparer m_PropComparer = new PropertyComparer();
		private DirectionComparer m_DirectionComparer = new DirectionComparer();
		private ItemComparer m_ItemComparer = new ItemComparer();
		private UrlComparer m_UrlComparer = new UrlComparer();
		private UpdateRateComparer m_UpdateRateComparer = new UpdateRateComparer();
		/// <summary>
		/// Result of the latest hit test in dataGrid1_MouseMove; dataGrid1_MouseDown reads this
		/// instead of testing the click point itself.
		/// </summary>
		private DataGrid.HitTestInfo m_CurrentGridHitPoint = null;
		/// <summary>
		/// Row and column of the cell last under the pointer; both start at -1, so the first move
		/// over a cell counts as entering it.
		/// </summary>
		private int m_HitRow = -1;
		private int m_HitCol = -1;
		/// <summary>
		/// Created once in the constructor and reused for every settings button click.
		/// </summary>
		private ConnectionSettingsDialog m_ConnectionSettingsDialog = null;
		//BrowserControl
		private ItemBrowserControl            itemBrowserControl = null;
		private ControlTreeView               controlsTreeView = null;
		private Splitter                      splitterBrowsers = null;

		//XmlDoc for persistent data.
		private XmlDocument m_PersistentDoc = new XmlDocument();
		/// <summary>
		/// Full path of the layout file; LoadPersistentFile sets it to the candidate that loaded or
		/// was created.
		/// </summary>
		private string m_PersistentFile = null;
		/// <summary>
		/// Stored column widths, where 0 means not loaded; CreateDataGrid uses them only when all
		/// seven are positive.
		/// </summary>
		private int m_isActiveColumnWith = 0;
		private int m_serverColumnWith = 0;
		private int m_itemColumnWith = 0;
		private int m_dirColumnWith = 0;
		private int m_controlColumnWith = 0;
		private int m_propColumnWith = 0;
		private int m_settingsColumnWith = 0;

		//If no storage file can be created we can't save.
		private bool m_SaveIsPossible = true;
		/// <summary>
		/// Depth passed to the tree view and to every GetTypeProperties call; the tree view's event
		/// and the layout file both change it.
		/// </summary>
		private int m_IterationDepth = 2;
		/// <summary>
		/// Read-only-properties flag mirrored from the tree view so Closing can save it.
		/// </summary>
		private bool m_ShowReadOnlyProperties = false;
		#endregion

		#region Public Properties

		private ClientAceDA_Junction Connector
		{
			get
			{
				return m_Connector;
			}
			set
			{
				m_Connector = value;
			}
		}

		/// <summary>
		/// Serialized connection list; Serialize writes it, and Apply copies it into the
		/// connector's Config.
		/// </summary>
		public string Configuration
		{
			get
			{
				return m_Configuration;
			}
			set
			{
				m_Configuration = value;
			}
		}

		/// <summary>
		/// Becomes true once Apply has pushed a configuration to the connector; nothing in this
		/// form resets it.
		/// </summary>
		public bool ApplyWasClicked
		{
			get{ return m_ApplyWasClicked;}
			set{ m_ApplyWasClicked = value;}
		}

		/// <summary>
		/// Server URLs collected by Serialize; it keeps its earlier value when the browser has no
		/// servers.
		/// </summary>
		public string[] Servers
		{
			get{return m_Servers;}
			set{m_Servers = value;}
		}

		#endregion

		#region Constructors and destructors

		/// <summary>
		/// Builds the two browsers, the splitter and the grid in code before InitializeComponent so
		/// their handlers are wired, then docks them into the designer panels. It then connects
		/// auto-added servers, loads the configuration and layout, and binds the grid. The order
		/// matters: Connector must be set before its Config and DefaultUpdateRate are read, and
		/// CreateDataGrid must follow LoadPersistentFile.
		/// </summary>
		public ConfigurationForm(ClientAceDA_Junction comp)
		{
			// itemBrowserControl
			this.itemBrowserControl = new ItemBrowserControl();
			this.itemBrowserControl.Location = new Point(2, 2);
			this.itemBrowserControl.Dock = System.Windows.Forms.DockStyle.Left;
			this.itemBrowserControl.Name = "itemBrowserControl";
			this.itemBrowserControl.Size = new System.Drawing.Size(396, 264);
			this.itemBrowserControl.TabIndex = 0;
			// Double-clicking a browsed item adds a connection for it through
			// itemBrowser_ItemDoubleClicked.
			this.itemBrowserControl.ItemBrowser.ItemDoubleClicked += new ClientAceItemBrowser.ItemDoubleClickedEventHandler(this.itemBrowser_ItemDoubleClicked);
			
			// controlsTreeView
			this.controlsTreeView = new ControlTreeView(m_Controls, comp.Parent, comp, m_IterationDepth);
			this.controlsTreeView.Dock = System.Windows.Forms.DockStyle.Fill;
			this.controlsTreeView.Location = new System.Drawing.Point(486, 0);
			this.controlsTreeView.Name = "controlsTreeView";
			this.controlsTreeView.Size = new System.Drawing.Size(484, 266);
			this.controlsTreeView.TabIndex = 0;
			// A double-click on a property node adds a connection; the drag events let items be
			// dropped on nodes and nodes be dragged onto the grid.
			this.controlsTreeView.TreeView.DoubleClick += new System.EventHandler(this.treeViewControl_DoubleClick);
			this.controlsTreeView.TreeView.DragOver += new DragEventHandler(treeViewControl_DragOver);
			this.controlsTreeView.TreeView.DragDrop += new DragEventHandler(treeViewControl_DragDrop);
			this.controlsTreeView.TreeView.ItemDrag += new ItemDragEventHandler(treeViewControl_ItemDrag);
			// These events keep m_IterationDepth and m_ShowReadOnlyProperties in step with the
			// tree view's own settings.
			this.controlsTreeView.IterationDepthChanged += new ControlTreeView.IterationDepthChange(this.controlsTreeView_IterationDepthChanged);
			this.controlsTreeView.ReadOnlyPropertiesChanged += new ControlTreeView.ReadOnlyPropertiesChange(this.controlsTreeView_ReadOnlyPropertiesChanged);

			// splitterBrowsers
			this.splitterBrowsers = new Splitter();
			this.splitterBrowsers.Dock = DockStyle.Left;
			this.splitterBrowsers.Location = new Point(483,0);
			this.splitterBrowsers.Name = "splitterBrowsers";
			this.splitterBrowsers.Size = new System.Drawing.Size(3, 266);
			this.splitterBrowsers.TabIndex = 1;
			this.splitterBrowsers.TabStop = false;
			this.splitterBrowsers.BackColor = SystemColors.Control;
			// Stops the splitter 25 pixels from either side so neither browser can be collapsed.
			this.splitterBrowsers.MinExtra = 25;
			this.splitterBrowsers.MinSize = 25;

			// dataGrid
			this.dataGrid = new Fenvovo.ClientAce.DA_Junction.ConnectorGrid();
			((System.ComponentModel.ISupportInitialize)(this.dataGrid)).BeginInit();
			// Accepts drops from both browsers; dataGrid1_DragOver picks the row and
			// dataGrid1_DragDrop fills it.
			this.dataGrid.AllowDrop = true;
			this.dataGrid.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom) 
				| AnchorStyles.Left) 
				| AnchorStyles.Right));
			this.dataGrid.CaptionText = "Connections";
			this.dataGrid.DataMember = "";
			this.dataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText;
			this.dataGrid.Location = new System.Drawing.Point(2, 2);
            this.dataGrid.Name = "dataGrid";
			this.dataGrid.Size = new System.Drawing.Size(966, 315);
			this.dataGrid.TabIndex = 102;
			// The Delete key removes the current connection.
			this.dataGrid.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);
			this.dataGrid.MouseDown += new System.Windows.Forms.MouseEventHandler(this.dataGrid1_MouseDown);
			this.dataGrid.DragDrop += new System.Windows.Forms.DragEventHandler(this.dataGrid1_DragDrop);
			this.dataGrid.DragOver += new System.Windows.Forms.DragEventHandler(this.dataGrid1_DragOver);
			this.dataGrid.Paint += new System.Windows.Forms.PaintEventHandler(this.dataGrid1_Paint);
			this.dataGrid.MouseMove += new System.Windows.Forms.MouseEventHandler(this.dataGrid1_MouseMove);
			this.dataGrid.CurrentCellChanged += new System.EventHandler(this.dataGrid1_CurrentCellChanged);
			this.dataGrid.DragLeave += new System.EventHandler(this.dataGrid1_DragLeave);
			this.dataGrid.Leave += new System.EventHandler(this.dataGrid1_Leave);
			this.dataGrid.RowRemoved += new Fenvovo.ClientAce.DA_Junction.ConnectorGrid.RemoveRowEventHandler(this.dataGrid_RowRemoved);
			
			// Load base elements
			InitializeComponent();
			// Attach the controls with the borders.
            this.panelBrowser.Controls.Add(this.controlsTreeView);
			// Docking is laid out from the last added control to the first. The item browser
			// therefore takes the left edge, the splitter sits beside it, and the tree view fills
			// the rest.
			this.panelBrowser.Controls.Add(this.splitterBrowsers);
            this.panelBrowser.Controls.Add(this.itemBrowserControl);
			this.panelGrid.Controls.Add(this.dataGrid);


			((System.ComponentModel.ISupportInitialize)(this.dataGrid)).EndInit();
			ResourceManager resources = new System.Resources.ResourceManager(typeof(ConfigurationForm));
            this.Text = "ClientAce DA Junction Configuration";


			//ClientAce icon
			this.Icon = new Icon(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Fenvovo.ClientAce.DA_Junction.Resources.ClientAce.ico"));

			this.ResumeLayout(false);

			//Transfer connector to form.
			Connector = comp;

			// All autoadded servers will be presented in the browser tree.
			if(comp.AutoAddedServers != null)
			{
				// Each auto-added URL longer than four characters is opened in the item browser; a
				// failed connect shows a warning and the loop goes on with the next URL.
				foreach (string url in comp.AutoAddedServers)
				{
					if(url != null && url.Length > 4)
					{
						try
						{
							this.itemBrowserControl.ItemBrowser.Connect(url);
						}
						catch(Exception exc)
						{
							MessageBox.Show(exc.Message, "Error in configuration", MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
					}
				}
			}

			//Load or create a xml-file to store browser data.
			m_ConnectionSettingsDialog = new ConnectionSettingsDialog(comp.Parent);
			// SetConnectionDefaults and itemBrowser_ItemDoubleClicked place this rate on
			// connections whose update rate is -1.
			m_DefaultUpdateRate = Connector.DefaultUpdateRate;

			//Deserialize data to connection list.
			Deserialize(Connector.Config);

			//Intercept events from the system to handle monitor removal.
			SystemEvents.DisplaySettingsChanged += new EventHandler(SystemEvents_DisplaySettingsChanged);

			//Loads Persistent data for the form.
			LoadPersistentFile();

			//The datagrid must be created after calling LoadPersistentFile() because column width info is loaded from xml-file.
			CreateDataGrid();			
			// CreateDataGrid appended a placeholder through NewConnection, which marked the form
			// dirty; that is undone so an untouched form closes without a prompt.
			m_IsDirty = false;
			buttonApply.Enabled = false;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				// SystemEvents events are static, so the handler added in the constructor is
				// removed here; otherwise the static event would keep referencing the form.
				SystemEvents.DisplaySettingsChanged -= new EventHandler(SystemEvents_DisplaySettingsChanged);
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#endregion
		
		#region Components Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ConfigurationForm));
			this.buttonOK = new System.Windows.Forms.Button();
			this.buttonApply = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.buttonHelp = new System.Windows.Forms.Button();
			this.contextMenuGrid = new System.Windows.Forms.ContextMenu();
			this.panelBrowser = new System.Windows.Forms.Panel();
			this.panelButtons = new System.Windows.Forms.Panel();
			this.splitterHorizontal = new System.Windows.Forms.Splitter();
			this.panelGrid = new System.Windows.Forms.Panel();
			this.imageListControls = new System.Windows.Forms.ImageList(this.components);
			this.panelButtons.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonOK
			// 
			this.buttonOK.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
				
			this.buttonOK.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonOK.Location = new System.Drawing.Point(736, 4);
			this.buttonOK.Name = "buttonOK";
			this.buttonOK.TabIndex = 12;
			this.buttonOK.Text = "OK";
			this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
			// 
			// buttonApply
			// 
			this.buttonApply.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
			this.buttonApply.Enabled = false;
			this.buttonApply.Location = new System.Drawing.Point(814, 4);
			this.buttonApply.Name = "buttonApply";
			this.buttonApply.TabIndex = 13;
			this.buttonApply.Text = "Apply";
			this.buttonApply.Click += new System.EventHandler(this.buttonApply_Click);
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Location = new System.Drawing.Point(892, 4);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.TabIndex = 14;
			this.buttonCancel.Text = "Cancel";
			this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
			// 
			// buttonHelp
			// 
			this.buttonHelp.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
			this.buttonHelp.Location = new System.Drawing.Point(4, 4);
			this.buttonHelp.Name = "buttonHelp";
			this.buttonHelp.TabIndex = 11;
			this.buttonHelp.Text = "Help";
			this.buttonHelp.Click += new System.EventHandler(this.buttonHelp_Click);
			// 
			// panelBrowser
			// 
			this.panelBrowser.Dock = DockStyle.Top;
			this.panelBrowser.Location = new System.Drawing.Point(0, 0);
			this.panelBrowser.Name = "panelBrowser";
			this.panelBrowser.Size = new System.Drawing.Size(970, 300);
			this.panelBrowser.TabIndex = 34;
			// 
			// panelButtons
			// 
			this.panelButtons.Controls.Add(this.buttonCancel);
			this.panelButtons.Controls.Add(this.buttonApply);
			this.panelButtons.Controls.Add(this.buttonOK);
			this.panelButtons.Controls.Add(this.buttonHelp);
			this.panelButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelButtons.Location = new System.Drawing.Point(0, 618);
			this.panelButtons.Name = "panelButtons";
			this.panelButtons.Size = new System.Drawing.Size(970, 30);
			this.panelButtons.TabIndex = 33;
			// 
			// splitterHorizontal
			// 
			this.splitterHorizontal.BackColor = System.Drawing.SystemColors.Control;
			this.splitterHorizontal.Dock = System.Windows.Forms.DockStyle.Top;
			this.splitterHorizontal.Location = new System.Drawing.Point(0, 300);
			this.splitterHorizontal.MinExtra = 120;
			this.splitterHorizontal.MinSize = 120;
			this.splitterHorizontal.Name = "splitterHorizontal";
			this.splitterHorizontal.Size = new System.Drawing.Size(970, 3);
			this.splitterHorizontal.TabIndex = 101;
			this.splitterHorizontal.TabStop = false;
			// 
			// panelGrid
			// 
			this.panelGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelGrid.Location = new System.Drawing.Point(0, 303);
			this.panelGrid.Name = "panelGrid";
			this.panelGrid.Size = new System.Drawing.Size(970, 315);
			this.panelGrid.TabIndex = 102;
			// 
			// imageListControls
			// 
			this.imageListControls.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageListControls.ImageSize = new System.Drawing.Size(16, 16);
			this.imageListControls.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListControls.ImageStream")));
			this.imageListControls.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// ConfigurationForm
			// 
			this.AcceptButton = this.buttonOK;
			this.AllowDrop = true;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.buttonCancel;
			this.ClientSize = new System.Drawing.Size(970, 648);
			this.Controls.Add(this.panelGrid);
			this.Controls.Add(this.splitterHorizontal);
			this.Controls.Add(this.panelBrowser);
			this.Controls.Add(this.panelButtons);
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(750, 550);
			this.Name = "ConfigurationForm";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "ClientAce Configuration";
			this.TopMost = true;
			this.Closing += new System.ComponentModel.CancelEventHandler(this.ConfigurationForm_Closing);
			this.SizeChanged += new System.EventHandler(this.ConfigurationForm_SizeChanged);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.ConfigurationForm_HelpRequested);
			this.panelButtons.ResumeLayout(false);
			this.ResumeLayout(false);
		}

		#endregion

		#region Update DataGrid

		/// <summary>
		/// Builds the seven column styles in the order the COL* indices expect, sizes them, appends
		/// the placeholder row and binds the grid to m_Connections. It is called once from the
		/// constructor, after LoadPersistentFile has filled the stored widths.
		/// </summary>
		private void CreateDataGrid()
		{
			// The style is applied only when this name matches the list name the grid reports for
			// the bound m_Connections.
			m_ArgsTable.MappingName = "Connections";

			// is active
			DataGridCheckBoxColumn activeColumn = new DataGridCheckBoxColumn();
			activeColumn.MappingName = "IsActive";
			activeColumn.HeaderText = "Active";
			activeColumn.AllowNull = false;

			// server
			DataGridColoredTextBoxColumn serverColumn = new DataGridColoredTextBoxColumn("", "Drop an item or type an url.", Color.Blue);
			// LastConnectionModified also checks this hint string and treats a cell holding
			// exactly this text as empty, so the two must stay equal; the same holds for the item
			// column's hint.
			serverColumn.MappingName = "Server";
			serverColumn.HeaderText = "Server";
			serverColumn.ReadOnly = false;
			// Delete typed inside the cell editor reaches the same key handler as the grid itself.
			serverColumn.TextBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);

			// itemID
			DataGridColoredTextBoxColumn itemIDColumn = new DataGridColoredTextBoxColumn("", "Drop or type an item ID.", Color.Blue);
			itemIDColumn.MappingName = "ItemName";
			itemIDColumn.HeaderText = "Item";
			itemIDColumn.ReadOnly = false;
			itemIDColumn.TextBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);

			// direction
			DataGridComboBoxColumn directionColumn = new DataGridComboBoxColumn(100, "", "Select direction", Color.Blue, true);
			directionColumn.MappingName = "DirectionString"; 
			directionColumn.HeaderText = "Direction";
			directionColumn.comboBox.Parent = this;
			directionColumn.comboBox.DisplayMember = "DirectionString";
			directionColumn.comboBox.ValueMember = "DirectionString";
            directionColumn.Alignment = HorizontalAlignment.Center;
			directionColumn.comboBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);
			// An empty entry plus three direction texts; the chosen text is stored through the
			// connection's DirectionString member.
			directionColumn.comboBox.Items.Add(string.Empty);
			directionColumn.comboBox.Items.Add("Item  => Control");
			directionColumn.comboBox.Items.Add("Item <=  Control");
			directionColumn.comboBox.Items.Add("Item <=> Control");

			// controlName
			DataGridComboBoxColumn controlNameColumn = new DataGridComboBoxColumn(150, "", "Select a control.", Color.Blue, true);
			controlNameColumn.MappingName = "ControlName";
			controlNameColumn.HeaderText = "ControlName";
			controlNameColumn.comboBox.Parent = this;
			controlNameColumn.comboBox.DisplayMember = "ControlName";
			controlNameColumn.comboBox.ValueMember = "ControlName";
			controlNameColumn.comboBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);
		
			// Control names are read from m_Controls once, here; names added to the map later do
			// not appear in this list.
			controlNameColumn.comboBox.Items.Add("");
			foreach(string controlName in m_Controls.Keys)
			{
				controlNameColumn.comboBox.Items.Add(controlName);
			}

			// Header object whose PropertyName is the hint text. dataGrid1_CurrentCellChanged
			// selects the same text when no default property is found, and LastConnectionModified
			// treats it as empty.
			PropertyData propertyHeaderText = new PropertyData();
			propertyHeaderText.PropertyName = "Select a property.";

			// propName
			DataGridComboBoxColumn propertyNameColumn = new DataGridComboBoxColumn(100, new PropertyData(), propertyHeaderText, Color.Blue, true);
			propertyNameColumn.MappingName = "Property";
			propertyNameColumn.HeaderText = "Property";
			propertyNameColumn.comboBox.Parent = this;
			propertyNameColumn.comboBox.DisplayMember = "Property";
			propertyNameColumn.comboBox.ValueMember = "Property";
			propertyNameColumn.comboBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);

			// dlg
			DataGridDialogColumn dlgColumn = new DataGridDialogColumn();
			// The settings column shows a button; clicking it runs dlgColumn_ButtonClicked for the
			// current row.
			dlgColumn.MappingName = "Dummy";
			dlgColumn.HeaderText = "Settings";
			dlgColumn.Button.Parent = this;
			dlgColumn.ButtonClicked += new DataGridDialogColumn.ButtonClick(this.dlgColumn_ButtonClicked);

			// Set widths
			if(m_isActiveColumnWith > 0 && 
				m_serverColumnWith > 0 && 
				m_itemColumnWith > 0 &&
				m_dirColumnWith > 0 &&
				m_controlColumnWith > 0 &&
				m_propColumnWith > 0 &&
				m_settingsColumnWith > 0)
			{
				activeColumn.Width      = m_isActiveColumnWith;
				serverColumn.Width      = m_serverColumnWith;
				itemIDColumn.Width      = m_itemColumnWith;
				directionColumn.Width   = m_dirColumnWith;
				controlNameColumn.Width = m_controlColumnWith;
				propertyNameColumn.Width= m_propColumnWith;
				dlgColumn.Width         = m_settingsColumnWith;
			}
			else
			{
				// Reached when any stored width is missing or zero; the stored widths are used
				// only as a complete set.
				activeColumn.Width = 35 + 2;
				directionColumn.Width	= 100;
				dlgColumn.Width			= 50;
				// The four text and combo columns share what remains after the row header and the
				// fixed columns, and then 40 pixels move from property to item. Example: a
				// 966-pixel grid with a 35-pixel row header leaves 966-35-100-50-37 = 744, so each
				// gets 744/4-1 = 185, then property 145 and item 225.
				serverColumn.Width = itemIDColumn.Width	= controlNameColumn.Width = propertyNameColumn.Width = (this.dataGrid.Width - this.dataGrid.RowHeaderWidth - 
										directionColumn.Width - 
										dlgColumn.Width -
										activeColumn.Width) / 4 - 1;
				propertyNameColumn.Width -= 40;
				itemIDColumn.Width += 40;
			}

			// Add columns to grid.
			m_ArgsTable.GridColumnStyles.Add(activeColumn);
			m_ArgsTable.GridColumnStyles.Add(serverColumn);
			m_ArgsTable.GridColumnStyles.Add(itemIDColumn);
			m_ArgsTable.GridColumnStyles.Add(directionColumn);
			m_ArgsTable.GridColumnStyles.Add(controlNameColumn);
			m_ArgsTable.GridColumnStyles.Add(propertyNameColumn);
			m_ArgsTable.GridColumnStyles.Add(dlgColumn);

			// Add empty connection at end of grid.
			m_Connections.Add(this.NewConnection());

			dataGrid.TableStyles.Clear();
			dataGrid.TableStyles.Add(m_ArgsTable);
			dataGrid.DataBindings.Clear();
			// The placeholder added just above is the row new entries are typed into; inserts
			// elsewhere use Count - 1 to stay above it. Binding to the list with an empty data
			// member lets the "Connections" style match.
			dataGrid.SetDataBinding(m_Connections, "");
		}

		#endregion

		#region Form buttons

		/// <summary>
		/// Moving the current cell makes the grid commit any edit in progress before serializing;
		/// the target is chosen so it always differs from the current cell.
		/// </summary>
		private void buttonOK_Click(object sender, System.EventArgs e)
		{
			if(this.dataGrid.CurrentCell.RowNumber == 0 && this.dataGrid.CurrentCell.ColumnNumber == 0)
			{
				dataGrid.CurrentCell = new DataGridCell(0,1);
			} else
			{
				dataGrid.CurrentCell = new DataGridCell(0,0);
			}

			// Serializes into Configuration; setting DialogResult then closes the modal form, and
			// ConfigurationForm_Closing runs with OK, which saves the control tree settings.
			Serialize();
			m_IsDirty = false;
			this.DialogResult = DialogResult.OK;
		}

		/// <summary>
		/// Same commit and serialize as OK, but the form stays open and the connector receives the
		/// new configuration right away.
		/// </summary>
		private void buttonApply_Click(object sender, System.EventArgs e)
		{
			if(this.dataGrid.CurrentCell.RowNumber == 0 && this.dataGrid.CurrentCell.ColumnNumber == 0)
			{
				dataGrid.CurrentCell = new DataGridCell(0,1);
			} else
			{
				dataGrid.CurrentCell = new DataGridCell(0,0);
			}

			Serialize();

			Connector.Config = Configuration;
			m_IsDirty = false;
			this.buttonApply.Enabled = false;
			m_ApplyWasClicked = true;
		}
        
		private void buttonCancel_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
		}
		private void buttonHelp_Click(object sender, System.EventArgs e)
		{
			ChmHelper.ShowHelp(this, System.Windows.Forms.HelpNavigator.Topic, "ClientAce/Overview_DA_Junction.htm");
		}
		
		/// <summary>
		/// F1 shows the same topic as the Help button; Handled stops the default help handling.
		/// </summary>
		private void ConfigurationForm_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
		{
			buttonHelp_Click(sender, System.EventArgs.Empty);
			hlpevent.Handled = true;
		}

		#endregion

		#region Serialization ok configuration

		/// <summary>
		/// Converts the whole connection list to the configuration string. When the item browser
		/// has connected servers, it also copies their URLs into Servers.
		/// </summary>
		private void Serialize()
		{
			// Serialize
			m_Configuration = m_Serializer.Serialize(m_Connections, false);

			// Collect servers.
			if(itemBrowserControl.ItemBrowser.Servers.Length > 0)
			{
				this.Servers = new string[itemBrowserControl.ItemBrowser.Servers.Length];
				for(int i = 0; i < itemBrowserControl.ItemBrowser.Servers.Length; i++)
				{
					Servers[i] = itemBrowserControl.ItemBrowser.Servers[i].Url; 
				}
			}
		}

		/// <summary>
		/// A null configuration leaves the empty list created with the field. Connections created
		/// here are not yet subscribed to PropertyChanged; ConnectConnectionEventhandler does that
		/// on the first cell change or drop.
		/// </summary>
		private void Deserialize(string config)
		{
			if(config != null)
			{
				m_Connections = m_Serializer.Deserialize(config);
			}
		}

		#endregion

		#region DataGrid Events

		/// <summary>
		/// Leaving the grid runs the same row completion as a cell change, so an edited placeholder
		/// row gets its defaults before focus moves to a button.
		/// </summary>
		private void dataGrid1_Leave(object sender, System.EventArgs e)
		{
			dataGrid1_CurrentCellChanged(sender, e);
		}

		/// <summary>
		/// Finishes the row recorded in m_LastSelectedCell, prepares the property list for the new
		/// current row, and grows the list when the placeholder was edited. For the old row it
		/// resolves the control by name and, when no property is set, picks the control's default
		/// property from GetTypeProperties. During a drag it returns before any of this. Any
		/// exception ends the handler silently and leaves m_LastSelectedCell unchanged.
		/// </summary>
		private void dataGrid1_CurrentCellChanged(object sender, System.EventArgs e)
		{
			try 
			{		
				// Connect Connectionevent-handler
				ConnectConnectionEventhandler();

				// Refresh combobox.
				if(m_Draggin) return;
				string controlName = null;
				// The grid indexer returns the bound value of the old row's control column.
				if(dataGrid[m_LastSelectedCell.RowNumber, COLCONTROL] != null)
				{
					controlName = dataGrid[m_LastSelectedCell.RowNumber, COLCONTROL].ToString();
				}

				Control oldControl = null;
				if(controlName != null)
				{
					oldControl = m_Controls[controlName] as Control;
				}

				Connection connection = m_Connections[m_LastSelectedCell.RowNumber];

				// Control is filled only while it is still unset, so a control bound by a drop is
				// kept.
				if(connection.Control == null)
				{
					connection.Control = oldControl;
				}


				// Update connection if the combobox chooses a new controlname.
				if(connection.PropertyName == null || connection.PropertyInfo == null)
				{
					if(oldControl != null)
					{
						// Candidates come from the tree view at the current depth. TypeDescriptor
						// gives the type's default property, for example Text for a plain Control.
						PropertyData[] properties = controlsTreeView.GetTypeProperties(oldControl.GetType(), string.Empty, m_IterationDepth, 1);
						PropertyDescriptor def = TypeDescriptor.GetDefaultProperty(oldControl);
						if(def != null)
						{
							if(connection.Property == null || connection.PropertyName.Length == 0 || connection.PropertyName != def.Name)
							{
								bool select = true;
								foreach(PropertyData data in properties)
								{
									if(data.PropertyName == def.Name)
									{
										connection.Property = data;
										((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.SelectedItem = data;
										select = false;
										break;
									}
								}

								// When the default property is not among the candidates, the combo
								// box shows the hint text instead.
								if(select) ((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.SelectedItem = "Select a property.";
							}
						}
					} 
				}

				
				// Update the property combobox.
				string controlToUpdate = dataGrid[dataGrid.CurrentCell.RowNumber, COLCONTROL].ToString();
				// The property combo box is shared by all rows, so below it is cleared and
				// refilled for the control of the row that just became current.
				Control newControl = m_Controls[controlToUpdate] as Control;

				// Set selecteditem to prev item
				connection = m_Connections[dataGrid.CurrentCell.RowNumber];

				((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.Items.Clear();

				// Populate the propertycombobox.
				if(dataGrid[dataGrid.CurrentCell.RowNumber, COLCONTROL] != null && newControl != null)
				{
					PropertyData[] properties = controlsTreeView.GetTypeProperties(newControl.GetType(), string.Empty, m_IterationDepth, 1);
					((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.Items.AddRange(properties);
					if(newControl != null)
					{
						PropertyDescriptor def = TypeDescriptor.GetDefaultProperty(newControl);
						// Existing choices are kept; only a row without a property gets the
						// default one.
						if(connection.Property == null || connection.PropertyName == string.Empty)
						{
							foreach(PropertyData data in properties)
							{
								if(data.PropertyName == def.Name) 
								{
									connection.Property = data;
									((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.SelectedItem = data;
									break;
								}
							}
						}
					}
				}

				// Make a new connection
				if(m_LastSelectedCell.RowNumber+1 == m_Connections.Count && !m_Draggin && LastConnectionModified())
				{
					SetConnectionDefaults(m_Connections[m_Connections.Count - 1]);
					m_Connections.Add(this.NewConnection());
					RefreshDataGrid();
				}

				// Store selectedrow
				m_LastSelectedCell = dataGrid.CurrentCell;
			}
			catch(Exception)
			{
				// Nothing to do.
			}
		}

		/// <summary>
		/// Uses the hit test saved by the last mouse move. A right click on a row header selects
		/// that row, a click outside cells is treated as a cell change, and a click on a column
		/// header sorts.
		/// </summary>
		private void dataGrid1_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(m_CurrentGridHitPoint.Type == DataGrid.HitTestType.RowHeader && e.Button == MouseButtons.Right)
			{
				this.dataGrid.Select(m_CurrentGridHitPoint.Row);
            
			}

			// Mark this cell as selected
			if(m_CurrentGridHitPoint.Type != DataGrid.HitTestType.Cell)
			{
				dataGrid1_CurrentCellChanged(sender, e);
			}

			// Remove fictive last row and sort columns.
			if(m_CurrentGridHitPoint.Type == DataGrid.HitTestType.ColumnHeader)
			{
				// The placeholder is taken out so it is not sorted among real rows, and a fresh
				// one is appended afterwards. NewConnection marks the form dirty, so sorting
				// enables Apply. The Active and Settings columns leave the order unchanged.
				m_Connections.RemoveAt(m_Connections.Count-1);
				// Simple sort only need to be called twice.
				switch(m_CurrentGridHitPoint.Column)
				{
					case COLCONTROL:										
						m_Connections.Sort(m_CtrlComparer);
						m_Connections.Sort(m_CtrlComparer);
						break;
					case COLPROPERTY:
						m_Connections.Sort(m_PropComparer);
						m_Connections.Sort(m_PropComparer);
						break;
					case COLDIRECTION:
						m_Connections.Sort(m_DirectionComparer);
						m_Connections.Sort(m_DirectionComparer);
						break;
					case COLITEMID:
						m_Connections.Sort(m_ItemComparer);
						m_Connections.Sort(m_ItemComparer);
						break;
					case COLSERVER:
						m_Connections.Sort(m_UrlComparer);
						m_Connections.Sort(m_UrlComparer);
						break;
					case COLSETTINGS:
						break;
				}
				m_Connections.Add(this.NewConnection());
				RefreshDataGrid();
			}
		}

		/// <summary>
		/// Delete, from the grid or any of its cell editors, hands removal of the current
		/// connection to OnRemoveConnection.
		/// </summary>
		private void dataGrid1_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if(e.KeyCode == Keys.Delete)
			{
				this.OnRemoveConnection(sender, System.EventArgs.Empty);
			}
		}
		/// <summary>
		/// Draws a validation icon over each visible row header after the grid paints, and stores
		/// the validator's error text as that connection's tooltip. Rows are walked from the top
		/// visible row, one row height apart, until the grid height runs out or the placeholder is
		/// reached, so the placeholder gets no icon. Example: four connections plus the placeholder
		/// give cm.Count 5, and rows up to index 3 are drawn. Any exception stops drawing silently.
		/// </summary>
		private void dataGrid1_Paint(object sender, System.Windows.Forms.PaintEventArgs args)
		{
			try
			{
				// Draw a bitmap in the row header depending on datavalidation
				int firstRow =  this.dataGrid.GetTopRow();
				
				Rectangle rect = this.dataGrid.GetCellBounds(firstRow,0);
				int rowDist = rect.Height + 1;
				int y  = rect.Top + 2;	
				int connectionState = 0;

				CurrencyManager cm = (CurrencyManager)this.BindingContext[this.dataGrid.DataSource, this.dataGrid.DataMember];
				string errors = null;
				while (y < dataGrid.Height - rowDist && firstRow < cm.Count - 1)
				{
					// Evaluate connections        
					connectionState = IsValidConnection(m_Connections[firstRow], out errors);
					m_Connections[firstRow].ToolTip = errors;

					rect = this.dataGrid.GetCellBounds(firstRow,0);
					// The icon is drawn 12 pixels wide, starting 17 pixels into the row header.
					rect.X = 17;
					rect.Width = 12;
					args.Graphics.DrawImage(imageListControls.Images[connectionState], rect);
					
					y     += rowDist;
					firstRow++;
				}
			} catch(Exception)
			{
				//Do nothing
			}
		}

		/// <summary>
		/// Tracks the cell under the pointer for dataGrid1_MouseDown. On entering a property or
		/// item cell, it appends the property's .NET type or the item's data type in parentheses to
		/// the grid's current tooltip text.
		/// </summary>
		private void dataGrid1_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			try 
			{
				m_CurrentGridHitPoint = this.dataGrid.HitTest(new Point(e.X, e.Y));
				// The type is appended only when the pointer enters a new cell, so staying in one
				// cell does not append it again.
				if(m_CurrentGridHitPoint.Row != m_HitRow || m_CurrentGridHitPoint.Column != m_HitCol)
				{
					m_HitRow = m_CurrentGridHitPoint.Row;
					m_HitCol = m_CurrentGridHitPoint.Column;
					if(m_CurrentGridHitPoint.Type == DataGrid.HitTestType.Cell && m_HitCol == COLPROPERTY && dataGrid[m_HitRow, m_HitCol] != null)
					{				
						if(m_Connections[m_HitRow].PropertyInfo != null)
						{
							string existingToolTip = dataGrid.ToolTip.GetToolTip(this.dataGrid);
							existingToolTip = existingToolTip + " (" + m_Connections[m_HitRow].PropertyInfo.PropertyType.ToString() + ")";
							dataGrid.ToolTip.SetToolTip(this.dataGrid, existingToolTip);
						}
					} else if(m_CurrentGridHitPoint.Type == DataGrid.HitTestType.Cell && m_HitCol == COLITEMID && dataGrid[m_HitRow, m_HitCol] != null)
					{				
						if(m_Connections[m_HitRow].ItemType != null)
						{
							string existingToolTip = dataGrid.ToolTip.GetToolTip(this.dataGrid);
							existingToolTip = existingToolTip + " (" + m_Connections[m_HitRow].ItemType.ToString() + ")";
							dataGrid.ToolTip.SetToolTip(this.dataGrid, existingToolTip);
						}
					}
				}
			} catch (Exception) 
			{
				// Ignore
			}
		}

		/// <summary>
		/// Returns the image list index of a connection's validation icon and passes the
		/// validator's error text out. A control name without a resolved control is first looked up
		/// in m_Controls. VALID and any unlisted state, NOTDEFINED included, give the good icon;
		/// TYPEMISMATCH gives the warning icon; missing or invalid elements give the bad icon.
		/// </summary>
		private int IsValidConnection(Connection connection, out string errors)
		{
			if(connection.ControlName != null && connection.Control == null)
			{
				connection.Control = m_Controls[connection.ControlName] as Control;
			}

			ConnectionState state = ConnectionState.NOTDEFINED;
			m_Validator.ValidateConnection(connection, out errors, out state);

			int resource = 0;
			switch(state)
			{
				case ConnectionState.VALID:
					resource = Fenvovo.ClientAce.DA_Junction.Resources.ICON_GOOD;
					break;
				case ConnectionState.TYPEMISMATCH:
					resource = Fenvovo.ClientAce.DA_Junction.Resources.ICON_WARNING;
					break;
				case ConnectionState.MISSINGELEMENT:
					resource = Fenvovo.ClientAce.DA_Junction.Resources.ICON_BAD;
					break;
				case ConnectionState.INVALIDELEMENT:
					resource = Fenvovo.ClientAce.DA_Junction.Resources.ICON_BAD;
					break;
				default:
					resource = Fenvovo.ClientAce.DA_Junction.Resources.ICON_GOOD;
					break;
			}      
			return resource;
		}


		#endregion

		#region TreeView Events

		/// <summary>
		/// Adds a connection when the selected node's tag is a reflection PropertyInfo; runtime
		/// property objects derive from PropertyInfo, so the BaseType test matches them, while
		/// PropertyData tags do not. The parent node's tag is taken as the control, and its name is
		/// found by searching m_Controls for that instance. The new row has no item or server yet.
		/// </summary>
		private void treeViewControl_DoubleClick(object sender, System.EventArgs e)
		{
			// If selected node is a property, then create a connection from the control to the selected
			TreeNode propertyNode = this.controlsTreeView.TreeView.SelectedNode;
			if(propertyNode != null)
			{
				if(propertyNode.Tag != null && propertyNode.Tag.GetType().BaseType == typeof(PropertyInfo))
				{			
					Control control = (Control)propertyNode.Parent.Tag;
					PropertyInfo info = (PropertyInfo)propertyNode.Tag;
					string controlName = null;
					// If several names map to the same control, the last one found wins; if none
					// does, ControlName stays null.
					foreach(string key in m_Controls.Keys)
					{
						if(control == (Control)m_Controls[key])
						{
							controlName = key;
						}
					}

					Connection newConnection = this.NewConnection();
					newConnection.Control = control;
					newConnection.ControlName = controlName;
					newConnection.PropertyInfo = info;
					newConnection.PropertyName = info.Name;
					// Inserting at Count - 1 keeps the placeholder last.
					m_Connections.Insert(m_Connections.Count - 1, newConnection);
					RefreshDataGrid();
				}
			}
		}

		/// <summary>
		/// Creates a connection for the double-clicked item with server, path and data type filled
		/// but no control yet, and inserts it above the placeholder.
		/// </summary>
		private void itemBrowser_ItemDoubleClicked(object sender, OpcDaItem item)
		{
			Connection connection = this.NewConnection();
			connection.ItemName = item.ItemName;
			connection.ItemPath = item.ItemPath;
			connection.ItemType = item.DataType;
			connection.Server = item.ServerUrl;
			if(connection.UpdateRate == -1)
			{
				connection.UpdateRate = m_DefaultUpdateRate;
			}

			m_Connections.Insert(m_Connections.Count - 1, connection);
			RefreshDataGrid();
		}

		/// <summary>
		/// Packages the tree's selected node for dragging onto the grid. A property node yields its
		/// PropertyData and the parent node's control; any other node is taken to hold a control
		/// with no property.
		/// </summary>
		private void treeViewControl_ItemDrag(object sender, ItemDragEventArgs e)
		{
			ClientHandle ch = new ClientHandle();
			if(e.Item is TreeNode && (((TreeNode)e.Item).Tag is PropertyData))
			{
				ch.PropertyData = (PropertyData)controlsTreeView.TreeView.SelectedNode.Tag;
				ch.Control = (Control)controlsTreeView.TreeView.SelectedNode.Parent.Tag;
			} else
			{
				ch.Control = (Control)controlsTreeView.TreeView.SelectedNode.Tag;
				ch.PropertyData = null;
			}

			this.controlsTreeView.TreeView.DoDragDrop(ch, DragDropEffects.Scroll | DragDropEffects.Copy | DragDropEffects.Move);        
		}

		/// <summary>
		/// Accepts only a single dragged item, and only over a node with a tag; the hovered node is
		/// selected so the target is visible.
		/// </summary>
		private void treeViewControl_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{			
			// Check if we have a selected control or property to replace.
			OpcDaItem[] items = (OpcDaItem[])e.Data.GetData(typeof(OpcDaItem[]));

			if(items == null || items.Length == 0 || items.Length > 1)
			{
				e.Effect = DragDropEffects.None;
				return;
			}

			TreeNode node = controlsTreeView.TreeView.GetNodeAt(controlsTreeView.TreeView.PointToClient(new Point(e.X,e.Y)));
			if(node != null && node.Tag != null)
			{
				controlsTreeView.TreeView.SelectedNode = node;           
				e.Effect = DragDropEffects.Copy;
			} else 
			{
				e.Effect = DragDropEffects.None;
			}       
		}

		/// <summary>
		/// Creates a connection from the one dropped item and the node under the pointer. A
		/// property node supplies the property and its parent node the control; a control node
		/// supplies the control and its default property. The new row reads from item to control
		/// and goes above the placeholder, and the grid then scrolls to the bottom.
		/// </summary>
		private void treeViewControl_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Make connection
			OpcDaItem[] items = (OpcDaItem[])e.Data.GetData(typeof(OpcDaItem[]));        
			TreeNode node = controlsTreeView.TreeView.GetNodeAt(controlsTreeView.TreeView.PointToClient(new Point(e.X,e.Y)));
			PropertyData prop = node.Tag as PropertyData;
			Control control = null;
			if(prop != null)
			{ 
				control = (Control)node.Parent.Tag;
			} else
			{
				control = node.Tag as Control;
 
				// Picks the default property from the tree view's list; if it is not there, prop
				// stays null.
				PropertyData[] properties = controlsTreeView.GetTypeProperties(control.GetType(), string.Empty, m_IterationDepth, 1);
				PropertyDescriptor def = TypeDescriptor.GetDefaultProperty(control);
				foreach(PropertyData data in properties)
				{
					if(data.PropertyName == def.Name)
					{
						prop = data;
						break;
					}
				}
			}

			OpcDaItem item = items[0];
			Connection newConnection = this.NewConnection();
			SetConnectionDefaults(newConnection);
			string controlName = null;
			controlsTreeView.GetUniqueControlName(out controlName, control);
			// The name from GetUniqueControlName is stored without its final character, the same
			// trimming dataGrid1_DragDrop applies.
			newConnection.ControlName = controlName.Substring(0, controlName.Length-1);
			newConnection.Property = prop;
			newConnection.ItemName = item.ItemName;
			newConnection.ItemPath = item.ItemPath;
			newConnection.Server = item.ServerUrl;
			newConnection.ItemType = item.DataType;
			newConnection.ItemAccessRights = item.AccessRights;
			newConnection.Direction = Direction.READ;
			m_Connections.Insert(m_Connections.Count - 1, newConnection);
			RefreshDataGrid();
			dataGrid.ScrollToRow(m_Connections.Count -1);
		}

		#endregion

		#region Artificial "Event Handlers"
		
		/// <summary>
		/// Sets m_Draggin, accepts either a dragged tree node or an item array, and makes the row
		/// under the pointer current; dataGrid1_CurrentCellChanged ignores that change while
		/// m_Draggin is set. Positions outside any row refuse the drop.
		/// </summary>
		private void dataGrid1_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
			m_Draggin = true;
			ClientHandle ch = (ClientHandle)e.Data.GetData(typeof(ClientHandle));
			OpcDaItem[] items = (OpcDaItem[])e.Data.GetData(typeof(OpcDaItem[]));
			if(ch == null && items == null)
			{				
				e.Effect = DragDropEffects.None;
				return;
			}

			DataGrid.HitTestInfo info = this.dataGrid.HitTest(this.dataGrid.PointToClient(new Point(e.X,e.Y)));

			int pointedRowIndex = info.Row;

			if(pointedRowIndex >= 0)
			{
				dataGrid.CurrentRowIndex = pointedRowIndex;
				e.Effect = DragDropEffects.Copy;
			}
			else
			{
				e.Effect = DragDropEffects.None;
			}
		}

		/// <summary>
		/// Clears the flag so cell changes are handled again after a drag leaves without dropping.
		/// </summary>
		private void dataGrid1_DragLeave(object sender, System.EventArgs e)
		{
			m_Draggin = false;
		}

		/// <summary>
		/// Fills the row under the pointer from the dropped data. A tree node sets the control, the
		/// trimmed unique name and either the dragged property or the control's default one, and
		/// refills the shared property combo box. An item array writes one item per row, starting
		/// at the pointed row and overwriting the rows below it; a new placeholder is appended
		/// whenever the placeholder itself gets filled.
		/// </summary>
		private void dataGrid1_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Make connection
			e.Effect = DragDropEffects.Copy;
			// Connect Connectionevent-handler
			ConnectConnectionEventhandler();

			DataGrid.HitTestInfo info = this.dataGrid.HitTest(this.dataGrid.PointToClient(new Point(e.X,e.Y)));
			int pointedRowIndex = info.Row;

			int pointedColumnIndex = info.Column; 

			ClientHandle ch = (ClientHandle)e.Data.GetData(typeof(ClientHandle));
			Connection connection = m_Connections[pointedRowIndex];

			if(ch != null)
			{
				PropertyData[] properties = controlsTreeView.GetTypeProperties(ch.Control.GetType(), string.Empty, m_IterationDepth, 1);
				((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.Items.Clear();
				((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.Items.AddRange(properties);
				connection.Control  = ch.Control;
				string controlName = null;
				controlsTreeView.GetUniqueControlName(out controlName, ch.Control);
				connection.ControlName = controlName.Substring(0, controlName.Length-1);
				
				if(ch.PropertyData != null)
				{
					connection.Property = ch.PropertyData;
				} else
				{
					PropertyDescriptor def = TypeDescriptor.GetDefaultProperty(connection.Control);
					foreach(PropertyData data in properties)
					{
						if(data.PropertyName == def.Name)
						{
							connection.Property = data;
							((DataGridComboBoxColumn)(m_ArgsTable.GridColumnStyles[COLPROPERTY])).comboBox.SelectedItem = data;
							break;
						}
					}
				}
			} 
			else 
			{
				OpcDaItem[] items = (OpcDaItem[])e.Data.GetData(typeof(OpcDaItem[]));
				if(items != null)
				{
					// Example: five rows with the placeholder at index 4 and three items dropped
					// on row 3. Item 0 fills row 3; item 1 fills row 4 and appends placeholder 5;
					// item 2 fills row 5 and appends placeholder 6; pointedRowIndex ends at 5.
					for(int i = 0; i < items.Length; i++)
					{
						connection = m_Connections[pointedRowIndex];
						connection.ItemName = items[i].ItemName;
						connection.ItemPath =items[i].ItemPath;
						connection.Server = items[i].ServerUrl; 
						connection.ItemType = items[i].DataType;
						connection.ItemAccessRights = items[i].AccessRights;
						if(pointedRowIndex >= m_Connections.Count - 1)
						{
							SetConnectionDefaults(m_Connections[m_Connections.Count - 1]);
							//Add new connection
							m_Connections.Add(this.NewConnection());
						}
						// Let the last connection be the new one
						if(i != items.Length -1)
						{
							pointedRowIndex++;
						}
					}
				} 
			}

			// Check last row.
			if(pointedRowIndex >= m_Connections.Count - 1)
			{
				// Reached when a tree node is dropped on the placeholder, which the node branch
				// does not extend. After the item branch, the new placeholder already exists, so
				// the test before this line is false.
				SetConnectionDefaults(m_Connections[m_Connections.Count - 1]);
				//Add new connection
				m_Connections.Add(this.NewConnection());
			}
			
			// Redraws and clears the drag flag, since no drag-leave event follows a drop.
			RefreshDataGrid();
			m_Draggin = false;
		}

		private void controlsTreeView_ReadOnlyPropertiesChanged(bool showReadOnlyProperties, EventArgs args)
		{
			m_ShowReadOnlyProperties = showReadOnlyProperties;
		}

		/// <summary>
		/// Saved by Closing and used by every later GetTypeProperties call.
		/// </summary>
		private void controlsTreeView_IterationDepthChanged(int newIterationDepth, EventArgs args)
		{
			m_IterationDepth = newIterationDepth;
		}

		/// <summary>
		/// Connections from NewConnection subscribe when created; this loop covers those loaded by
		/// Deserialize and runs at most once per form.
		/// </summary>
		private void ConnectConnectionEventhandler()
		{
			// This method is a workaround, because we only have access to connectionContainer after calling Export() method.
			if(!m_ConnectionEventHandlerConnected)
			{
				foreach(Connection connection in m_Connections)
				{
					connection.PropertyChanged += new Connection.PropertyChange(this.connection_PropertyChanged);
				}
				m_ConnectionEventHandlerConnected = true;
			}
		}

		/// <summary>
		/// -1 marks an unset update rate; filling it in counts as an edit.
		/// </summary>
		private void SetConnectionDefaults(Connection connection)
		{
			if(connection.UpdateRate == -1)
			{
				m_IsDirty = true;
				this.buttonApply.Enabled = true;
				connection.UpdateRate = m_DefaultUpdateRate;
			}
		}

		/// <summary>
		/// Returns false while the placeholder row still looks blank: every text field is empty or
		/// equal to its column's hint text, and no direction is set. Otherwise the row is treated
		/// as a real connection, its direction is set to READ, and the form is marked dirty.
		/// </summary>
		private bool LastConnectionModified()
		{
			Connection connection = m_Connections[m_Connections.Count-1];
			
			// The fictive connection must be defined first to be modified.
			if((connection.ControlName.Length == 0 || connection.ControlName == "Select a control.")
				&& (connection.PropertyName.Length == 0 || connection.PropertyName == "Select a property.")
				&& (connection.ItemName.Length == 0 || connection.ItemName == "Drop or type an item ID.")
				&& (connection.Server.Length == 0 || connection.Server == "Drop an item or type an url.")
				&& connection.Direction == Direction.NOTDEFINED)
			{
				return false;
			}

			connection.Direction = Direction.READ;

			m_IsDirty = true;
			this.buttonApply.Enabled = true;
			return true;
		}

		/// <summary>
		/// Re-adding the table style makes the grid rebuild its rows from the current contents of
		/// m_Connections. The current cell is saved first and restored after, so an insert keeps
		/// the user's position; a negative row or column is not saved, leaving the earlier cell in
		/// place.
		/// </summary>
		private void RefreshDataGrid()
		{
			//Avoid empty dataset which can crash alot of code.
			if(dataGrid.CurrentCell.RowNumber >= 0 && dataGrid.CurrentCell.ColumnNumber >= 0)
			{
				m_LastSelectedCell = dataGrid.CurrentCell;
			}

			dataGrid.TableStyles.Clear();
			dataGrid.TableStyles.Add(m_ArgsTable);
			dataGrid.CurrentCell = m_LastSelectedCell;
		}

		#endregion Dummy Event Handlers

		#region Event Handlers

		/// <summary>
		/// Opens the settings dialog on a clone of the current row's connection, so cancelling
		/// leaves the row untouched. On OK, only the focus option, update rate and triggers are
		/// copied back, and the form is marked dirty.
		/// </summary>
		private void dlgColumn_ButtonClicked(object sender, System.EventArgs args)
		{         
			// Setup dialog and traslate values into dialog
			Connection connection = m_Connections[dataGrid.CurrentCell.RowNumber];
			m_ConnectionSettingsDialog.Connection = connection.Clone() as Connection;

			// Read and change data from/in dialog
			DialogResult result = m_ConnectionSettingsDialog.OpenDialog();

			if(result == DialogResult.OK)
			{
				m_IsDirty = true;
				this.buttonApply.Enabled = true;

				// Lets take the values from the dialog and update the connection.
				connection.DisableDataChangeOnFocus = m_ConnectionSettingsDialog.Connection.DisableDataChangeOnFocus;
				connection.UpdateRate = m_ConnectionSettingsDialog.Connection.UpdateRate;
				connection.Triggers = m_ConnectionSettingsDialog.Connection.Triggers;
				dataGrid.Refresh();
			}       
		}

		/// <summary>
		/// Every connection made in this form is subscribed to PropertyChanged and counts as an
		/// edit, each new placeholder included.
		/// </summary>
		private Connection NewConnection()
		{
			m_IsDirty = true;
			this.buttonApply.Enabled = true;

			Connection connection = new Connection();
			connection.PropertyChanged += new Connection.PropertyChange(connection_PropertyChanged);
			return connection;
		}

		/// <summary>
		/// Any field change marks the form dirty and fills in an unset update rate.
		/// </summary>
		private void connection_PropertyChanged(Connection connection, EventArgs args)
		{
			m_IsDirty = true;
			this.buttonApply.Enabled = true;
			SetConnectionDefaults(connection);
		}
	
		#endregion

		#region Handle form close

		/// <summary>
		/// Disconnects the item browser's servers, writes the layout file, then asks about unsaved
		/// edits. The root element is cleared and rebuilt: Size is always written, while
		/// ControlTree is rewritten from the tree view on OK and otherwise the previously loaded
		/// element is put back. The file is saved before the prompt, so the layout is kept even
		/// when closing is cancelled.
		/// </summary>
		private void ConfigurationForm_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Needed to disconnect AE-server.
			itemBrowserControl.ItemBrowser.DisconnectAll();

			// Lets first try to collect clients own controls (if any). This allows 3rd party developer to scan new controls.
			if(m_SaveIsPossible)
			{
				XmlElement clientControlTree = null;
				// Kept aside before RemoveAll so a close without OK can restore the earlier tree
				// settings.
				clientControlTree = m_PersistentDoc.DocumentElement.SelectSingleNode(m_XmlNodeControlTree) as XmlElement;
				m_PersistentDoc.DocumentElement.RemoveAll();

				// Size
				XmlElement size = m_PersistentDoc.CreateElement(m_XmlNodeSize);
				if(this.WindowState == FormWindowState.Maximized)
				{
					size.SetAttribute(m_XmlAttrMaximized, bool.TrueString.ToLower());
					// Returning to normal state first makes the width, height and location below
					// the restored bounds rather than the maximized ones.
					this.WindowState = FormWindowState.Normal;
				} else 
				{
					size.SetAttribute(m_XmlAttrMaximized, bool.FalseString.ToLower());
				}


				m_PersistentDoc.DocumentElement.AppendChild(size);
				size.SetAttribute(m_XmlAttrWidth, this.Width.ToString());
				size.SetAttribute(m_XmlAttrHeight, this.Height.ToString());
				size.SetAttribute(m_XmlAttrLocationX, this.Location.X.ToString());
				size.SetAttribute(m_XmlAttrLocationY, this.Location.Y.ToString());
				size.SetAttribute(m_XmlAttrBrowserHeight, panelBrowser.Height.ToString());
				size.SetAttribute(m_XmlAttrLeftBrowserWidth, this.itemBrowserControl.Width.ToString());
				
				size.SetAttribute(m_XmlIsActiveColumnWith, m_ArgsTable.GridColumnStyles[COLACTIVE].Width.ToString());
				size.SetAttribute(m_XmlServerColumnWith, m_ArgsTable.GridColumnStyles[COLSERVER].Width.ToString());
				size.SetAttribute(m_XmlItemColumnWith, m_ArgsTable.GridColumnStyles[COLITEMID].Width.ToString());
				size.SetAttribute(m_XmlDirColumnWith, m_ArgsTable.GridColumnStyles[COLDIRECTION].Width.ToString());
				size.SetAttribute(m_XmlControlColumnWith, m_ArgsTable.GridColumnStyles[COLCONTROL].Width.ToString());
				size.SetAttribute(m_XmlPropColumnWith, m_ArgsTable.GridColumnStyles[COLPROPERTY].Width.ToString());
				size.SetAttribute(m_XmlDlgColumnWith, m_ArgsTable.GridColumnStyles[COLSETTINGS].Width.ToString());

				// If Ok-press save control tree.
				if(this.DialogResult == System.Windows.Forms.DialogResult.OK)
				{
					// Create Controltree node
					XmlElement controlTree = m_PersistentDoc.CreateElement(m_XmlNodeControlTree);
					m_PersistentDoc.DocumentElement.AppendChild(controlTree);
					controlTree.SetAttribute(m_XmlAttrControlsCurrentEntry, controlsTreeView.CurrentComboEntry);
					controlTree.SetAttribute(m_XmlAttrIterationDepth, m_IterationDepth.ToString());
					controlTree.SetAttribute(m_XmlAttrReadOnlyProperties, m_ShowReadOnlyProperties.ToString().ToLower());
					Type[] types = controlsTreeView.FilterDialog.Types;
					foreach(Type type in types)
					{
						XmlElement filter = m_PersistentDoc.CreateElement(m_XmlNodeFilter);
						controlTree.AppendChild(filter);
						// Saved as full type names; LoadPersistentFile resolves them with
						// Type.GetType and skips names it cannot resolve.
						filter.SetAttribute(m_XmlAttrFilter, type.FullName);
					}

				} else 
				{
					// Restore control tree.
					// If clientControlTree = null we can won't restore because we will have invalid controlentries.
					if(clientControlTree != null) m_PersistentDoc.DocumentElement.AppendChild(clientControlTree);
				}
			}

			SavePersistentFile();

			// The ControlTree choice above is already made, so Yes serializes the connections
			// through the OK path without writing tree settings; No closes as cancelled, and
			// Cancel keeps the form open.
			if(m_IsDirty)
			{
				DialogResult dr = MessageBox.Show(m_CancelMessage, m_CancelHeadline, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning); 
				if(dr == DialogResult.Yes)
				{
					this.buttonOK_Click(sender, e);
				} else if(dr == DialogResult.No)
				{
					this.DialogResult = DialogResult.Cancel;
				} else 
				{
					e.Cancel = true;
				}
			}
		}

		#endregion

		#region Persistent File Handling

		/// <summary>
		/// Overwrites the whole file in UTF-8 with the current document; does nothing when no
		/// candidate folder worked.
		/// </summary>
		private void SavePersistentFile()
		{
			if(this.m_SaveIsPossible)
			{
				StreamWriter sw = new StreamWriter(m_PersistentFile, false, System.Text.Encoding.UTF8);       
				m_PersistentDoc.Save(sw);
				sw.Close();
			}
		}	

		/// <summary>
		/// Tries the startup, application data and temp folders in that order; the first file that
		/// loads, or can be created when missing, becomes m_PersistentFile. It then restores window
		/// bounds, splitter sizes, column widths, maximized state and the tree view settings, and
		/// builds the control tree. A parse error in any attribute jumps to the catch, which moves
		/// the form to 0,0 and skips every later step, CreateControlTreeView included.
		/// </summary>
		private void LoadPersistentFile()
		{		
			// Primary filepath.
			m_PersistentFile = Path.Combine(Application.StartupPath, m_PersistentFileName);
			bool saveFile = LoadPersistentFile(m_PersistentFile);
			if(!saveFile)
			{
				// Secondary filepath, this path should always be avaliable.
				string path = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData);
				m_PersistentFile = Path.Combine(path, m_PersistentFileName);
				saveFile = LoadPersistentFile(m_PersistentFile);
			}
			if(!saveFile)
			{
				// Last resort, create the file in temporary path.
				string path = Path.GetTempPath();
				m_PersistentFile = Path.Combine(path, m_PersistentFileName);
				saveFile = LoadPersistentFile(m_PersistentFile);
			}

			// If we can't create the file we have to do without load/save.
			m_SaveIsPossible = saveFile;

			if(m_SaveIsPossible)
			{
				// Load control tree and size.
				try
				{
					XmlElement size = null;
					size = m_PersistentDoc.DocumentElement.SelectSingleNode(m_XmlNodeSize) as XmlElement;
					bool maximized = false;
					if(size != null)
					{
						String maximizedString = size.GetAttribute(m_XmlAttrMaximized);
						maximized = bool.Parse(maximizedString);
						string width = size.GetAttribute(m_XmlAttrWidth);
						string height = size.GetAttribute(m_XmlAttrHeight);
						String locationX = size.GetAttribute(m_XmlAttrLocationX);
						String locationY = size.GetAttribute(m_XmlAttrLocationY);
						
						// Bounds are applied only as a full set; StartPosition Manual keeps the
						// given location in place of centring over the parent.
						if(height != null && height.Length > 0 &&
							width != null && width.Length > 0 &&
							locationX != null && locationX.Length > 0 &&
							locationY != null && locationY.Length > 0 )
						{
							this.Width = int.Parse(width);
							this.Height = int.Parse(height);
							this.StartPosition = FormStartPosition.Manual;
							this.Location = new Point(int.Parse(locationX), int.Parse(locationY));
						}

						string leftBrowserWidth = size.GetAttribute(m_XmlAttrLeftBrowserWidth);
						string browserHeight = size.GetAttribute(m_XmlAttrBrowserHeight);
						if(leftBrowserWidth != null && leftBrowserWidth.Length > 0 &&
							browserHeight != null && browserHeight.Length > 0)
						{
							panelBrowser.Height = int.Parse(browserHeight);
							this.itemBrowserControl.Width = int.Parse(leftBrowserWidth);
						}

						String isActiveColumnWith  = size.GetAttribute(m_XmlIsActiveColumnWith);
						String serverColumnWith    = size.GetAttribute(m_XmlServerColumnWith);
						String itemColumnWith      = size.GetAttribute(m_XmlItemColumnWith);
						String dirColumnWith       = size.GetAttribute(m_XmlDirColumnWith);
						String controlColumnWith   = size.GetAttribute(m_XmlControlColumnWith);
						String propColumnWith      = size.GetAttribute(m_XmlPropColumnWith);
						String settingsColumnWith  = size.GetAttribute(m_XmlDlgColumnWith);
						// All seven widths must be present; otherwise none is taken and
						// CreateDataGrid computes them.
						if(isActiveColumnWith != null && isActiveColumnWith.Length > 0 &&
							serverColumnWith != null && serverColumnWith.Length > 0 &&
							itemColumnWith != null && itemColumnWith.Length > 0 &&
							dirColumnWith != null && dirColumnWith.Length > 0 &&
							controlColumnWith != null && controlColumnWith.Length > 0 &&
							settingsColumnWith != null && settingsColumnWith.Length > 0 &&
							propColumnWith != null && propColumnWith.Length > 0)
						{
							this.m_isActiveColumnWith = int.Parse(isActiveColumnWith);
							this.m_serverColumnWith = int.Parse(serverColumnWith);
							this.m_itemColumnWith = int.Parse(itemColumnWith);
							this.m_dirColumnWith = int.Parse(dirColumnWith);
							this.m_controlColumnWith = int.Parse(controlColumnWith);
							this.m_propColumnWith = int.Parse(propColumnWith);
							this.m_settingsColumnWith = int.Parse(settingsColumnWith);
						}
					}

					// Bad way to restore the form.
					Screen[] monitors = Screen.AllScreens;
					// Only the top-left corner is tested, so a form whose corner lies on any
					// current screen keeps its place.
					bool result = false;
					foreach(Screen monitor in monitors)
					{
						if(monitor.Bounds.Contains(this.Location))
						{
							result = true;
							break;
						}
					}

					// Nothing found, restore to top-left on main monitor.
					if(!result)
					{
						this.Location = new Point(0,0);
					}

					// Toogle the maximize status.
					if(maximized)
					{
						this.WindowState = FormWindowState.Maximized;
					}


					// Load Controltree
					XmlElement clientControlTree = m_PersistentDoc.DocumentElement.SelectSingleNode(m_XmlNodeControlTree) as XmlElement;
					if(clientControlTree != null)
					{
						XmlNodeList filterList = clientControlTree.SelectNodes(m_XmlNodeFilter);
						ArrayList typeList = new ArrayList();
						if(filterList != null)
						{
							foreach(XmlElement filter in filterList)
							{
								string str = filter.GetAttribute(m_XmlAttrFilter);
								// Case-insensitive lookup that returns null instead of throwing. A
								// name without an assembly resolves only to types in the calling
								// assembly or the core library, and unresolved names are dropped.
								Type type = Type.GetType(str, false, true);
								if(type != null)
								{
									typeList.Add(type);
								} 
							}
							controlsTreeView.Types = typeList.ToArray(typeof(Type)) as Type[];
						}

						string controlsCurrentEntry = clientControlTree.GetAttribute(m_XmlAttrControlsCurrentEntry);
						if(controlsCurrentEntry != null && controlsCurrentEntry.Length > 0)
						{
							controlsTreeView.CurrentComboEntry = controlsCurrentEntry;
						}

						string iterationDepth = clientControlTree.GetAttribute(m_XmlAttrIterationDepth);
						if(iterationDepth != null && iterationDepth.Length > 0)
						{
							int id = int.Parse(iterationDepth);
							controlsTreeView.IterationDepth = id;
							m_IterationDepth = id;
						}

						string readOnlyProperties = clientControlTree.GetAttribute(m_XmlAttrReadOnlyProperties);
						if(readOnlyProperties != null && readOnlyProperties.Length > 0)
						{
							bool b = bool.Parse(readOnlyProperties.ToLower());
							controlsTreeView.ShowReadOnlyProperties = b;
							m_ShowReadOnlyProperties = b;
						}

						controlsTreeView.CreateControlTreeView();
					} else
					{
						// With no saved tree settings, the tree view starts with these basic value
						// types as its filter.
						controlsTreeView.Types = new Type[]{typeof(String), typeof(bool), typeof(Int16), typeof(Int32), typeof(UInt16), typeof(UInt32), typeof(double), typeof(DateTime), typeof(float), typeof(sbyte), typeof(byte), typeof(char), typeof(Int16)};
						controlsTreeView.CreateControlTreeView();
					}
				}
				catch(Exception)
				{
					// default to topleft corner.
					this.Location = new Point(0,0);
				}
			}
		}

		/// <summary>
		/// Returns whether this path can be used for loading and saving. An existing file must open
		/// for read and write and parse as XML; a missing file must be creatable. A false result
		/// sends the caller on to the next folder.
		/// </summary>
		private bool LoadPersistentFile(String file)
		{
			bool saveFile = CheckAccessRights(file);
			if(File.Exists(file))
			{
				if(saveFile)
				{
					try
					{
						// With no resolver set, external resources the file refers to are not
						// fetched during Load.
						m_PersistentDoc.XmlResolver = null;
						m_PersistentDoc.Load(file);
						saveFile = true;
					}
					catch(Exception)
					{
						saveFile = false;
					}
				}
			}
			else
			{
				try
				{
					CreateNewPersistentFile(file);
					saveFile = true;
				}
				catch(Exception)
				{
					saveFile = false;
				}
			}
			return saveFile;
		}

		/// <summary>
		/// Opens the file for read and write and closes it at once. A missing file throws
		/// FileNotFoundException, an IOException, so this returns false for it, but
		/// LoadPersistentFile uses the result only for existing files.
		/// </summary>
		private bool CheckAccessRights(String file)
		{
			try
			{
				FileStream fs =  File.Open(file, FileMode.Open, FileAccess.ReadWrite);
				fs.Close();
			}
			catch(UnauthorizedAccessException)
			{
				return false;
			}
			catch(IOException)
			{
				return false;
			}
			catch(System.Security.SecurityException)
			{
				return false;
			}
			catch(NotSupportedException)
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// Replaces the document with a lone root element and writes it, which shows the path is
		/// writable and gives Closing a DocumentElement to fill.
		/// </summary>
		private void CreateNewPersistentFile(String file)
		{
			m_PersistentDoc.RemoveAll();
			XmlElement connectorNode = m_PersistentDoc.CreateElement(m_XmlNodeConnector);
			m_PersistentDoc.AppendChild(connectorNode);

			StreamWriter sw = new StreamWriter(file, false, System.Text.Encoding.UTF8);       
			m_PersistentDoc.Save(sw);
			sw.Close();
		}

		/// <summary>
		/// Pulls the form back into the working area of its screen after a display change: the left
		/// edge is moved in, and the width or height is shrunk when the right or bottom edge sticks
		/// out. Example: a working area 1920 wide and a form at Left 1500 with Width 600 ends at
		/// 2100, so Width becomes 420.
		/// </summary>
		private void SystemEvents_DisplaySettingsChanged(object sender, EventArgs e)
		{
			// When a monitor are removed form the system only chages values when a value is off monitor.
			Rectangle bounds = Screen.GetWorkingArea(this);
			if(bounds.Left > this.Left)
			{
				this.Left = bounds.Left;
			}
			if(bounds.Right < this.Left + this.Width)
			{
				this.Width = bounds.Right - this.Left;
			}
			if(bounds.Top < this.Top)
			{
				this.Top = bounds.Top;
			}
			if(bounds.Bottom < this.Top + this.Height)
			{
				this.Height = bounds.Bottom - this.Top;
			}
		}

		#endregion

		/// <summary>
		/// Keeps the item browser at least 35 pixels narrower than the form and the area below the
		/// browser panel at least 180 pixels tall. Example: a form 550 high with a 400-pixel panel
		/// leaves 150, so the panel shrinks by 30 to 370.
		/// </summary>
		private void ConfigurationForm_SizeChanged(object sender, System.EventArgs e)
		{
			if(this.Width <= itemBrowserControl.Width + 35)
			{
				itemBrowserControl.Width = this.Width - 35;
			}
			if(this.Height - panelBrowser.Height <= 180)
			{				
				panelBrowser.Height -= 180 - (this.Height - panelBrowser.Height);
			}
		}
	}
}
