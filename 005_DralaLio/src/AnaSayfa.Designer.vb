Partial Class AnaSayfa
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnaSayfa))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonBackup = New System.Windows.Forms.ToolStripButton()
        Me.CreateShortcut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Runtime = New System.Windows.Forms.ToolStripButton()
        Me.Development = New System.Windows.Forms.ToolStripButton()
        Me.DevelopmentRemote = New System.Windows.Forms.ToolStripButton()
        Me.Connection_Off = New System.Windows.Forms.ToolStripButton()
        Me.Connection_On = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.TagCreatorToolStripMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ScriptWriterToolStripMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.AlarmsToolStripMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ControlPanelToolStripMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MultipleScreenDesignerToolStripMenuItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OpenScreenSeç = New System.Windows.Forms.ToolStripComboBox()
        Me.OpenScreenAç = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutScreenSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyScreenSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteScreenSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteScreenSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewScreenSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrossReferanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCrossReferance = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column63 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column64 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Column32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TSDatagrid = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column62 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column46 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column55 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column56 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column57 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column58 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column59 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column60 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column61 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RuntimeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Connect_kp_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.ShutDownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.RuntimeStartBackWork = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TSDatagrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton7, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButtonBackup, Me.CreateShortcut, Me.ToolStripSeparator1, Me.ToolStripButton9, Me.ToolStripButton8, Me.ToolStripButton6, Me.ToolStripSeparator2, Me.Runtime, Me.Development, Me.DevelopmentRemote, Me.Connection_Off, Me.Connection_On, Me.ToolStripButton5, Me.TagCreatorToolStripMenuItem, Me.ScriptWriterToolStripMenuItem, Me.AlarmsToolStripMenuItem, Me.ControlPanelToolStripMenuItem, Me.ToolStripSeparator6, Me.MultipleScreenDesignerToolStripMenuItem, Me.ToolStripDropDownButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(968, 39)
        Me.ToolStrip1.TabIndex = 32
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "New Project"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton2.Text = "Open Project"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        Me.ToolStripButton7.ToolTipText = "Project Wizard"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton3.Text = "Save Project"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton4.Text = "Save As Project"
        '
        'ToolStripButtonBackup
        '
        Me.ToolStripButtonBackup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonBackup.Image = CType(resources.GetObject("ToolStripButtonBackup.Image"), System.Drawing.Image)
        Me.ToolStripButtonBackup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonBackup.Name = "ToolStripButtonBackup"
        Me.ToolStripButtonBackup.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonBackup.Text = "Create Backup"
        '
        'CreateShortcut
        '
        Me.CreateShortcut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CreateShortcut.Image = CType(resources.GetObject("CreateShortcut.Image"), System.Drawing.Image)
        Me.CreateShortcut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CreateShortcut.Name = "CreateShortcut"
        Me.CreateShortcut.Size = New System.Drawing.Size(36, 36)
        Me.CreateShortcut.Text = "Create a shortcut for this project."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton9.Text = "Help"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton8.Text = "Teaching"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton6.Text = "About"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'Runtime
        '
        Me.Runtime.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Runtime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Runtime.Image = CType(resources.GetObject("Runtime.Image"), System.Drawing.Image)
        Me.Runtime.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Runtime.Name = "Runtime"
        Me.Runtime.Size = New System.Drawing.Size(36, 36)
        Me.Runtime.Text = "Development"
        '
        'Development
        '
        Me.Development.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Development.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Development.Image = CType(resources.GetObject("Development.Image"), System.Drawing.Image)
        Me.Development.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Development.Name = "Development"
        Me.Development.Size = New System.Drawing.Size(36, 36)
        Me.Development.Text = "Runtime"
        '
        'DevelopmentRemote
        '
        Me.DevelopmentRemote.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DevelopmentRemote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DevelopmentRemote.Image = CType(resources.GetObject("DevelopmentRemote.Image"), System.Drawing.Image)
        Me.DevelopmentRemote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DevelopmentRemote.Name = "DevelopmentRemote"
        Me.DevelopmentRemote.Size = New System.Drawing.Size(36, 36)
        Me.DevelopmentRemote.Text = "Runtime (Development Continue)"
        '
        'Connection_Off
        '
        Me.Connection_Off.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Connection_Off.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Connection_Off.Image = CType(resources.GetObject("Connection_Off.Image"), System.Drawing.Image)
        Me.Connection_Off.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Connection_Off.Name = "Connection_Off"
        Me.Connection_Off.Size = New System.Drawing.Size(36, 36)
        Me.Connection_Off.Text = "Connect"
        Me.Connection_Off.Visible = False
        '
        'Connection_On
        '
        Me.Connection_On.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Connection_On.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Connection_On.Image = CType(resources.GetObject("Connection_On.Image"), System.Drawing.Image)
        Me.Connection_On.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Connection_On.Name = "Connection_On"
        Me.Connection_On.Size = New System.Drawing.Size(36, 36)
        Me.Connection_On.Text = "Disconnect"
        Me.Connection_On.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton5.Text = "Login"
        '
        'TagCreatorToolStripMenuItem
        '
        Me.TagCreatorToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TagCreatorToolStripMenuItem.Image = CType(resources.GetObject("TagCreatorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TagCreatorToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TagCreatorToolStripMenuItem.Name = "TagCreatorToolStripMenuItem"
        Me.TagCreatorToolStripMenuItem.Size = New System.Drawing.Size(36, 36)
        Me.TagCreatorToolStripMenuItem.Text = "ToolStripButton8"
        Me.TagCreatorToolStripMenuItem.ToolTipText = "Connection Manager"
        '
        'ScriptWriterToolStripMenuItem
        '
        Me.ScriptWriterToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ScriptWriterToolStripMenuItem.Image = CType(resources.GetObject("ScriptWriterToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ScriptWriterToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScriptWriterToolStripMenuItem.Name = "ScriptWriterToolStripMenuItem"
        Me.ScriptWriterToolStripMenuItem.Size = New System.Drawing.Size(36, 36)
        Me.ScriptWriterToolStripMenuItem.Text = "ToolStripButton10"
        Me.ScriptWriterToolStripMenuItem.ToolTipText = "Script Writer"
        '
        'AlarmsToolStripMenuItem
        '
        Me.AlarmsToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlarmsToolStripMenuItem.Image = CType(resources.GetObject("AlarmsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AlarmsToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlarmsToolStripMenuItem.Name = "AlarmsToolStripMenuItem"
        Me.AlarmsToolStripMenuItem.Size = New System.Drawing.Size(36, 36)
        Me.AlarmsToolStripMenuItem.Text = "ToolStripButton11"
        Me.AlarmsToolStripMenuItem.ToolTipText = "Alarm Manager"
        '
        'ControlPanelToolStripMenuItem
        '
        Me.ControlPanelToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ControlPanelToolStripMenuItem.Image = CType(resources.GetObject("ControlPanelToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ControlPanelToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ControlPanelToolStripMenuItem.Name = "ControlPanelToolStripMenuItem"
        Me.ControlPanelToolStripMenuItem.Size = New System.Drawing.Size(36, 36)
        Me.ControlPanelToolStripMenuItem.Text = "ToolStripButton12"
        Me.ControlPanelToolStripMenuItem.ToolTipText = "Control Panel"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'MultipleScreenDesignerToolStripMenuItem
        '
        Me.MultipleScreenDesignerToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MultipleScreenDesignerToolStripMenuItem.Image = CType(resources.GetObject("MultipleScreenDesignerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MultipleScreenDesignerToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MultipleScreenDesignerToolStripMenuItem.Name = "MultipleScreenDesignerToolStripMenuItem"
        Me.MultipleScreenDesignerToolStripMenuItem.Size = New System.Drawing.Size(36, 36)
        Me.MultipleScreenDesignerToolStripMenuItem.Text = "ToolStripButton14"
        Me.MultipleScreenDesignerToolStripMenuItem.ToolTipText = "Multiple Screen Designer"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenScreenSeç, Me.OpenScreenAç, Me.CutScreenSeç, Me.CopyScreenSeç, Me.PasteScreenSeç, Me.DeleteScreenSeç, Me.NewScreenSec, Me.CrossReferanceToolStripMenuItem})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(45, 36)
        Me.ToolStripDropDownButton2.Text = "Screen Designer"
        '
        'OpenScreenSeç
        '
        Me.OpenScreenSeç.DropDownHeight = 250
        Me.OpenScreenSeç.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OpenScreenSeç.DropDownWidth = 200
        Me.OpenScreenSeç.IntegralHeight = False
        Me.OpenScreenSeç.Name = "OpenScreenSeç"
        Me.OpenScreenSeç.Size = New System.Drawing.Size(140, 23)
        Me.OpenScreenSeç.ToolTipText = "Selection Screen"
        '
        'OpenScreenAç
        '
        Me.OpenScreenAç.Image = CType(resources.GetObject("OpenScreenAç.Image"), System.Drawing.Image)
        Me.OpenScreenAç.Name = "OpenScreenAç"
        Me.OpenScreenAç.Size = New System.Drawing.Size(216, 38)
        Me.OpenScreenAç.Text = "Open"
        '
        'CutScreenSeç
        '
        Me.CutScreenSeç.Image = CType(resources.GetObject("CutScreenSeç.Image"), System.Drawing.Image)
        Me.CutScreenSeç.Name = "CutScreenSeç"
        Me.CutScreenSeç.Size = New System.Drawing.Size(216, 38)
        Me.CutScreenSeç.Text = "Cut"
        '
        'CopyScreenSeç
        '
        Me.CopyScreenSeç.Image = CType(resources.GetObject("CopyScreenSeç.Image"), System.Drawing.Image)
        Me.CopyScreenSeç.Name = "CopyScreenSeç"
        Me.CopyScreenSeç.Size = New System.Drawing.Size(216, 38)
        Me.CopyScreenSeç.Text = "Copy"
        '
        'PasteScreenSeç
        '
        Me.PasteScreenSeç.Image = CType(resources.GetObject("PasteScreenSeç.Image"), System.Drawing.Image)
        Me.PasteScreenSeç.Name = "PasteScreenSeç"
        Me.PasteScreenSeç.Size = New System.Drawing.Size(216, 38)
        Me.PasteScreenSeç.Text = "Paste"
        '
        'DeleteScreenSeç
        '
        Me.DeleteScreenSeç.Image = CType(resources.GetObject("DeleteScreenSeç.Image"), System.Drawing.Image)
        Me.DeleteScreenSeç.Name = "DeleteScreenSeç"
        Me.DeleteScreenSeç.Size = New System.Drawing.Size(216, 38)
        Me.DeleteScreenSeç.Text = "Delete"
        '
        'NewScreenSec
        '
        Me.NewScreenSec.Image = CType(resources.GetObject("NewScreenSec.Image"), System.Drawing.Image)
        Me.NewScreenSec.Name = "NewScreenSec"
        Me.NewScreenSec.Size = New System.Drawing.Size(216, 38)
        Me.NewScreenSec.Text = "New"
        '
        'CrossReferanceToolStripMenuItem
        '
        Me.CrossReferanceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScreenCrossReferance, Me.ToolStripSeparator3})
        Me.CrossReferanceToolStripMenuItem.Name = "CrossReferanceToolStripMenuItem"
        Me.CrossReferanceToolStripMenuItem.Size = New System.Drawing.Size(216, 38)
        Me.CrossReferanceToolStripMenuItem.Text = "Cross Reference"
        '
        'ScreenCrossReferance
        '
        Me.ScreenCrossReferance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ScreenCrossReferance.DropDownWidth = 200
        Me.ScreenCrossReferance.IntegralHeight = False
        Me.ScreenCrossReferance.Name = "ScreenCrossReferance"
        Me.ScreenCrossReferance.Size = New System.Drawing.Size(200, 150)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(257, 6)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "DralaLio files (*.spr)|*.spr"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "DralaLio files (*.spr)|*.spr"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column10, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column8, Me.Column9, Me.Column33, Me.Column34, Me.Column35, Me.Column36, Me.Column37, Me.Column63, Me.Column64})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 415)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(43, 35)
        Me.DataGridView1.TabIndex = 35
        Me.DataGridView1.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Text"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column10
        '
        Me.Column10.HeaderText = "ikon"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Height"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.HeaderText = "Width"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column5
        '
        Me.Column5.HeaderText = "Location X"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.HeaderText = "Location Y"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Column8
        '
        Me.Column8.HeaderText = "Back Image"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        '
        'Column9
        '
        Me.Column9.HeaderText = "Style"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'Column33
        '
        Me.Column33.HeaderText = "Screen Tag Value"
        Me.Column33.Name = "Column33"
        Me.Column33.ReadOnly = True
        '
        'Column34
        '
        Me.Column34.HeaderText = "BackImgLayout"
        Me.Column34.Name = "Column34"
        Me.Column34.ReadOnly = True
        '
        'Column35
        '
        Me.Column35.HeaderText = "Load_script"
        Me.Column35.Name = "Column35"
        Me.Column35.ReadOnly = True
        '
        'Column36
        '
        Me.Column36.HeaderText = "Refresh_script"
        Me.Column36.Name = "Column36"
        Me.Column36.ReadOnly = True
        '
        'Column37
        '
        Me.Column37.HeaderText = "Closing_script"
        Me.Column37.Name = "Column37"
        Me.Column37.ReadOnly = True
        '
        'Column63
        '
        Me.Column63.HeaderText = "RefreshTime"
        Me.Column63.Name = "Column63"
        Me.Column63.ReadOnly = True
        '
        'Column64
        '
        Me.Column64.HeaderText = "Opacity"
        Me.Column64.Name = "Column64"
        Me.Column64.ReadOnly = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column32, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Column7, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column19, Me.Column20, Me.Column21, Me.Column22, Me.Column23, Me.Column24, Me.Column25, Me.Column26, Me.Column27, Me.Column28, Me.Column29, Me.Column30, Me.Column31})
        Me.DataGridView2.Location = New System.Drawing.Point(12, 62)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.Size = New System.Drawing.Size(43, 33)
        Me.DataGridView2.TabIndex = 37
        Me.DataGridView2.Visible = False
        '
        'Column32
        '
        Me.Column32.HeaderText = "SayfaName"
        Me.Column32.Name = "Column32"
        Me.Column32.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Obje adı"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Column3"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Style"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Height"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Width"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.HeaderText = "locationX"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "LocationY"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "bringtofront"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Column10"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'Column11
        '
        Me.Column11.HeaderText = "Column11"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        '
        'Column12
        '
        Me.Column12.HeaderText = "Column12"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        '
        'Column13
        '
        Me.Column13.HeaderText = "Column13"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        '
        'Column14
        '
        Me.Column14.HeaderText = "Back Ground Image on"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        '
        'Column15
        '
        Me.Column15.HeaderText = "Back Ground Image off"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        '
        'Column16
        '
        Me.Column16.HeaderText = "Column16"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        '
        'Column17
        '
        Me.Column17.HeaderText = "Column17"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        '
        'Column18
        '
        Me.Column18.HeaderText = "Column18"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        '
        'Column19
        '
        Me.Column19.HeaderText = "Column19"
        Me.Column19.Name = "Column19"
        Me.Column19.ReadOnly = True
        '
        'Column20
        '
        Me.Column20.HeaderText = "Function"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        '
        'Column21
        '
        Me.Column21.HeaderText = "Value tag"
        Me.Column21.Name = "Column21"
        Me.Column21.ReadOnly = True
        '
        'Column22
        '
        Me.Column22.HeaderText = "Enable Tag"
        Me.Column22.Name = "Column22"
        Me.Column22.ReadOnly = True
        '
        'Column23
        '
        Me.Column23.HeaderText = "Visible Tag"
        Me.Column23.Name = "Column23"
        Me.Column23.ReadOnly = True
        '
        'Column24
        '
        Me.Column24.HeaderText = "YedekTag"
        Me.Column24.Name = "Column24"
        Me.Column24.ReadOnly = True
        '
        'Column25
        '
        Me.Column25.HeaderText = "locationX tag"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        '
        'Column26
        '
        Me.Column26.HeaderText = "Location Y tag"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        '
        'Column27
        '
        Me.Column27.HeaderText = "height tag"
        Me.Column27.Name = "Column27"
        Me.Column27.ReadOnly = True
        '
        'Column28
        '
        Me.Column28.HeaderText = "Width tag"
        Me.Column28.Name = "Column28"
        Me.Column28.ReadOnly = True
        '
        'Column29
        '
        Me.Column29.HeaderText = "Text/Image Tag"
        Me.Column29.Name = "Column29"
        Me.Column29.ReadOnly = True
        '
        'Column30
        '
        Me.Column30.HeaderText = "F.Color Tag"
        Me.Column30.Name = "Column30"
        Me.Column30.ReadOnly = True
        '
        'Column31
        '
        Me.Column31.HeaderText = "B.Color Tag"
        Me.Column31.Name = "Column31"
        Me.Column31.ReadOnly = True
        '
        'TSDatagrid
        '
        Me.TSDatagrid.AllowUserToAddRows = False
        Me.TSDatagrid.AllowUserToDeleteRows = False
        Me.TSDatagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TSDatagrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn10, Me.Column62, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.Column38, Me.Column39, Me.Column40, Me.Column41, Me.Column42, Me.Column43, Me.Column44, Me.Column45, Me.Column46, Me.Column47, Me.Column48, Me.Column49, Me.Column50, Me.Column51, Me.Column52, Me.Column53, Me.Column54, Me.Column55, Me.Column56, Me.Column57, Me.Column58, Me.Column59, Me.Column60, Me.Column61})
        Me.TSDatagrid.Location = New System.Drawing.Point(12, 237)
        Me.TSDatagrid.Name = "TSDatagrid"
        Me.TSDatagrid.ReadOnly = True
        Me.TSDatagrid.Size = New System.Drawing.Size(43, 22)
        Me.TSDatagrid.TabIndex = 39
        Me.TSDatagrid.Visible = False
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "SayfaAdı"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'Column62
        '
        Me.Column62.HeaderText = "Column62"
        Me.Column62.Name = "Column62"
        Me.Column62.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Column33"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Column34"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Column35"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Column36"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Column37"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        '
        'Column38
        '
        Me.Column38.HeaderText = "Column38"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        '
        'Column39
        '
        Me.Column39.HeaderText = "Column39"
        Me.Column39.Name = "Column39"
        Me.Column39.ReadOnly = True
        '
        'Column40
        '
        Me.Column40.HeaderText = "Column40"
        Me.Column40.Name = "Column40"
        Me.Column40.ReadOnly = True
        '
        'Column41
        '
        Me.Column41.HeaderText = "Column41"
        Me.Column41.Name = "Column41"
        Me.Column41.ReadOnly = True
        '
        'Column42
        '
        Me.Column42.HeaderText = "Column42"
        Me.Column42.Name = "Column42"
        Me.Column42.ReadOnly = True
        '
        'Column43
        '
        Me.Column43.HeaderText = "Column43"
        Me.Column43.Name = "Column43"
        Me.Column43.ReadOnly = True
        '
        'Column44
        '
        Me.Column44.HeaderText = "Column44"
        Me.Column44.Name = "Column44"
        Me.Column44.ReadOnly = True
        '
        'Column45
        '
        Me.Column45.HeaderText = "Column45"
        Me.Column45.Name = "Column45"
        Me.Column45.ReadOnly = True
        '
        'Column46
        '
        Me.Column46.HeaderText = "Column46"
        Me.Column46.Name = "Column46"
        Me.Column46.ReadOnly = True
        '
        'Column47
        '
        Me.Column47.HeaderText = "Column47"
        Me.Column47.Name = "Column47"
        Me.Column47.ReadOnly = True
        '
        'Column48
        '
        Me.Column48.HeaderText = "Column48"
        Me.Column48.Name = "Column48"
        Me.Column48.ReadOnly = True
        '
        'Column49
        '
        Me.Column49.HeaderText = "Column49"
        Me.Column49.Name = "Column49"
        Me.Column49.ReadOnly = True
        '
        'Column50
        '
        Me.Column50.HeaderText = "Column50"
        Me.Column50.Name = "Column50"
        Me.Column50.ReadOnly = True
        '
        'Column51
        '
        Me.Column51.HeaderText = "Column51"
        Me.Column51.Name = "Column51"
        Me.Column51.ReadOnly = True
        '
        'Column52
        '
        Me.Column52.HeaderText = "Column52"
        Me.Column52.Name = "Column52"
        Me.Column52.ReadOnly = True
        '
        'Column53
        '
        Me.Column53.HeaderText = "Column53"
        Me.Column53.Name = "Column53"
        Me.Column53.ReadOnly = True
        '
        'Column54
        '
        Me.Column54.HeaderText = "Column54"
        Me.Column54.Name = "Column54"
        Me.Column54.ReadOnly = True
        '
        'Column55
        '
        Me.Column55.HeaderText = "Column55"
        Me.Column55.Name = "Column55"
        Me.Column55.ReadOnly = True
        '
        'Column56
        '
        Me.Column56.HeaderText = "Column56"
        Me.Column56.Name = "Column56"
        Me.Column56.ReadOnly = True
        '
        'Column57
        '
        Me.Column57.HeaderText = "Column57"
        Me.Column57.Name = "Column57"
        Me.Column57.ReadOnly = True
        '
        'Column58
        '
        Me.Column58.HeaderText = "Column58"
        Me.Column58.Name = "Column58"
        Me.Column58.ReadOnly = True
        '
        'Column59
        '
        Me.Column59.HeaderText = "Column59"
        Me.Column59.Name = "Column59"
        Me.Column59.ReadOnly = True
        '
        'Column60
        '
        Me.Column60.HeaderText = "Column60"
        Me.Column60.Name = "Column60"
        Me.Column60.ReadOnly = True
        '
        'Column61
        '
        Me.Column61.HeaderText = "Column61"
        Me.Column61.Name = "Column61"
        Me.Column61.ReadOnly = True
        '
        'RuntimeTimer
        '
        Me.RuntimeTimer.Interval = 5000
        '
        'Connect_kp_Timer
        '
        Me.Connect_kp_Timer.Interval = 500
        '
        'RuntimeStartBackWork
        '
        Me.RuntimeStartBackWork.WorkerSupportsCancellation = True
        '
        'AnaSayfa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = False
        Me.ClientSize = New System.Drawing.Size(968, 566)
        Me.Controls.Add(Me.TSDatagrid)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "AnaSayfa"
        Me.Text = "DralaLio"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TSDatagrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
