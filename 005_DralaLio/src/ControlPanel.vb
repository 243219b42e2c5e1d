' Declares the controls and the per-window state of a Windows Forms window: combo boxes, grids,
' tabs, timers, print and file dialogs, tool strips and a status strip, followed by plain fields
' that hold values between events. Every control field is declared WithEvents, so any method of
' the class whose Handles clause names one is attached to whatever control is stored in that
' field. The Shared fields belong to the ControlPanel type rather than to one window, so every
' instance reads and writes the same value, and other classes in the assembly can reach them
' without a form reference. The Color and Cursors imports bring their shared members into scope,
' so names such as Red or Hand can be used without qualification.
Imports System.Windows.Forms
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D.LinearGradientBrush
Imports System.Windows.Forms.Cursors
Imports Microsoft.Office.Interop
Imports office = Microsoft.Office.Core
Imports Neodynamic
Imports Neodynamic.SDK.Barcode
Imports Neodynamic.SDK.Barcode.BarcodeScanner
Imports BCodeReader
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because each control is held WithEvents, assigning a different control to one of these
    ''' fields detaches the Handles-clause handlers from the old control and attaches them to the
    ''' new one, while setting a field to Nothing leaves those handlers attached to no control.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread through the message loop, so its handler
    ''' never overlaps another UI event or itself, and a slow handler freezes the window until it
    ''' returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo box column only accepts cell values that match an entry in its item list, and the
    ''' grid raises DataError when a cell's value does not match.
    ''' </summary>
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal that the control keeps between Minimum and Maximum, so any
    ''' code reading it as an Integer has to convert it.
    ''' </summary>
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    ''' <summary>
    ''' PrintDocument raises PrintPage once per page until the handler sets HasMorePages to False,
    ''' and the same handler serves both the preview dialog and real printing.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    ''' <summary>
    ''' A field named BackColor hides the inherited Form.BackColor property inside this class, so
    ''' the bare name BackColor, and Me.BackColor as well, refer to this menu item, and the window's
    ''' colour is only reachable through MyBase.BackColor.
    ''' </summary>
    Friend WithEvents BackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DeleteBarcode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents Column23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TempCrossReferance As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PrintFilePathSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PrintResolution As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ReportTemplate As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ReportCross As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Report_Databaselistesi As System.Windows.Forms.ComboBox
    Friend WithEvents Report_ListingDatabase As System.Windows.Forms.Button
    Friend WithEvents Report_TestConn As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Report_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Report_Accunt As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Report_ServerName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Report_compEnd As System.Windows.Forms.ComboBox
    Friend WithEvents Report_EndTag As System.Windows.Forms.ComboBox
    Friend WithEvents Report_comp_start As System.Windows.Forms.ComboBox
    Friend WithEvents Report_StartTag As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Report_Taglist As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView6 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RedPartDtVerifyBt As System.Windows.Forms.Button
    Friend WithEvents VerifyResultGrBox As System.Windows.Forms.GroupBox
    Friend WithEvents RedPartDtGetAllBt As System.Windows.Forms.Button
    Friend WithEvents RedSrvRestartBt As System.Windows.Forms.Button
    Friend WithEvents RedLocPortNm As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label99 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like Timer1 this timer runs on the UI thread, so its Tick and Timer1's Tick never execute at
    ''' the same time, and each waits for the other to finish.
    ''' </summary>
    Friend WithEvents RedAlTimer As System.Windows.Forms.Timer
    Friend WithEvents PrinterLandspace As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column81 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeBasedScriptMs As System.Windows.Forms.NumericUpDown
    Friend WithEvents ReportQueryTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column80 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column82 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column40 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column42 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column44 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column46 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column48 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column51 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column53 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column54 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column55 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column56 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column57 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column58 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column59 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column64 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column65 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column66 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column67 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column68 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column69 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column70 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column71 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column72 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column73 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column74 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column83 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Clicks on button columns do not raise a Button.Click event; they arrive as the grid's
    ''' CellContentClick or CellClick with the column and row index, which is how a handler can tell
    ''' the five button columns apart.
    ''' </summary>
    Friend WithEvents ScheduleGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Column85 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column88 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column86 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column87 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column89 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column84 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Column60 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' As with Column3, values put into this column's cells must appear in its item list, or the
    ''' grid reports a DataError.
    ''' </summary>
    Friend WithEvents Column90 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column91 As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' A ContextMenuStrip only opens when it is assigned to a control's ContextMenuStrip property
    ''' or shown explicitly, and the combo box it holds keeps its selection between openings.
    ''' </summary>
    Friend WithEvents ServerReadWriteSet As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ServerReadWriteSetCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents RedPartFailCntNm As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonNewReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents RedPartPokeTimeNm As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown19 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown20 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents ModbusIpComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown21 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These Shared flags are plain copies, not bindings: they change only when code assigns them,
    ''' never when CheckBox3 or CheckBox20 are clicked, and they start as False for the whole
    ''' process.
    ''' </summary>
    Public Shared CheckBox3_Checked As Boolean
    Public Shared CheckBox20_Checked As Boolean
    ''' <summary>
    ''' Both strings start as Nothing, and Nothing behaves differently by caller: VB's Len and = ""
    ''' treat it as empty, while String members such as Length or Trim throw NullReferenceException.
    ''' </summary>
    Private ResponseData As String
    Private ResponseErr As String
    Private radioOnc As Integer
    ''' <summary>
    ''' These Shared Boolean fields start as False and hold one value for the whole process, so a
    ''' change made through one ControlPanel instance is seen by every other instance and by any
    ''' class that reads them.
    ''' </summary>
    Public Shared Disableden As Boolean
    Public Shared ModbusDisableden As Boolean
    ''' <summary>
    ''' SelectedRow starts at 0, which is also the index of a grid's first row, so it refers to that
    ''' row until code assigns it.
    ''' </summary>
    Private SelectedRow As Integer
    ''' <summary>
    ''' Size and Point are structures, so these start as an empty size and (0, 0), and assigning
    ''' them from the form's Size or Location stores a snapshot that later moves and resizes do not
    ''' update.
    ''' </summary>
    Private LastFSize As Size
    Private LastFLoc As Point
    ''' <summary>
    ''' Bitmap is IDisposable and holds native GDI+ memory; the field is Nothing until an image is
    ''' assigned, and overwriting it leaves the earlier bitmap to the garbage collector unless it is
    ''' disposed first.
    ''' </summary>
    Private bmp As Bitmap
    Private getirblok As Boolean
    ''' <summary>
    ''' Object fields start as Nothing and can hold any type, so members reached through them are
    ''' resolved at run time and a wrong type only shows up as a run-time error.
    ''' </summary>
    Private obje As Object
    Private işaret As Object
    ''' <summary>
    ''' Both integers start at 0 and are independent of the Point fields below; they change only
    ''' where code assigns them.
    ''' </summary>
    Private tik_X As Integer
    Private tik_Y As Integer
    ''' <summary>
    ''' Point is a structure, so this starts at (0, 0) and holds a copy of whatever mouse position
    ''' is assigned to it rather than tracking the cursor.
    ''' </summary>
    Private dragStartMouse As Point
    ''' <summary>
    ''' Copied by value like dragStartMouse, starting at (0, 0).
    ''' </summary>
    Private dragStartLocation As Point
    ''' <summary>
    ''' Copied by value like dragStartMouse, starting at (0, 0).
    ''' </summary>
    Private dragLocation As Point
    ''' <summary>
    ''' Starts as Nothing; code that passes it to file or image APIs sees Nothing, not an empty
    ''' path, until it is assigned.
    ''' </summary>
    Private BackImgPath As String
    Private step_ As Integer

    ''' <summary>
    ''' Like getirblok and blok_enable, this Boolean starts as False for each new ControlPanel and
    ''' is separate per window, unlike the Shared flags.
    ''' </summary>
    Private reportgetirblok As Boolean
    ''' <summary>
    ''' Both strings start as Nothing for each instance, so string comparison with = treats them as
    ''' empty while String methods on them throw.
    ''' </summary>
    Private last_tag_list As String
    Private WhereSorgusu As String
    Private TimeOutSyc As Boolean
    ''' <summary>
    ''' A Byte holds 0 to 255; with VB's default integer overflow checking, adding 1 to 255 raises
    ''' an OverflowException instead of wrapping to 0.
    ''' </summary>
    Private PollSyc As Byte
    Private blok_enable As Boolean
    ''' <summary>
    ''' Friend makes this per-window flag writable from any class in the assembly holding a
    ''' reference to this ControlPanel; it starts as False.
    ''' </summary>
    Friend RuntimeCancel As Boolean
    ''' <summary>
    ''' Shared, so one value covers all ControlPanel instances and the whole process, starting as
    ''' False.
    ''' </summary>
    Public Shared CommFromRedundant As Boolean
    Public Shared Red_Disableden As Boolean
    ''' <summary>
    ''' A separate top-level Form is created for each ControlPanel as the instance is constructed,
    ''' whether or not it is ever shown, and it is not placed among this window's controls.
    ''' </summary>
    Friend prog_form As New System.Windows.Forms.Form
    ''' <summary>
    ''' Both Shared strings start as Nothing and keep the last assigned value across all instances,
    ''' visible to any class in the assembly.
    ''' </summary>
    Friend Shared InfoStr As String
    Friend Shared SqlTableName As String
End Class
