/*
 * Edits the settings of one Connection in a modal dialog: an update rate, a flag that turns off
 * data change while a control has focus, and a list of triggers, each tying a control path to an
 * event and, for key events, a key condition. The constructor walks the controls of the object
 * passed in, fills a tree view with controls and their usable events, and records each control
 * under a slash-separated path in a hashtable that also feeds the grid's control combo box. The
 * trigger grid is bound to the connection's trigger list and always keeps one blank trailing row:
 * it is added when the grid is built, appended again whenever the last row is used, and removed by
 * OK or Cancel. Tree double-clicks and drag-and-drop fill grid rows, while cell changes reload the
 * event and condition combo boxes for the selected row. Create the dialog, assign Connection, then
 * call OpenDialog; the value and checkbox handlers write straight into the connection.
 */
namespace Fenvovo.ClientAce.DA_Junction
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Reflection;

	/// <summary>
	/// Summary description for ConnectionSettingsDialog.
	/// </summary>
	internal class ConnectionSettingsDialog : System.Windows.Forms.Form
	{
		#region members
		/// <summary>
		/// First entry placed in the condition combo box for key events, ahead of the individual
		/// key values.
		/// </summary>
		public const string AllKeys = "<All Keys>";
		/// <summary>
		/// Column indexes into both the grid and m_ArgsTable's column styles, in the order
		/// CreateDataGrid adds them.
		/// </summary>
		private const int COLCONTROL = 0;
		private const int COLEVENT = 1;
		private const int COLCONDITION = 2;
		/// <summary>
		/// Cell to restore after RefreshDataGrid re-applies the table style.
		/// </summary>
		private System.Windows.Forms.DataGridCell m_LastSelectedCell;
		private System.Windows.Forms.Button buttonOK;
		private System.Windows.Forms.Button buttonCancel;
		private System.Windows.Forms.TreeView treeViewTrigger;
		private Fenvovo.ClientAce.DA_Junction.ConnectorGrid dataGridTrigger;
		private System.Windows.Forms.Panel panelTrigger;
		private System.Windows.Forms.Splitter splitterTrigger;
		private System.Windows.Forms.TabControl tabControl;
		private System.Windows.Forms.TabPage tabPageGeneral;
		private System.Windows.Forms.TabPage tabPageTrigger;
		private System.Windows.Forms.CheckBox checkBoxDisableOnFocus;
		private System.Windows.Forms.Label labelUpdateRate;
		private System.Windows.Forms.NumericUpDown numericUpDownUpdateRate;
		private System.Windows.Forms.Button buttonHelp;
		private System.Windows.Forms.ImageList imageListControls;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		#endregion members

		#region propetie
		private Control.ControlCollection ParentControls
		{
			get
			{
				// Built once and cached. Only a Form or a UserControl, including their
				// subclasses, yields a collection; for other parent types this stays null.
				if( m_ParentControls == null && m_Parent != null )
				{
					if( m_Parent is System.Windows.Forms.Form )
					{
						m_ParentControls = ( (System.Windows.Forms.Form)m_Parent ).Controls;
					}
					else if( m_Parent is System.Windows.Forms.UserControl )
					{
						m_ParentControls = ( (System.Windows.Forms.UserControl)m_Parent ).Controls;
					}
				}
				return m_ParentControls;
			}
		}
		/// <summary>
		/// The object given to the constructor; GetUniqueControlName stops climbing parents when it
		/// reaches it.
		/// </summary>
		private object m_Parent = null;
		private System.Windows.Forms.Control.ControlCollection m_ParentControls = null;
		/// <summary>
		/// Maps each control's path (for example "panel1/button1") to the control; filled by
		/// CreateTreeView and read to resolve a trigger's ControlName.
		/// </summary>
		private Hashtable m_Controls = new Hashtable();
		private Connection m_Connection = null;
		public Connection Connection
		{
			get{ return m_Connection; }
			set
			{ 
				m_Connection = value; 
				// A negative update rate is shown as 0. Setting the spinner raises ValueChanged,
				// which writes back into m_Connection, so m_Connection is assigned first.
				if(value.UpdateRate >= 0)
					numericUpDownUpdateRate.Value = value.UpdateRate;
				else
					numericUpDownUpdateRate.Value = 0;//DefaultValue

				checkBoxDisableOnFocus.Checked = value.DisableDataChangeOnFocus;
				// The grid edits the connection's own trigger list; OpenDialog rebinds the grid to
				// it.
				m_Triggers = value.Triggers;
				dataGridTrigger.Refresh();
			}
		}
		private Triggers m_Triggers = new Triggers();
		private TriggerValidator m_Validator = new TriggerValidator();
		/// <summary>
		/// Distinct values of the Keys enumeration, built once in the constructor for the condition
		/// combo box.
		/// </summary>
		private object[] m_Keys = null;
		/// <summary>
		/// True while a drag is over the grid, so the current-cell handler does not rebuild combo
		/// boxes as the row follows the pointer.
		/// </summary>
		private bool m_Draggin = false;
		private System.Windows.Forms.DataGridTableStyle m_ArgsTable = new System.Windows.Forms.DataGridTableStyle();
		#endregion propetie

		#region method
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ConnectionSettingsDialog));
			this.buttonOK = new System.Windows.Forms.Button();
			this.buttonCancel = new System.Windows.Forms.Button();
			this.treeViewTrigger = new System.Windows.Forms.TreeView();
			this.imageListControls = new System.Windows.Forms.ImageList(this.components);
			this.dataGridTrigger = new Fenvovo.ClientAce.DA_Junction.ConnectorGrid();
			this.panelTrigger = new System.Windows.Forms.Panel();
			this.splitterTrigger = new System.Windows.Forms.Splitter();
			this.tabControl = new System.Windows.Forms.TabControl();
			this.tabPageGeneral = new System.Windows.Forms.TabPage();
			this.checkBoxDisableOnFocus = new System.Windows.Forms.CheckBox();
			this.tabPageTrigger = new System.Windows.Forms.TabPage();
			this.buttonHelp = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.dataGridTrigger)).BeginInit();
			this.panelTrigger.SuspendLayout();
			this.tabControl.SuspendLayout();
			this.tabPageGeneral.SuspendLayout();
			this.tabPageTrigger.SuspendLayout();
			this.SuspendLayout();
			// 
			// buttonOK
			// 
			this.buttonOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
			this.buttonOK.Location = new System.Drawing.Point(692, 404);
			this.buttonOK.Name = "buttonOK";
			this.buttonOK.TabIndex = 0;
			this.buttonOK.Text = "OK";
			this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
			// 
			// buttonCancel
			// 
			this.buttonCancel.Anchor = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right);
			this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.buttonCancel.Location = new System.Drawing.Point(772, 404);
			this.buttonCancel.Name = "buttonCancel";
			this.buttonCancel.TabIndex = 1;
			this.buttonCancel.Text = "Cancel";
			this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
			// 
			// treeViewTrigger
			// 
			this.treeViewTrigger.Dock = System.Windows.Forms.DockStyle.Left;
			this.treeViewTrigger.ImageList = this.imageListControls;
			this.treeViewTrigger.ItemHeight = 16;
			this.treeViewTrigger.Location = new System.Drawing.Point(0, 0);
			this.treeViewTrigger.Name = "treeViewTrigger";
			this.treeViewTrigger.Size = new System.Drawing.Size(254, 370);
			this.treeViewTrigger.Sorted = true;
			this.treeViewTrigger.TabIndex = 2;
			this.treeViewTrigger.DoubleClick += new System.EventHandler(this.treeView1_DoubleClick);
			this.treeViewTrigger.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.treeView1_ItemDrag);
			// 
			// imageListControls
			// 
			this.imageListControls.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageListControls.ImageSize = new System.Drawing.Size(16, 16);
			this.imageListControls.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListControls.ImageStream")));
			this.imageListControls.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// dataGridTrigger
			// 
			this.dataGridTrigger.AllowDrop = true;
			this.dataGridTrigger.CaptionText = "Triggers";
			this.dataGridTrigger.DataMember = "";
			this.dataGridTrigger.Dock = System.Windows.Forms.DockStyle.Fill;
			this.dataGridTrigger.HeaderForeColor = System.Drawing.SystemColors.ControlText;
			this.dataGridTrigger.Location = new System.Drawing.Point(257, 0);
			this.dataGridTrigger.Name = "dataGridTrigger";
			this.dataGridTrigger.Size = new System.Drawing.Size(575, 370);
			this.dataGridTrigger.TabIndex = 3;
			this.dataGridTrigger.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dataGrid1_KeyDown);
			this.dataGridTrigger.DragDrop += new System.Windows.Forms.DragEventHandler(this.dataGrid1_DragDrop);
			this.dataGridTrigger.DragOver += new System.Windows.Forms.DragEventHandler(this.dataGrid1_DragOver);
			this.dataGridTrigger.Paint += new System.Windows.Forms.PaintEventHandler(this.dataGrid1_Paint);
			this.dataGridTrigger.DragEnter += new System.Windows.Forms.DragEventHandler(this.dataGrid1_DragEnter);
			this.dataGridTrigger.CurrentCellChanged += new System.EventHandler(this.dataGrid1_CurrentCellChanged);
			this.dataGridTrigger.DragLeave += new System.EventHandler(this.dataGridTrigger_DragLeave);
			// 
			// panelTrigger
			// 
			this.panelTrigger.Controls.Add(this.dataGridTrigger);
			this.panelTrigger.Controls.Add(this.splitterTrigger);
			this.panelTrigger.Controls.Add(this.treeViewTrigger);
			this.panelTrigger.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelTrigger.Location = new System.Drawing.Point(0, 0);
			this.panelTrigger.Name = "panelTrigger";
			this.panelTrigger.Size = new System.Drawing.Size(832, 370);
			this.panelTrigger.TabIndex = 4;
			// 
			// splitterTrigger
			// 
			this.splitterTrigger.Location = new System.Drawing.Point(254, 0);
			this.splitterTrigger.Name = "splitterTrigger";
			this.splitterTrigger.Size = new System.Drawing.Size(3, 370);
			this.splitterTrigger.TabIndex = 3;
			this.splitterTrigger.TabStop = false;
			// 
			// tabControl
			// 
			this.tabControl.Anchor = (((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.tabControl.Controls.Add(this.tabPageGeneral);
			this.tabControl.Controls.Add(this.tabPageTrigger);
			this.tabControl.Location = new System.Drawing.Point(4, 4);
			this.tabControl.Name = "tabControl";
			this.tabControl.SelectedIndex = 0;
			this.tabControl.Size = new System.Drawing.Size(840, 396);
			this.tabControl.TabIndex = 5;
			// 
			// tabPageGeneral
			// 
			this.tabPageGeneral.Controls.Add(this.checkBoxDisableOnFocus);
			this.tabPageGeneral.Location = new System.Drawing.Point(4, 22);
			this.tabPageGeneral.Name = "tabPageGeneral";
			this.tabPageGeneral.Size = new System.Drawing.Size(832, 370);
			this.tabPageGeneral.TabIndex = 0;
			this.tabPageGeneral.Text = "General";
			// 
			// checkBoxDisableOnFocus
			// 
			this.checkBoxDisableOnFocus.Location = new System.Drawing.Point(12, 58);
			this.checkBoxDisableOnFocus.Name = "checkBoxDisableOnFocus";
			this.checkBoxDisableOnFocus.Size = new System.Drawing.Size(244, 24);
			this.checkBoxDisableOnFocus.TabIndex = 1;
			this.checkBoxDisableOnFocus.Text = "Disable datachange while control has focus.";
			this.checkBoxDisableOnFocus.CheckedChanged += new System.EventHandler(this.checkBoxDisableOnFocus_CheckedChanged);
			// 
			// tabPageTrigger
			// 
			this.tabPageTrigger.Controls.Add(this.panelTrigger);
			this.tabPageTrigger.Location = new System.Drawing.Point(4, 22);
			this.tabPageTrigger.Name = "tabPageTrigger";
			this.tabPageTrigger.Size = new System.Drawing.Size(832, 370);
			this.tabPageTrigger.TabIndex = 1;
			this.tabPageTrigger.Text = "Trigger";
			// 
			// buttonHelp
			// 
			this.buttonHelp.Anchor = (System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left);
			this.buttonHelp.Location = new System.Drawing.Point(4, 404);
			this.buttonHelp.Name = "buttonHelp";
			this.buttonHelp.TabIndex = 6;
			this.buttonHelp.Text = "Help";
			this.buttonHelp.Click += new System.EventHandler(this.buttonHelp_Click);
			// 
			// ConnectionSettingsDialog
			// 
			this.AcceptButton = this.buttonOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.buttonCancel;
			this.ClientSize = new System.Drawing.Size(848, 429);
			this.ControlBox = false;
			this.Controls.Add(this.buttonHelp);
			this.Controls.Add(this.tabControl);
			this.Controls.Add(this.buttonCancel);
			this.Controls.Add(this.buttonOK);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximumSize = new System.Drawing.Size(856, 456);
			this.MinimumSize = new System.Drawing.Size(700, 350);
			this.Name = "ConnectionSettingsDialog";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Connection Settings";
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.ConnectionSettingsDialog_HelpRequested);
			((System.ComponentModel.ISupportInitialize)(this.dataGridTrigger)).EndInit();
			this.panelTrigger.ResumeLayout(false);
			this.tabControl.ResumeLayout(false);
			this.tabPageGeneral.ResumeLayout(false);
			this.tabPageTrigger.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		/// <param name="parent">Parent is the object passed to the constructor NOT the window parent</param>
		public ConnectionSettingsDialog(object parent)
		{
			//
			// Required for Windows Form Designer support
			//
			this.labelUpdateRate = new System.Windows.Forms.Label();
			// These two controls are created here, before InitializeComponent, and added to the
			// General tab after it.
			this.numericUpDownUpdateRate = new System.Windows.Forms.NumericUpDown();
			// 
			// labelUpdateRate
			//
			this.labelUpdateRate.Location = new System.Drawing.Point(6, 18);
			this.labelUpdateRate.Name = "labelUpdateRate";
			this.labelUpdateRate.Size = new System.Drawing.Size(100, 18);
			this.labelUpdateRate.TabIndex = 2;
			this.labelUpdateRate.Text = "Update Rate [ms]:";
			//
			// numericUpDownUpdateRate
			//
			this.numericUpDownUpdateRate.Increment = new System.Decimal(new int[] {
																					   50,
																					   0,
																					   0,
																					   0});
			// The decimal built from {50,0,0,0} is 50, so the arrows step by 50 ms; the maximum
			// below is int.MaxValue.
			this.numericUpDownUpdateRate.Location = new System.Drawing.Point(114, 16);
			this.numericUpDownUpdateRate.Maximum = new System.Decimal(new int[] {
																					2147483647,
																					0,
																					0,
																					0});
			this.numericUpDownUpdateRate.Name = "numericUpDownUpdateRate";
			this.numericUpDownUpdateRate.TabIndex = 3;
			this.numericUpDownUpdateRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.numericUpDownUpdateRate.ValueChanged += new System.EventHandler(this.numericUpDownUpdateRate_ValueChanged);

			((System.ComponentModel.ISupportInitialize)(this.numericUpDownUpdateRate)).BeginInit();
			InitializeComponent();
			this.tabPageGeneral.Controls.Add(this.numericUpDownUpdateRate);
			this.tabPageGeneral.Controls.Add(this.labelUpdateRate);

			((System.ComponentModel.ISupportInitialize)(this.numericUpDownUpdateRate)).EndInit();


			// Raises the designer's item height of 16 to 17.
			this.treeViewTrigger.ItemHeight = this.treeViewTrigger.ItemHeight = this.treeViewTrigger.ItemHeight + 1;
			
			ArrayList allKeys = new ArrayList();
			ArrayList keys = new ArrayList();
			// Enum.GetValues returns one entry per name, so names that share a value appear more
			// than once; the loop keeps the first of each value, since ArrayList.Contains compares
			// boxed enum values by value.
			allKeys.AddRange(Enum.GetValues(typeof(Keys)));

			foreach(object key in allKeys)
			{
				if(!keys.Contains(key))
					keys.Add(key);
			}

			m_Keys = new object[keys.Count];
			for(int i = 0;i < keys.Count; i++)
			{
				m_Keys[i] = keys[i];

			}
			// The parent must be set before CreateTreeView, which reads it through ParentControls,
			// and the tree must be built before CreateDataGrid, which copies m_Controls keys into
			// the control combo box.
			m_Parent = parent;

			CreateTreeView();
			CreateDataGrid();

			this.dataGridTrigger.RowRemoved += new Fenvovo.ClientAce.DA_Junction.ConnectorGrid.RemoveRowEventHandler(this.dataGridTrigger_RowRemoved);
			this.dataGridTrigger.MouseDown += new System.Windows.Forms.MouseEventHandler(this.dataGridTrigger_MouseDown);
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
					components.Dispose();
			
			}
			base.Dispose( disposing );
			
		}
		private void CreateTreeView()
		{
			
			string name = string.Empty;
			int index;
			TreeNode newNode;
			// Each top-level control becomes a root node named by GetRealNameOfControl; an empty
			// name ends the whole walk, so later controls get no nodes.
			foreach(Control control in this.ParentControls)
			{
				name = GetRealNameOfControl(control);
				if(name == null || name == string.Empty)
				{
					return;
				}
				index = Resources.GetIconIndex(control);
				newNode = new TreeNode(name, index, index);
				newNode.Tag = control;
				this.treeViewTrigger.Nodes.Add(newNode);

				// Children are added and keyed before the control itself is put into m_Controls.
				GetSubControls(control);
				GetEvents(newNode, control);
                
				name = null;
				GetUniqueControlName(out name, control);
				// For a direct child of the parent object the path is just its name plus "/", so
				// stripping the last character leaves the bare name. Hashtable.Add throws if the
				// same path is already present.
				m_Controls.Add(name.Substring(0, name.Length - 1), control);
			}
		}
		private string GetRealNameOfControl(Control control)
		{
			string typeAndID = control.ToString();
			
			// Only a '[' after the first character cuts the text; for example "abc [1]" becomes
			// "abc". Without one the control's Name is used, and spaces are then removed either
			// way.
			int find = typeAndID.IndexOf("[", 0, typeAndID.Length);
			if(find>0)
			{
				typeAndID = typeAndID.Substring(0, find);
			}
			else
			{
				typeAndID = control.Name;
			}
			typeAndID = typeAndID.Replace(" ", "");
			return typeAndID;
		}
		/// <param name="control"></param>
		private void GetSubControls(Control control)
		{
			string name;
			int index;
			TreeNode newNode;
			// Every descendant is added as a root-level node named by its full path, not nested
			// under its parent's node. An unnamed child ends this level of the walk, skipping its
			// remaining siblings.
			foreach(Control c in control.Controls)
			{
				if(c.Name == null || c.Name == string.Empty)
				{
					return;
				}
				name = null;
				GetUniqueControlName(out name, c);
				name = name.Substring(0, name.Length - 1);

				index = Resources.GetIconIndex(c);
				newNode = new TreeNode(name, index, index);
				newNode.Tag = c;
				this.treeViewTrigger.Nodes.Add(newNode);

				GetSubControls(c);
				GetEvents(newNode, c);
			
				
				m_Controls.Add(name, c);
			}
		}
		private void CreateDataGrid()
		{
			// MappingName must match the list name the grid reports for m_Triggers so this style
			// is applied.
			m_ArgsTable.MappingName = "Triggers";
			// The text given here ("Select a control.", "Select an event.") is what LastRowEmtpy
			// treats as an unset cell.
			DataGridComboBoxColumn controlName = new DataGridComboBoxColumn(150, "", 
				"Select a control.", System.Drawing.Color.Blue, true);
			controlName.MappingName = "ControlName";
			controlName.HeaderText = "ControlName";
			controlName.comboBox.Parent = this;
			controlName.comboBox.DisplayMember = "ControlName";
			controlName.comboBox.ValueMember = "ControlName";
			foreach(string key in m_Controls.Keys)
			{
				controlName.comboBox.Items.Add(key);
			}

			// Event and condition items are left empty here; dataGrid1_CurrentCellChanged fills
			// them for the selected row.
			DataGridComboBoxColumn eventColumn = new DataGridComboBoxColumn(100, "", 
					"Select an event.", System.Drawing.Color.Blue, true);
			eventColumn.MappingName = "Event";
			eventColumn.HeaderText = "Event";
			eventColumn.comboBox.Parent = this;
			eventColumn.comboBox.DisplayMember = "Event";
			eventColumn.comboBox.ValueMember = "Event";

			DataGridComboBoxColumn condtionColumn = new DataGridComboBoxColumn(100, "", 
					"", System.Drawing.Color.Blue, true);
			condtionColumn.MappingName = "Condition";
			condtionColumn.HeaderText = "Condition";
			condtionColumn.comboBox.Parent = this;
			condtionColumn.comboBox.DisplayMember = "Condition";
			condtionColumn.comboBox.ValueMember = "Condition";

			m_ArgsTable.GridColumnStyles.Clear();
			m_ArgsTable.GridColumnStyles.Add(controlName);
			m_ArgsTable.GridColumnStyles.Add(eventColumn);
			m_ArgsTable.GridColumnStyles.Add(condtionColumn);

			// Splits the grid's width less the row header evenly; with a width of 575 and a
			// 35-pixel header each column gets (575-35)/3-1 = 179.
			controlName.Width = eventColumn.Width = condtionColumn.Width = (dataGridTrigger.Width-dataGridTrigger.RowHeaderWidth)/3 -1;

			// Adds the blank trailing row that the OK and Cancel handlers remove again; each call
			// to this method adds one.
			m_Triggers.Add(new Trigger());
			this.dataGridTrigger.TableStyles.Clear();
			this.dataGridTrigger.TableStyles.Add(m_ArgsTable);
			this.dataGridTrigger.DataBindings.Clear();
			this.dataGridTrigger.SetDataBinding(m_Triggers, "");
		}
		private void RefreshDataGrid()
		{
			// If the current row now lies past the end (after removals), it moves to the last row
			// and m_LastSelectedCell keeps its earlier value; otherwise the current cell is
			// remembered when it is a real cell.
			if(this.dataGridTrigger.CurrentCell.RowNumber >= m_Triggers.Count)
			{
				this.dataGridTrigger.CurrentCell = new DataGridCell(m_Triggers.Count-1, this.dataGridTrigger.CurrentCell.ColumnNumber);
			}
			else if(this.dataGridTrigger.CurrentCell.RowNumber >= 0)
			{
				if(this.dataGridTrigger.CurrentCell.ColumnNumber >= 0)
					m_LastSelectedCell = this.dataGridTrigger.CurrentCell;
			}
			// Re-adding the table style makes the grid pick up the changed list before the
			// remembered cell is restored.
			this.dataGridTrigger.TableStyles.Clear();
			this.dataGridTrigger.TableStyles.Add(m_ArgsTable);
			this.dataGridTrigger.CurrentCell = m_LastSelectedCell;
		}
		#endregion method

		public DialogResult OpenDialog()
		{
			// Rebuilds and rebinds the grid so it shows the list assigned through Connection, plus
			// a fresh blank row.
			CreateDataGrid();
			return ShowDialog();
		}

		#region Events

		private void buttonOK_Click(object sender, System.EventArgs e)
		{
			// Drops the blank trailing row before closing. Other edits have already gone into the
			// connection and its trigger list as they were made.
			m_Triggers.RemoveAt(m_Triggers.Count-1);
			m_Connection.UpdateRate = (int) numericUpDownUpdateRate.Value;

			this.DialogResult = DialogResult.OK;
			this.Close();
		}
		private void buttonCancel_Click(object sender, System.EventArgs e)
		{
			// Only the blank row is removed; changes already written into the connection and its
			// triggers stay.
			m_Triggers.RemoveAt(m_Triggers.Count-1);
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}
		private void buttonHelp_Click(object sender, System.EventArgs e)
		{
			// Opens the compiled help at the Connections topic; F1 also routes here.
			ChmHelper.ShowHelp(this, HelpNavigator.Topic, 
				@"ClientAce/DA_Junction_Configuration_Window.htm#Connections");
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void dataGrid1_CurrentCellChanged(object sender, System.EventArgs e)
		{
			// if the Cell changed by drag and dop dont do it
			if(m_Draggin)
				return;

			((DataGridComboBoxColumn)m_ArgsTable.GridColumnStyles[COLEVENT]).comboBox.Items.Clear();
			// The event list is rebuilt from the control whose path is in the row's first cell,
			// looked up in m_Controls.
			string[] controlEvents = null;
			string control = null;
			if(dataGridTrigger[dataGridTrigger.CurrentCell.RowNumber, COLCONTROL] != null)
			{
				control = dataGridTrigger[dataGridTrigger.CurrentCell.RowNumber, COLCONTROL].ToString();
				controlEvents = GetControlEvents((Control)m_Controls[control]);
				((DataGridComboBoxColumn)m_ArgsTable.GridColumnStyles[COLEVENT]).comboBox.Items.AddRange(controlEvents);
			}
			((DataGridComboBoxColumn)m_ArgsTable.GridColumnStyles[COLCONDITION]).comboBox.Items.Clear();
			// Key values are offered as conditions only when the row's event has a KeyEventHandler
			// type. The validator runs on the row first, before its EventInfo is read.
			if(dataGridTrigger[dataGridTrigger.CurrentCell.RowNumber, COLEVENT] != null)
			{
				Trigger trigger = m_Triggers[dataGridTrigger.CurrentCell.RowNumber];
				string error;
				TriggerState state;
				m_Validator.ValidateTrigger(trigger, out error, out state);
				if(trigger.EventInfo != null && trigger.EventInfo.EventHandlerType == typeof(System.Windows.Forms.KeyEventHandler))
				{
					((DataGridComboBoxColumn)m_ArgsTable.GridColumnStyles[COLCONDITION]).comboBox.Items.Add(AllKeys);
					((DataGridComboBoxColumn)m_ArgsTable.GridColumnStyles[COLCONDITION]).comboBox.Items.AddRange(m_Keys);
				}
			}
			// Moving onto the last row once it holds a control or event appends a new blank row,
			// so there is always one to type into.
			if(this.dataGridTrigger.CurrentCell.RowNumber+1 == m_Triggers.Count && LastRowEmtpy() == false)
			{
				m_Triggers.Add(new Trigger());
				RefreshDataGrid();
			}
			m_LastSelectedCell = dataGridTrigger.CurrentCell;
		}
		/// <summary>
		/// deletes the selected triggers
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void dataGrid1_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if(Keys.Delete == e.KeyCode)
				RemoveTrigger(sender, EventArgs.Empty);
		}

		private void RemoveTrigger(object sender, System.EventArgs e)
		{
			// Starts at Count-2 so the blank last row is never deleted; walking down keeps the
			// lower indexes valid as rows go.
			for(int i = m_Triggers.Count-2; i >= 0; i--)
			{
				if(dataGridTrigger.IsSelected(i))
				{
					m_Triggers.RemoveAt(i);
				}
			}
			RefreshDataGrid();
		}

		private void dataGridTrigger_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			DataGrid.HitTestInfo hitInfo = dataGridTrigger.HitTest(new System.Drawing.Point(e.X, e.Y));
			
			// A click outside any cell, such as on a header or empty area, reruns the cell-changed
			// logic so the combo boxes match the current row.
			if(hitInfo.Type != DataGrid.HitTestType.Cell)
			{
				dataGrid1_CurrentCellChanged(sender, e);
			}
		}


		private void dataGridTrigger_RowRemoved(object sender, int row)
		{
			bool cellChanged = false;
			// Only a row before the blank last row is removed. If the current row is the last one
			// it is moved up first.
			if(row < m_Triggers.Count-1)
			{
				if(dataGridTrigger.CurrentRowIndex+1 == m_Triggers.Count)
				{
					dataGridTrigger.CurrentRowIndex -= 1;
				}
				m_Triggers.RemoveAt(row);
				cellChanged = true;
			}

			// Any other selected rows, again excluding the blank last row, are removed from the
			// bottom up, moving the current row up when it is among them.
			for(int i = m_Triggers.Count-2; i >= 0; i--)
			{
				if(dataGridTrigger.IsSelected(i))
				{
					if(dataGridTrigger.CurrentRowIndex == i)
					{
							dataGridTrigger.CurrentRowIndex -= 1;
					}
					m_Triggers.RemoveAt(i);
					cellChanged = true;
				}
			}
			if(cellChanged)
				RefreshDataGrid();
		}
		private void dataGrid1_Paint(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			// Starts at the first visible row; each step moves down one row height and stops at
			// the grid's bottom or before the blank last row.
			int rowTop = dataGridTrigger.GetTopRow();
			Rectangle bounding = dataGridTrigger.GetCellBounds(rowTop, COLCONTROL);
			int cellHeight = bounding.Height+1;
			int boundTop = bounding.Top+2;

			int imageIndex = 0;
			CurrencyManager tableCurrencyManager = (CurrencyManager)BindingContext[dataGridTrigger.DataSource, dataGridTrigger.DataMember];
			string errors = null;
			for(;boundTop < dataGridTrigger.Height - cellHeight && rowTop < tableCurrencyManager.Count - 1; boundTop += cellHeight, rowTop++)
			{
				// Stores the validator's messages on the trigger as its tool tip and draws a
				// 12-pixel status icon at x = 17 in the row's first cell.
				imageIndex = IsValidTrigger(m_Triggers[rowTop], out errors);
				m_Triggers[rowTop].ToolTip = errors;
				bounding = dataGridTrigger.GetCellBounds(rowTop, COLCONTROL);
				bounding.X = 17;
				bounding.Width = 12;
				e.Graphics.DrawImage(imageListControls.Images[imageIndex], bounding);
			}
		}

		/// <param name="trigger"></param>
		/// <param name="errors"></param>
		/// <returns></returns>
		private int IsValidTrigger(Trigger trigger, out string errors)
		{
			// Resolves the control from its path when the row was typed rather than filled from
			// the tree.
			if(trigger.Control == null)
				trigger.Control = ((Control)m_Controls[trigger.ControlName]);

			TriggerState state = TriggerState.NOTDEFINED;
			m_Validator.ValidateTrigger(trigger, out errors, out state);
			int index = 0;
			// Missing or invalid elements get the bad icon; valid and every other state get the
			// good icon.
			switch(state)
			{
				case TriggerState.VALID:
					index = Resources.ICON_GOOD;
					break;
				case TriggerState.MISSINGELEMENT:
					index = Resources.ICON_BAD;
					break;
				case TriggerState.INVALIDELEMENT:
					index = Resources.ICON_BAD;
					break;
				default:
					index = Resources.ICON_GOOD;
					break;
			}

			return index;
		}
		/// <param name="parent">The Parent TreeNode</param>
		/// <param name="control">Control for the event informtion</param>
		private void GetEvents(TreeNode parent, Control control)
		{
			// Adds a child node under the control's node for each public event that IsInvalidEvent
			// does not exclude: all EventHandler and KeyEventHandler events, but of
			// MouseEventHandler events only MouseUp and MouseDown. The icon tells the three kinds
			// apart and the Tag holds the EventInfo.
			EventInfo[] info = control.GetType().GetEvents();
			TreeNode eventNode = null;
			foreach(EventInfo item in info)
			{
				if(IsInvalidEvent(item) == false)
				{
					if(item.EventHandlerType == typeof(System.EventHandler))
					{
						eventNode = new TreeNode(item.Name, Resources.ICON_EVENT, Resources.ICON_EVENT);
						eventNode.Tag = item;
						parent.Nodes.Add(eventNode);
					}
					else if(item.EventHandlerType == typeof(System.Windows.Forms.KeyEventHandler))
					{
						eventNode = new TreeNode(item.Name, Resources.ICON_EVENTKEY, Resources.ICON_EVENTKEY);
						eventNode.Tag = item;
						parent.Nodes.Add(eventNode);
					}
					else if(item.EventHandlerType == typeof(System.Windows.Forms.MouseEventHandler))
					{
						if(item.Name == "MouseUp" || item.Name == "MouseDown")
						{
							eventNode = new TreeNode(item.Name, Resources.ICON_EVENTMOUSE, Resources.ICON_EVENTMOUSE);
							eventNode.Tag = item;
							parent.Nodes.Add(eventNode);
						}
					}
				}
			}
		}

		/// <param name="info">The Eventinfo for event informtion</param>
		/// <returns>true if the Event should not be added to the Tree</returns>
		private bool IsInvalidEvent(EventInfo info)
		{
			bool notValide = false;
			// These names are dropped regardless of their handler type, both in the tree and in
			// the event combo box.
			switch(info.Name)
			{
				case "BackColorChanged":
				case "BackgroundImageChanged":
				case "BindingContextChanged":
				case "CausesValidationChanged":
				case "ContextMenuChanged":
				case "CursorChanged":
				case "Disposed":
				case "DockChanged":
				case "DragLeave":
				case "FontChanged":
				case "ForeColorChanged":
				case "HandleCreated":
				case "HandleDestroyed":
				case "ImeModeChanged":
				case "LocationChanged":
				case "MouseEnter":
				case "MouseHover":
				case "MouseLeave":
				case "Move":
				case "ParentChanged":
				case "Resize":
				case "RightToLeftChanged":
				case "SizeChanged":
				case "StyleChanged":
				case "SystemColorsChanged":
				case "TabIndexChanged":
				case "TabStopChanged":
				case "AppearanceChanged":
				case "FormatChanged":
				case "AutoSizeChanged":
				case "TextAlignChanged":
				case "AcceptsTabChanged":
				case "BorderStyleChanged":
				case "HideSelectionChanged":
				case "MultilineChanged":
					notValide = true;
					break;
			}
			return notValide;
		}
		/// <summary>
		/// Get the Supported Events of the control as a name description in a string array
		/// </summary>
		/// <param name="control">the Control selected in the datagrid</param>
		/// <returns>Supported events</returns>
		private string[] GetControlEvents(Control control)
		{
			ArrayList controlEvents = new ArrayList();
			if(control != null)
			{
				EventInfo[] info = control.GetType().GetEvents();
			
				// Applies the same filter as GetEvents, so the combo box offers the same events as
				// the tree; a null control yields an empty array.
				for(int i = 0; i < info.Length; i++)
				{
					EventInfo item = info[i];
					if(IsInvalidEvent(item) == false)
					{
						if(item.EventHandlerType == typeof(System.EventHandler) || 
							item.EventHandlerType == typeof(System.Windows.Forms.KeyEventHandler))
						{
							controlEvents.Add(item.Name);
						}
						else if(item.EventHandlerType == typeof(System.Windows.Forms.MouseEventHandler))
						{
							if(item.Name == "MouseUp" || item.Name == "MouseDown")
							{
								controlEvents.Add((info[i]).Name);
							}
						}
					}
				}
			}
			return (string[])controlEvents.ToArray(typeof(string));
		}

		/// <summary>
		/// returns true is the last row in the datagrid is empty
		/// </summary>
		/// <returns></returns>
		/// 
		private bool LastRowEmtpy()
		{
			Trigger trigger = m_Triggers[m_Triggers.Count-1];
			// The row counts as empty only when both control and event are blank or still show
			// their combo box prompt; a condition alone does not count.
			if(trigger.ControlName == string.Empty || trigger.ControlName == "Select a control.")
			{
				if(trigger.Event == string.Empty || trigger.Event == "Select an event.")
				{
					return true;
				}
			}
			return false;
		}

		private void GetUniqueControlName(out string name, Control control)
		{
			name = string.Empty;
			// Climbs parents until reaching the top or the object given to the constructor, so the
			// path is relative to it. For a button1 inside panel1 the result is "panel1/button1/";
			// callers strip the trailing slash.
			if(control.Parent != null && control.Parent != m_Parent)
				GetUniqueControlName(out name, control.Parent);
			name = name + GetRealNameOfControl(control) + "/";
		}

		#endregion events

		#region TreeView
		#region Events
		private void treeView1_DoubleClick(object sender, System.EventArgs e)
		{
			TreeNode node = treeViewTrigger.SelectedNode;
			// The Tag's runtime type deriving directly from EventInfo marks an event node; control
			// nodes hold a Control and are ignored here.
			if(node != null && node.Tag != null && node.Tag.GetType().BaseType == typeof(System.Reflection.EventInfo))
			{
				Control control = (Control)(node.Parent.Tag);
				EventInfo eventInfo = (EventInfo)node.Tag;

				// Fills the current row from the event node and its parent control node, with the
				// path as ControlName.
				m_Triggers[dataGridTrigger.CurrentRowIndex].Control = control;
				string name = null;
				GetUniqueControlName(out name, control);
				m_Triggers[dataGridTrigger.CurrentRowIndex].ControlName = name.Substring(0, name.Length - 1);
				m_Triggers[dataGridTrigger.CurrentRowIndex].EventInfo = eventInfo;
				m_Triggers[dataGridTrigger.CurrentRowIndex].Event = eventInfo.Name;
				// Key events start with Enter as their condition.
				if(eventInfo != null && eventInfo.EventHandlerType == typeof(System.Windows.Forms.KeyEventHandler) )
				{
					m_Triggers[dataGridTrigger.CurrentRowIndex].Condition = Keys.Enter;
				}
				// Filling the blank last row appends another, then the selection moves to the next
				// row.
				if(dataGridTrigger.CurrentRowIndex == m_Triggers.Count-1)
					m_Triggers.Add(new Trigger());
	
				dataGridTrigger.CurrentRowIndex = dataGridTrigger.CurrentRowIndex + 1;
				RefreshDataGrid();
			}
		}

		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void treeView1_ItemDrag(object sender, System.Windows.Forms.ItemDragEventArgs e)
		{
			Trigger trigger = new Trigger();

			EventInfo info;

			// An event node carries the event and its parent's control; a control node carries
			// only the control.
			info = ((TreeNode)e.Item).Tag as EventInfo;
			if(info != null)
			{
				trigger.EventInfo = info;
				trigger.Control = ((Control)((TreeNode)e.Item).Parent.Tag);
			} 
			else
			{
				Control control =  ((TreeNode)e.Item).Tag as Control;
				if(control != null)
				{
					trigger.Control = control;
				}
			}

			treeViewTrigger.DoDragDrop(trigger, DragDropEffects.All);
		}

		private void dataGrid1_DragEnter(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// Only a Trigger payload, as built by treeView1_ItemDrag, is accepted.
			Trigger trigger =  (Trigger)e.Data.GetData(typeof(Trigger));
			if(trigger == null)
			{
				e.Effect = DragDropEffects.None;
				return;
			}
			e.Effect = DragDropEffects.Copy;
		}

		private void dataGrid1_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
			m_Draggin = true;
			// The grid row under the pointer becomes current while dragging; outside any row the
			// drop is refused.
			int row = dataGridTrigger.HitTest(dataGridTrigger.PointToClient(new System.Drawing.Point(e.X, e.Y))).Row;
			if( row >= 0 )
			{
				dataGridTrigger.CurrentRowIndex = row;
				e.Effect = DragDropEffects.Copy;
			}
			else
			{
				e.Effect = DragDropEffects.None;
			}
		}

		private void dataGridTrigger_DragLeave(object sender, System.EventArgs e)
		{
			m_Draggin = false;
		}
		
		private void dataGrid1_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			int row = dataGridTrigger.HitTest(dataGridTrigger.PointToClient(new System.Drawing.Point(e.X, e.Y))).Row;
			Trigger trigger =  (Trigger)e.Data.GetData(typeof(Trigger));
			if(trigger != null)
			{
				// Copies the dragged control, path and event into the row under the pointer. A
				// control without an event clears that row's event and condition.
				Trigger newTrigger = m_Triggers[row];
				string name = null;
				GetUniqueControlName(out name, trigger.Control);
				newTrigger.Control = trigger.Control;
				newTrigger.ControlName = name.Substring(0, name.Length -1);
				if(trigger.EventInfo != null)
				{
					newTrigger.EventInfo = trigger.EventInfo;
					newTrigger.Event = trigger.EventInfo.Name;
					if(trigger.EventInfo.EventHandlerType == typeof(System.Windows.Forms.KeyEventHandler) )
					{
						newTrigger.Condition = Keys.Enter;
					}
				} 
				else 
				{
					newTrigger.EventInfo = null;
					newTrigger.Event = string.Empty;
					newTrigger.Condition = null;
				}
			}
			// Dropping on the blank last row appends a new one; m_Draggin is cleared last so the
			// refresh does not rebuild combo boxes mid-drop.
			if(row == m_Triggers.Count-1)
				m_Triggers.Add(new Trigger());
			
			RefreshDataGrid();
			m_Draggin = false;

		}



	#endregion events
	#endregion TreeView

		private void numericUpDownUpdateRate_ValueChanged(object sender, System.EventArgs e)
		{
			// Written on every change, not only on OK.
			m_Connection.UpdateRate = (int)this.numericUpDownUpdateRate.Value;
		}

		private void checkBoxDisableOnFocus_CheckedChanged(object sender, System.EventArgs e)
		{
			m_Connection.DisableDataChangeOnFocus = this.checkBoxDisableOnFocus.Checked;
		}

        /// <summary>
        /// pressing F1 at Connection settings dialog
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="hlpevent"></param>
		private void ConnectionSettingsDialog_HelpRequested(object sender, System.Windows.Forms.HelpEventArgs hlpevent)
		{
            buttonHelp_Click(sender, EventArgs.Empty);
            // Marking the request handled keeps the default F1 handling from running after the
            // help topic opens.
            hlpevent.Handled = true;
		}

	}
}
