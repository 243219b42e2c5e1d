/*
 * Places a ClientAceItemBrowser in a group box with an add-server toolbar button. A combo box
 * switches the browser between item names alone and names with access rights and data type. The
 * internal server browser is shown only while no server has been added: adding one hides it, and
 * removing the last brings it back.
 */
namespace Fenvovo.ClientAce.DA_Junction
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;

	using Fenvovo.ClientAce.BrowseControls;
	using Fenvovo.ClientAce.Base;

	internal class ItemBrowserControl : UserControl
    {
		private const string m_ShowPropertiesTrue = "Show access rights and data type";
		private const string m_ShowPropertiesFalse = "Show only item names";

		internal ClientAceItemBrowser ItemBrowser 
		{
			get { return itemBrowser; }
		}
       
		public ItemBrowserControl()
		{
			// Required for Windows Form Designer support
			InitializeComponent();
			// Must follow InitializeComponent, because the toolbar takes its images from
			// imageListControls, which is created there.
			ManualInitializeComponent();

			comboBoxShowProperties.Items.Add(m_ShowPropertiesTrue);
			comboBoxShowProperties.Items.Add(m_ShowPropertiesFalse);
			// Setting the index fires SelectedIndexChanged, which ManualInitializeComponent has
			// already wired, so the browser starts with properties shown in brackets.
			comboBoxShowProperties.SelectedIndex = 0;
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				if (components != null) 
				{
					components.Dispose();
				}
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
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Fenvovo.ClientAce.DA_Junction.ItemBrowserControl));
			this.imageListControls = new System.Windows.Forms.ImageList(this.components);
			// 
			// imageListControls
			// 
			this.imageListControls.ImageSize = new System.Drawing.Size(16, 16);
			this.imageListControls.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListControls.ImageStream")));
			this.imageListControls.TransparentColor = System.Drawing.Color.Magenta;
			// 
			// ItemBrowserControl
			// 
			this.Name = "ItemBrowserControl";
		}
		#endregion

		private void ManualInitializeComponent()
		{
			this.itemBrowser = new Fenvovo.ClientAce.BrowseControls.ClientAceItemBrowser();
			((System.ComponentModel.ISupportInitialize)(this.itemBrowser)).BeginInit();
			this.comboBoxShowProperties = new System.Windows.Forms.ComboBox();
			this.toolBar = new System.Windows.Forms.ToolBar();
			this.toolBarButtonAddServer = new System.Windows.Forms.ToolBarButton();
			this.groupBoxItemBrowser = new System.Windows.Forms.GroupBox();
			this.groupBoxItemBrowser.SuspendLayout();
			this.SuspendLayout();
			// 
			// itemBrowser
			// 
			this.itemBrowser.AllowMultipleServers = true;
			this.itemBrowser.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.itemBrowser.BrowserWidth = 236;
			this.itemBrowser.Location = new System.Drawing.Point(4, 42);
			this.itemBrowser.Name = "itemBrowser";
			this.itemBrowser.ShowAddServerMenuItem = true;
			this.itemBrowser.ShowInternalServerBrowser = true;
			this.itemBrowser.ShowItemList = false;
			this.itemBrowser.ShowItemNameAndPath = false;
			this.itemBrowser.ShowItemsInTree = true;
			this.itemBrowser.ShowPropertiesInBrackets = true;
			this.itemBrowser.ShowPropertiesInTree = false;
			this.itemBrowser.ShowPropertyList = false;
			this.itemBrowser.Size = new System.Drawing.Size(236, 220);
			this.itemBrowser.SwitchTabpages = false;
			this.itemBrowser.TabIndex = 0;
			// 
			// comboBoxShowProperties
			// 
			this.comboBoxShowProperties.Location = new System.Drawing.Point(32, 18);
			this.comboBoxShowProperties.Name = "comboBoxShowProperties";
			this.comboBoxShowProperties.Size = new System.Drawing.Size(190, 21);
			this.comboBoxShowProperties.TabIndex = 2;
			this.comboBoxShowProperties.DropDownStyle = ComboBoxStyle.DropDownList;
			this.comboBoxShowProperties.SelectedIndexChanged += new EventHandler(this.comboBoxShowProperties_SelectedIndexChanged);
			// 
			// event handlers
			//
			this.itemBrowser.ServerAdded += new Fenvovo.ClientAce.BrowseControls.ClientAceItemBrowser.ServerAddedEventHandler(this.itemBrowser_ServerAdded);
			this.itemBrowser.ServerRemoved += new Fenvovo.ClientAce.BrowseControls.ClientAceItemBrowser.ServerRemovedEventHandler(this.itemBrowser_ServerRemoved);

			// 
			// toolBar
			// 
			this.toolBar.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																						this.toolBarButtonAddServer});
			this.toolBar.Divider = false;
			this.toolBar.DropDownArrows = true;
			this.toolBar.ImageList = this.imageListControls;
			this.toolBar.Location = new System.Drawing.Point(3, 16);
			this.toolBar.Name = "toolBar";
			this.toolBar.ShowToolTips = true;
			this.toolBar.Size = new System.Drawing.Size(236, 26);
			this.toolBar.TabIndex = 1;
			this.toolBar.Wrappable = false;
			this.toolBar.ButtonClick += new ToolBarButtonClickEventHandler(this.toolBar_ButtonClick);

			// 
			// toolBarButtonAddServer
			// 
			this.toolBarButtonAddServer.ImageIndex = 3;
			this.toolBarButtonAddServer.ToolTipText = "Add server";

			// 
			// groupBoxItemBrowser
			// 
			this.groupBoxItemBrowser.Controls.Add(this.itemBrowser);
			this.groupBoxItemBrowser.Controls.Add(this.comboBoxShowProperties);
			this.groupBoxItemBrowser.Controls.Add(this.toolBar);
			this.groupBoxItemBrowser.Dock = System.Windows.Forms.DockStyle.Fill;
			this.groupBoxItemBrowser.Location = new System.Drawing.Point(0, 0);
			this.groupBoxItemBrowser.Name = "groupBoxItemBrowser";
			this.groupBoxItemBrowser.Size = new System.Drawing.Size(242, 264);
			this.groupBoxItemBrowser.TabIndex = 2;
			this.groupBoxItemBrowser.TabStop = false;
			this.groupBoxItemBrowser.Text = "OPC Items";
			// 
			// ItemBrowser
			// 
			this.Controls.Add(this.groupBoxItemBrowser);
			this.Name = "ItemBrowserControl";
			this.Size = new System.Drawing.Size(242, 264);
			this.groupBoxItemBrowser.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.itemBrowser)).EndInit();
			this.ResumeLayout(false);
		}
		
		private void itemBrowser_ServerAdded(object sender, ItemBrowserEventArgs args)
		{
			// no internal server browser
			this.itemBrowser.ShowInternalServerBrowser = false;
		}

		private void itemBrowser_ServerRemoved(object sender, ItemBrowserEventArgs args)
		{
			// Only once the count reaches zero is the internal browser shown again.
			if (args.CurrentServerCount == 0)
			{
				// internal server browser
				this.itemBrowser.ShowInternalServerBrowser = true;
			}
		}

		private void toolBar_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			if (e.Button == this.toolBarButtonAddServer)
			{
				itemBrowser.OpenInternalServerBrowser();
			}
		}

		private void comboBoxShowProperties_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// The list is DropDownList, so Text equals one of the two added strings; any choice
			// but the first turns brackets off.
			if (this.comboBoxShowProperties.Text == m_ShowPropertiesTrue)
				this.itemBrowser.ShowPropertiesInBrackets = true;
			else 
				this.itemBrowser.ShowPropertiesInBrackets = false;
		}

		#region user controls
		//button
		private System.Windows.Forms.ToolBarButton toolBarButtonAddServer;
		private System.Windows.Forms.ToolBar toolBar;
		private System.Windows.Forms.GroupBox groupBoxItemBrowser;
		private ClientAceItemBrowser itemBrowser;
		private System.Windows.Forms.ComboBox comboBoxShowProperties;
		#endregion

		#region private member
		private System.Windows.Forms.ImageList imageListControls;
        private System.ComponentModel.IContainer components;
		#endregion
    }
}
