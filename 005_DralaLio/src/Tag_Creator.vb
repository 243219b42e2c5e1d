' Declares the designer half of the Tag_Creator form: the disposal override, the WithEvents menu,
' list view, grid column, timer and background worker fields, and many Friend and Public fields
' that hold shared runtime state for the rest of the class. The constructor only calls
' InitializeComponent, so every field initializer here runs before that call, including the New
' ArrayList fields and the helper objects. Most array fields start as zero-length arrays rather
' than Nothing, so the rest of the class can grow them with ReDim Preserve and read their Length
' without a null check.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Fenvovo.ClientAce.OpcDaClient
Imports System.Deployment.Application
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. The components container can stay
        ' Nothing when the form has no container-managed components, so both checks are needed
        ' before it is disposed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs whether disposing is True or False, so the base form always releases its
        ' own resources after the container has been handled.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class attach through Handles clauses. Each of
    ''' these fields is Nothing until a control is assigned to it, and assigning a new object moves
    ''' those handlers onto it.
    ''' </summary>
    Friend WithEvents menuItemView_Properties As System.Windows.Forms.MenuItem
    Friend WithEvents ServerActivate As System.Windows.Forms.MenuItem
    Friend WithEvents ServerDeactivate As System.Windows.Forms.MenuItem
    Friend WithEvents menuItemView_Write As System.Windows.Forms.MenuItem
    Friend WithEvents ItemView As System.Windows.Forms.ListView
    Friend WithEvents NameHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DatatypeHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ValueHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents QualityHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimestampHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddTagInDralaLio As System.Windows.Forms.MenuItem
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mpi_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Modbus_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Ppi_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModSlv_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Profinet_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Host_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mewtocol_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuHistrical As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetHistoricalMultiLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTgType As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TagTypeMultiLineCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RedundantBackWork As System.ComponentModel.BackgroundWorker
    Friend WithEvents ModbusSlaveTimer As System.Windows.Forms.Timer
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Historical As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' An upper bound of -1 gives each array a Length of 0 instead of leaving it Nothing. A loop
    ''' from 0 to Length - 1 over such an array runs zero times.
    ''' </summary>
    Public ServerIpArray(-1) As String
    Public ServerIp2Array(-1) As String
    Public ServerIpSira As Boolean
    Public RedanduntIpSira As Boolean
    Dim acıldı As Boolean
    Friend Ret_Sayi As String
    ''' <summary>
    ''' MainTagRow and ChildTagRow each have an upper bound of 1, so indexes 0 and 1 are valid and
    ''' index 2 throws IndexOutOfRangeException.
    ''' </summary>
    Friend MainTagRow(1) As Integer, ChildTagRow(1) As String
    Friend Connected As Boolean
    Friend InternalTagName(-1) As String
    Friend ScaleTagTable As New ArrayList
    Friend ScaleTagChildTable As New ArrayList
    ''' <summary>
    ''' Upper bounds of 24 and 15 give 25 slots each to standarttag and StandartTagTip and 16 slots
    ''' to StandartObjeName. Their valid indexes are 0 to 24 and 0 to 15.
    ''' </summary>
    Friend standarttag(24) As String, StandartTagTip(24) As String, StandartObjeName(15) As String
    Friend selected_histori_type As String
    ''' <summary>
    ''' In VB.NET a single As Boolean applies to every name in the list, so all four flags are
    ''' Boolean and start as False.
    ''' </summary>
    Friend periodic_var, every_min_var, every_hour_var, every_day_var As Boolean
    Dim old_value(-1) As String
    Friend SQL_IO_String As String
    Dim historical_satır(-1) As Integer
    Dim historical_satır_cnt As Integer
    Dim historical_tableName(-1) As String
    Friend Trigger_Table(-1) As String
    ''' <summary>
    ''' These helper objects are created once per form instance as field initializers, before the
    ''' constructor body calls InitializeComponent.
    ''' </summary>
    Friend RWTagValue As New TagAccess
    Friend RowCountSqlTable As New SqlRowCountAccess
    Friend PlcCommInterface As New PlcCommunication
    Friend ScadaScreen As DralaLio.ScadaScreen = New DralaLio.ScadaScreen
    Friend OldGoodValue As String
    Dim SqlColumnName As New ArrayList
    Dim SqlColumnType As New ArrayList
    Dim index_old As Integer
    Friend RedundantQuery As New ArrayList
    Friend RedTekrarCnt As Integer
    Dim totalItemCount As Integer

    Friend ListViewTagName As New ArrayList

    Friend UpdateActive As Boolean
    ''' <summary>
    ''' OpcWriteItem, OpcTagNameList and OpcWriteServer all start with Length 0, so they have to be
    ''' resized before any element is assigned.
    ''' </summary>
    Friend OpcWriteItem(-1) As OPCItem
    Friend OpcTagNameList(-1) As String
    Friend OpcWriteServer(-1) As OPCServer
    Friend MeCloseFlag As Boolean
    Dim MpiNodeOld As String
    Dim RtuNodeOld As String
    Dim PpiNodeOld As String
    Dim RtuSlvNodeOld As String
    Friend RtuSlvMsgKilit(-1) As Boolean
    Dim ProfinetNodeOld As String
    Dim HostlinkNodeOld As String
    Dim MewtocolNodeOld As String

    Friend TcpComError(-1) As Integer
    Friend TcpRestartServer(-1) As Integer
    Friend TcpReadBlock(-1) As Boolean
    Friend TcpIp_Query As New ArrayList
    Friend TcpIpTagIndex As New ArrayList
    Dim ReadWriteSelect As Boolean
    Friend SrvSenkCallList As New ArrayList
    Friend TekSefer As Boolean
    Friend TcpWriteQuery As New ArrayList
    Friend TcpWriteTagId As New ArrayList
    Friend TcpWriteServerId As New ArrayList
    Friend TcpReadBlockTagId As New ArrayList

    Friend DisableServer As New ArrayList

    ''' <summary>
    ''' TempGrid is created with each form instance in its field initializer, separately from the
    ''' WithEvents control fields.
    ''' </summary>
    Private TempGrid As New DataGridView

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
