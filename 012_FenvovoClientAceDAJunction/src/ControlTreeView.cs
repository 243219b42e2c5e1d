/*
 * Builds a tree of the named controls held in a connector's component container, with each control
 * node listing its public instance properties, optionally narrowed to a set of property types.
 * CreateControlTreeView clears the tree and the caller's hashtable, then visits each component,
 * recursing into child controls through GetSubControls and adding property nodes through the
 * private GetTypeProperties, which relies on the recursive public GetTypeProperties. The hashtable
 * maps a slash-joined path of control names to the control and also guards against adding a
 * control twice. The filter dialog, the combo box and the IterationDepth and
 * ShowReadOnlyProperties setters decide which property nodes appear, and most changes to them
 * rebuild the whole tree.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using System.Reflection;

namespace Fenvovo.ClientAce.DA_Junction
{
	internal class ControlTreeView : UserControl
	{	
		/// <summary>
		/// Both strings are the combo box items and are also compared with comboBoxApplyFilter.Text
		/// to decide whether m_Types filters properties, so changing either text changes both.
		/// </summary>
		private const string m_ApplyFilter = "Apply property filter";
		private const string m_ShowAllProperties = "Show all properties";

		/// <summary>
		/// Supplied by the caller and cleared and refilled on every rebuild; keys are control paths
		/// without the trailing slash, values are the controls.
		/// </summary>
		private Hashtable m_Controls = null;
		private Control.ControlCollection m_ParentControls = null;
		/// <summary>
		/// Null means no type filter. A non-null array keeps only properties whose type equals an
		/// entry, so an empty array produces control nodes with no property nodes.
		/// </summary>
		private Type [] m_Types = new System.Type[0];
		private object m_Parent = null;
		private ClientAceDA_Junction m_Connector = null;
		private FilterDialog m_FilterDialog = null;
		/// <summary>
		/// Passed as the maximum depth with recursion starting at 1, so the default 2 lists each
		/// property plus one level of the properties of its type.
		/// </summary>
		private int m_IterationDepth = 2;
		private bool m_ShowReadOnlyProperties = false;

		private TreeView treeViewControl;
		private GroupBox groupBoxControls;
		private ToolBar toolBar;
		private ToolBarButton toolBarButtonFilter;
		private ComboBox comboBoxApplyFilter;
		private ImageList imageListControls;
		private System.ComponentModel.IContainer components;

		public delegate void IterationDepthChange(int newIterationDepth, EventArgs args);
		public delegate void ReadOnlyPropertiesChange(bool showReadOnlyProperties, EventArgs args);

		public FilterDialog FilterDialog
		{
			get 
			{ 
				return m_FilterDialog;
			}
		}

		public string CurrentComboEntry
		{
			get
			{
				return comboBoxApplyFilter.SelectedItem as string; 
			}
			set 
			{ 
				comboBoxApplyFilter.SelectedItem = value; 
			}
		}

		public TreeView TreeView
		{
			get
			{
				return treeViewControl;
			}
		}

		private Control.ControlCollection ParentControls
		{
			get
			{
				if(m_ParentControls == null && m_Parent != null)
				{
					// A Form or a UserControl, including their subclasses, is accepted; any
					// other parent leaves the collection null and it is retried on the next
					// access.
					if(m_Parent is Form)
					{
						((Form)m_Parent).CreateControl();
						m_ParentControls = ((Form)m_Parent).Controls;
					}
					else if(m_Parent is UserControl)
					{
						((UserControl)m_Parent).CreateControl();
						m_ParentControls = ((UserControl)m_Parent).Controls;
					}
				}
				return m_ParentControls;
			}
		}

		public Type[] Types
		{
			get
			{
				return m_Types;
			}
			set
			{
				// Only stores the types; the tree shows them after the next rebuild.
				m_FilterDialog.Types = value;
				m_Types = value;
			 }
		}

		public int IterationDepth
		{
			get
			{
				return m_IterationDepth;
			}
			set
			{
				// The dialog is updated even when the value is unchanged, but the tree is rebuilt
				// only on a real change. This setter does not raise IterationDepthChanged.
				m_FilterDialog.IterationDepth = value;

				if(m_IterationDepth != value)
				{
					m_IterationDepth = value;
					CreateControlTreeView();
				}
			}
		}

		public bool ShowReadOnlyProperties
		{
			get
			{
				return m_ShowReadOnlyProperties;
			}
			set
			{
				m_FilterDialog.ShowReadOnlyProperties = value;

				if(m_ShowReadOnlyProperties != value)
				{
					m_ShowReadOnlyProperties = value;
					CreateControlTreeView();
				}
			}
		}

		public event IterationDepthChange IterationDepthChanged;
		public event ReadOnlyPropertiesChange ReadOnlyPropertiesChanged;

		public ControlTreeView(Hashtable controls, object parent, ClientAceDA_Junction connector, int iterationDepth)
		{
			InitializeComponent();
			ManualInitializeComponent();

			m_IterationDepth = iterationDepth;

			// set the connectors hashtable
			m_Controls = controls;
			m_Parent = parent;
			m_Connector = connector;
			
			// get the parent control
			Control parentControl = m_Parent as Control;
			if(null != parentControl)
			{
				// The group box title uses the parent's Name when the parent is a Control,
				// otherwise a fixed label.
				groupBoxControls.Text = parentControl.Name + " Controls";
			}
			else
			{
				groupBoxControls.Text = "Controls";
			}

			// create an initial filtering dialog
			m_FilterDialog = new FilterDialog(m_Types, m_IterationDepth);

			// set up the combo and combo list for applying the filter
			comboBoxApplyFilter.Items.Add(m_ShowAllProperties);
			comboBoxApplyFilter.Items.Add(m_ApplyFilter);
			// Setting the index raises SelectedIndexChanged, which rebuilds the tree at once, so
			// m_Controls, m_Connector and m_FilterDialog must already be assigned above.
			comboBoxApplyFilter.SelectedIndex = 1;
		}
	
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ControlTreeView));
			this.imageListControls = new System.Windows.Forms.ImageList(this.components);
			// 
			// imageListControls
			// 
			this.imageListControls.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imageListControls.ImageSize = new System.Drawing.Size(16, 16);
			this.imageListControls.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListControls.ImageStream")));
			this.imageListControls.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// ControlTreeView
			// 
			this.Name = "ControlTreeView";
		}

		private void ManualInitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(ControlTreeView));
			this.treeViewControl = new System.Windows.Forms.TreeView();
			this.groupBoxControls = new System.Windows.Forms.GroupBox();
			this.comboBoxApplyFilter = new System.Windows.Forms.ComboBox();
			this.toolBar = new System.Windows.Forms.ToolBar();
			this.toolBarButtonFilter = new System.Windows.Forms.ToolBarButton();
			this.groupBoxControls.SuspendLayout();
			this.SuspendLayout();
			// 
			// treeViewControl
			// 
			this.treeViewControl.AllowDrop = true;
			this.treeViewControl.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.treeViewControl.HideSelection = false;
			this.treeViewControl.ImageList = imageListControls;
			this.treeViewControl.Location = new System.Drawing.Point(3, 42);
			this.treeViewControl.Name = "treeViewControl";
			this.treeViewControl.Size = new System.Drawing.Size(226, 196);
			this.treeViewControl.Sorted = true;
			this.treeViewControl.TabIndex = 1;
			this.treeViewControl.ItemHeight = this.treeViewControl.ItemHeight + 1;			this.treeViewControl.MouseDown += new MouseEventHandler(treeViewControl_MouseDown);
			// 
			// comboBoxApplyFilter
			// 
			this.comboBoxApplyFilter.Location = new System.Drawing.Point(32, 18);
			this.comboBoxApplyFilter.Name = "comboBoxApplyFilter";
			this.comboBoxApplyFilter.TabIndex = 0;
			this.comboBoxApplyFilter.Size = new System.Drawing.Size(190, 21);
			this.comboBoxApplyFilter.DropDownStyle = ComboBoxStyle.DropDownList; // Prevent editing of text
			this.comboBoxApplyFilter.SelectedIndexChanged += new EventHandler(comboBoxApplyFilter_SelectedIndexChanged);
			// 
			// groupBoxControls
			// 
			this.groupBoxControls.Controls.Add(this.comboBoxApplyFilter);
			this.groupBoxControls.Controls.Add(this.toolBar);
			this.groupBoxControls.Controls.Add(this.treeViewControl);
			this.groupBoxControls.Dock = System.Windows.Forms.DockStyle.Fill;
			this.groupBoxControls.Location = new System.Drawing.Point(0, 0);
			this.groupBoxControls.Name = "groupBoxControls";
			this.groupBoxControls.Size = new System.Drawing.Size(232, 240);
			this.groupBoxControls.TabIndex = 2;
			this.groupBoxControls.TabStop = false;
			this.groupBoxControls.Text = "Windows Form Controls";
			// 
			// toolBar
			// 
			this.toolBar.Buttons.AddRange(new System.Windows.Forms.ToolBarButton[] {
																					   this.toolBarButtonFilter});
			this.toolBar.Divider = false;
			this.toolBar.DropDownArrows = true;
			this.toolBar.ImageList = this.imageListControls;
			this.toolBar.Location = new System.Drawing.Point(3, 16);
			this.toolBar.Name = "toolBar";
			this.toolBar.ShowToolTips = true;
			this.toolBar.Size = new System.Drawing.Size(226, 26);
			this.toolBar.TabIndex = 2;
			this.toolBar.Wrappable = false;
			this.toolBar.ButtonClick += new System.Windows.Forms.ToolBarButtonClickEventHandler(this.toolBar_ButtonClick);
			// 
			// toolBarButtonFilter
			// 
			this.toolBarButtonFilter.ImageIndex = Resources.ICON_PROPERTIES;
			this.toolBarButtonFilter.ToolTipText = "Set filter";
			// 
			// ControlTreeView
			// 
			this.Controls.Add(this.groupBoxControls);
			this.Name = "ControlTreeView";
			this.Size = new System.Drawing.Size(232, 240);
			this.groupBoxControls.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		#endregion		
		
		/// <summary>
		/// Returns properties depth first, each name followed by the names of its nested
		/// properties. For example, property A whose type has a property B gives "A" then "A/B"
		/// when currentDepth is below iterationDepth. A null type yields an empty array.
		/// </summary>
		public PropertyData[] GetTypeProperties(Type type, string parentProperty, 
			int iterationDepth, int currentDepth)
		{
			// list holding all properties
			ArrayList properties = new ArrayList();

			// error checking to avoid crash
			if(type != null)
			{
				// get all properties of this type
				PropertyInfo[] piArray = type.GetProperties(BindingFlags.Public | BindingFlags.Instance);
				PropertyData pd = null;

				// loop through all property infos and add new data
				// objects to the array list
				for(int i=0; i<piArray.Length; i++)
				{
					// only use properties fulfilling given filter
					if(!ExcludePropertyInfo(piArray[i]))
					{
						pd = new PropertyData();
						pd.PropertyInfo = piArray[i];
	
						// The parent name is a slash-joined path, so nested names stay unique per
						// control even when two branches share a property name.
						if(null != parentProperty && parentProperty.Length > 0)
						{
							pd.PropertyName = parentProperty + "/" + piArray[i].Name;
						}
						else
						{
							pd.PropertyName = piArray[i].Name;
						}

						properties.Add(pd);

						// iteratively obtain properties of child property objects
						if(currentDepth < iterationDepth)
						{
							// Recursion is bounded only by iterationDepth; with iterationDepth 1
							// no nested properties are collected.
							PropertyData[] iterativeProperties = 
								GetTypeProperties(piArray[i].PropertyType, pd.PropertyName, iterationDepth, currentDepth + 1);
		
							foreach(PropertyData p in iterativeProperties)
							{
								properties.Add(p);
							}
						}
					}
				}				
			}

			return properties.ToArray(typeof(PropertyData)) as PropertyData[];
		}
		
		private bool ExcludePropertyInfo(PropertyInfo pi)
		{
			// Read-only properties are dropped unless m_ShowReadOnlyProperties is set; this check
			// comes before the name list.
			if(!pi.CanWrite && !m_ShowReadOnlyProperties)
			{
				return true;
			}
            
			// These names are excluded whatever their type or writability, which also stops the
			// nesting from walking into them.
			if(pi.Name == "Parent" ||
				pi.Name == "TopLevelControl" ||
				pi.Name == "Controls" ||
				pi.Name == "ImageList" ||
				pi.Name == "AccessibilityObject" ||
				pi.Name == "AccessibleRole")
			{
				return true;
			}

			return false;
		}

		/// <summary>
		/// Builds the path root first: the recursion adds ancestors before the control and stops at
		/// m_Parent or at a control with no parent. Every segment ends with '/', so callers drop
		/// the last character; controls named panel1 and button1 give "panel1/button1/".
		/// </summary>
		public void GetUniqueControlName(out string name, Control control)
		{
			name = String.Empty;

			if(control.Parent != null && control.Parent != m_Parent)
			{
				GetUniqueControlName(out name, control.Parent);
			}

			name = name + GetRealNameOfControl(control) + '/';
		}

		/// <summary>
		/// This function gets the form and all associated controls within
		/// the form and creates a treeview object that represents the 
		/// heirarchy.  It is used in conjunction with the calling form's
		/// TreeView object.
		/// </summary>
		public void CreateControlTreeView()
		{
			// Both the tree and the shared hashtable are rebuilt from scratch, so neither keeps
			// entries from an earlier build.
			this.treeViewControl.Nodes.Clear();
			this.m_Controls.Clear();

			// reset the type if show all properties was selected
			if(comboBoxApplyFilter.Text == m_ShowAllProperties)
			{
				m_Types = null;
			}
            
			foreach(IComponent component in m_Connector.Container.Components)
			{
				string componentName = "";

				// Any exception while handling one component is swallowed, and the loop moves on
				// to the next component.
				try 
				{
					Control control = null;

					try
					{
						control = component as Control;
					}
					catch
					{
						continue;
					}

					// Non-controls, unnamed controls and the parent itself get no node.
					if(control == null || 
						control.Name == null ||
						control.Name == string.Empty || 
						control == m_Parent) // no node for Form must be added
					{
						continue;
					}

					componentName = GetRealNameOfControl(control);

					// add unique control name to connector hashtable and get
					// control icon
					string controlName = null;
					GetUniqueControlName(out controlName, control);
					// Hashtable.Add throws on a duplicate key, and a nested control already
					// reached through its parent's GetSubControls would otherwise be added a
					// second time.
					if(m_Controls.ContainsKey(controlName.Substring(0, controlName.Length - 1)))
					{
						continue;
					}

					int iconIndex = Resources.GetIconIndex(control);

					// Top-level nodes are labelled with the control's real name, while the
					// hashtable key is the full path; Tag holds the control.
					TreeNode parent = new TreeNode(componentName, iconIndex, iconIndex);
					parent.Tag = control;
					treeViewControl.Nodes.Add(parent);
					m_Controls.Add(controlName.Substring(0, controlName.Length - 1), control);

					// get all subcontrols
					GetSubControls(parent, control);
        
					// get the control properties
					GetTypeProperties(parent, control.GetType(), m_Types);
				}
				catch
				{
				}
			}
		}

		private void treeViewControl_MouseDown(object sender, MouseEventArgs e)
		{
			if(e.Button == MouseButtons.Right || e.Button == MouseButtons.Left)
			{
				// GetNodeAt returns null over empty space, which clears the selection.
				TreeNode node = treeViewControl.GetNodeAt(e.X, e.Y);
				treeViewControl.SelectedNode = node;
			}
		}

		/// <summary>
		/// This is a recursive function that gets all subcontrols
		/// associated with a parent control.
		/// </summary>
		/// <param name="parent"><c>TreeNode</c> of parent control</param>
		private void GetSubControls(TreeNode parent, Control control)
		{
			// check if control has subcontrols
			foreach(Control subcontrol in control.Controls)
			{
				// bad controls in TabPage and such have an empty string name
				if(subcontrol.Name == string.Empty)
				{
					continue;
				}
			
				string realName = GetRealNameOfControl(subcontrol);
                
				// add item to connector hashtable and get control icon
				string subcontrolName = null;
				GetUniqueControlName(out subcontrolName, subcontrol);
				if(m_Controls.ContainsKey(subcontrolName.Substring(0, subcontrolName.Length - 1)))
				{
					continue;
				}

				m_Controls.Add(subcontrolName.Substring(0, subcontrolName.Length - 1), subcontrol);
				int iconIndex = Resources.GetIconIndex(subcontrol);

				// Child nodes are labelled with their full path and added at the root of the tree;
				// since the tree is Sorted, nodes appear in alphabetical order rather than
				// insertion order.
				TreeNode child = new TreeNode(subcontrolName, iconIndex, iconIndex);
				child.Tag = subcontrol;

				treeViewControl.Nodes.Add(child); 
                
				GetSubControls(child, subcontrol);            
				GetTypeProperties(child, subcontrol.GetType(), m_Types);
			}
		}

		/// <summary>
		/// Recursion starts at depth 1 with an empty parent name, so top-level property names carry
		/// no prefix.
		/// </summary>
		private void GetTypeProperties(TreeNode parent, Type givenType, Type[] types)
		{
			// get existing properties of this type
			PropertyData[] properties = GetTypeProperties(givenType, string.Empty, m_IterationDepth, 1);

			// The branch is chosen from m_Types while the loop uses the types argument; callers in
			// this class pass m_Types for it.
			if(m_Types != null)
			{
				ArrayList propertyNames;
				// a type was defined to retrieve properties of that type
				foreach(Type type in types)
				{
					// The name list is reset for each filter type, so it only stops duplicates
					// found under the same type.
					propertyNames = new ArrayList();
					for(int x=0; x<properties.Length; x++)
					{
						TreeNode node = null;
						if(properties[x].PropertyInfo.PropertyType == type)
						{
							// Types without their own icon keep the object icon; float shares the
							// double icon.
							int index = Resources.ICON_OBJECT;
							if(type == typeof(string))
							{
								index = Resources.ICON_STRING;
							}
							else if(type == typeof(bool))
							{
								index = Resources.ICON_BOOL;
							}
							else if(type == typeof(short) || type == typeof(int) || type == typeof(long))
							{
								index = Resources.ICON_INT;
							}
							else if(type == typeof(ushort) || type == typeof(uint) || type == typeof(ulong))
							{
								index = Resources.ICON_UINT;
							}
							else if(type == typeof(double))
							{
								index = Resources.ICON_DOUBLE;
							}
							else if(type == typeof(object))
							{
								index = Resources.ICON_OBJECT;
							}
							else if(type == typeof(System.DateTime))
							{
								index = Resources.ICON_DATETIME;
							}
							else if(type == typeof(decimal))
							{
								index = Resources.ICON_DECIMAL;
							}
							else if(type == typeof(char))
							{
								index = Resources.ICON_CHAR;
							}
							else if(type == typeof(float))
							{
								index = Resources.ICON_DOUBLE;
							}
                            
							if(!propertyNames.Contains(properties[x].PropertyName))
							{
								propertyNames.Add(properties[x].PropertyName);
								node = new TreeNode(properties[x].PropertyName, index, index);
								node.Tag = properties[x];
								parent.Nodes.Add(node);
							}
						}
					}
				}
			}
			else
			{
				// Every returned property gets a node, with its icon chosen from its own type.
				ArrayList propertyNames = new ArrayList();

                // no type was defined, take all
                for (int x = 0; x < properties.Length; x++)
                {
                    TreeNode node = null;
                    int index = Resources.ICON_OBJECT;
                    Type type = properties[x].PropertyInfo.PropertyType;

                    // In this branch byte and sbyte also get the char icon.
                    if (type == typeof(string)) { index = Resources.ICON_STRING; }
                    else if (type == typeof(bool)) { index = Resources.ICON_BOOL; }
                    else if (type == typeof(Int16) || type == typeof(int) || type == typeof(Int64)) { index = Resources.ICON_INT; }
                    else if (type == typeof(ushort) || type == typeof(uint) || type == typeof(ulong)) { index = Resources.ICON_UINT; }
                    else if (type == typeof(double)) { index = Resources.ICON_DOUBLE; }
                    else if (type == typeof(DateTime)) { index = Resources.ICON_DATETIME; }
                    else if (type == typeof(decimal)) { index = Resources.ICON_DECIMAL; }
                    else if (type == typeof(char) || type == typeof(byte) || type == typeof(sbyte)) { index = Resources.ICON_CHAR; }
                    else if (type == typeof(float)) { index = Resources.ICON_DOUBLE; }
                    else { index = Resources.ICON_OBJECT; }
                    
                    if (!propertyNames.Contains(properties[x].PropertyName))
                    {
                        propertyNames.Add(properties[x].PropertyName);

                        node = new TreeNode(properties[x].PropertyName, index, index);
                        node.Tag = properties[x];
                        parent.Nodes.Add(node);
                    }
                }
                
				return;
			}
		}

		private string GetRealNameOfControl(Control control)
		{
			// get the typename of the control with its ID behind it --> type + [ID]
			string typeAndID = control.ToString();
			// Keeps the text before the first "[" of ToString; when there is no "[" or it is the
			// first character, the control's Name is used instead. Spaces are then removed, so
			// "Foo Bar " becomes "FooBar".
			int stringIndex = typeAndID.IndexOf("[", 0, typeAndID.Length);

			if(stringIndex > 0)
			{
				typeAndID = typeAndID.Substring(0, stringIndex);
			}
			else
			{
				typeAndID = control.Name;
			}

			// remove blanks 
			typeAndID = typeAndID.Replace(" ", "");

			return typeAndID;
		}

		private void toolBar_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
		{
			// the filter button was pressed
			if(e.Button == toolBarButtonFilter)
			{
				FilterDialog.ShowDialog();

				// The result is read after the modal dialog closes; on any result other than OK
				// nothing changes.
				if(FilterDialog.DialogResult == DialogResult.OK)
				{
					// The chosen types are stored even when no rebuild follows, so they apply at
					// the next rebuild.
					m_Types = FilterDialog.Types;

					// only rebuild the tree view if the combo entry was previously
					// applying filter or if the iteration depth was changed
					if(comboBoxApplyFilter.Text == m_ApplyFilter || 
						m_IterationDepth != FilterDialog.IterationDepth || 
						m_ShowReadOnlyProperties != FilterDialog.ShowReadOnlyProperties)
					{
						if(m_IterationDepth != FilterDialog.IterationDepth)
						{
							// The event is raised before the field is updated, so handlers reading
							// IterationDepth still see the old depth.
							OnIterationDepthChanged(FilterDialog.IterationDepth, EventArgs.Empty);
							m_IterationDepth = FilterDialog.IterationDepth;
						}

						if(m_ShowReadOnlyProperties != FilterDialog.ShowReadOnlyProperties)
						{
							// As with the depth, handlers see the old ShowReadOnlyProperties value
							// while this event runs.
							OnReadOnlyPropertiesChanged(FilterDialog.ShowReadOnlyProperties, EventArgs.Empty);
							m_ShowReadOnlyProperties = FilterDialog.ShowReadOnlyProperties;
						}

						CreateControlTreeView();
					}
				}
			}
		}

		private void comboBoxApplyFilter_SelectedIndexChanged(object sender, EventArgs e)
		{
			// reset the types and obtain all properties if show all was selected
			if(comboBoxApplyFilter.Text == m_ShowAllProperties)
			{
				m_Types = null;
			}
			else
			{
				m_Types = FilterDialog.Types;
			}

			// Every combo change rebuilds the tree, including the one raised from the constructor.
			CreateControlTreeView();
		}

		/// <summary>
		/// Raised from the filter button handler when the dialog returns a different depth; the
		/// setter does not raise it.
		/// </summary>
		public void OnIterationDepthChanged(int newIterationDepth, EventArgs args)
		{
			if(IterationDepthChanged != null)
			{
				IterationDepthChanged(newIterationDepth, args);
			}
		}

		/// <summary>
		/// Raised only from the filter button handler when the dialog's read-only choice differs
		/// from the current one.
		/// </summary>
		public void OnReadOnlyPropertiesChanged(bool showReadOnlyProperties, EventArgs args)
		{
			if(ReadOnlyPropertiesChanged != null)
			{
				ReadOnlyPropertiesChanged(showReadOnlyProperties, args);
			}
		}
	}
}
