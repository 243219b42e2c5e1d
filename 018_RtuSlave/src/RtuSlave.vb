' Declares the layout side of a Windows Forms user control: a toolbar, a tree view, two data
' grids, context menus, status-strip labels, a serial port, file dialogs and two timers. It also
' declares the private state and the public events that the rest of the class works with. The
' constructor builds the child controls through InitializeComponent before the instance is handed
' back. Dispose releases the components container and then the base control. Each control field is
' declared WithEvents, so handler methods can bind to it with Handles clauses.
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Dispose releases everything held here in one call, and checks it for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DisConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents Connect As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StationToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DeleteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TagCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Good As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GoodCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Bad As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BadCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReceiveQuery As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RceiveQuery_Reg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DataGridMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Insert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Poke As System.Windows.Forms.Timer
    Friend WithEvents ReStart As System.Windows.Forms.Timer

    Private Ayrac As Char
    Private AyracTime As Char
    Private SelectNode As Byte
    Private NodeOld_ As String
    Private Ret_Sayi As String
    ''' <summary>
    ''' An upper bound of 0 makes this a one-element array holding Nothing, not Nothing itself.
    ''' TagAdresArr and LastRead are declared the same way, and their single slot starts at 0.
    ''' </summary>
    Private NotAvaTagName(0) As String
    ''' <summary>
    ''' Dim at class level is Private. Both flags start True when the control is created.
    ''' </summary>
    Dim GroupMenuEnb As Boolean = True
    Dim DataGridMenuEnb As Boolean = True
    Private WordOrder As Boolean
    Private PcPort As String 'Pc ye ait Parametreler
    Private PcBaudrate As UInteger
    Private PcParity As String
    Private PcStopBit As UShort
    Private PcFlowCon As String
    Private PcAddress As Byte
    Private TimeOutCnt As Integer
    ''' <summary>
    ''' An upper bound of 1 gives two Integer slots, at indices 0 and 1.
    ''' </summary>
    Private Senkron(1) As Integer
    Private SenkronBlok As Boolean
    Private TagAdresArr(0) As Integer
    Private BytCnt_ As UShort
    Private Poke_ As Boolean
    ''' <summary>
    ''' An upper bound of 255 gives 256 bytes, at indices 0 through 255, all zero at creation.
    ''' </summary>
    Private Byt_(255) As Byte
    Private LastRead(0) As Integer
    Private LastCnt As UShort
    Private row As Integer
    Private col As Integer
    ''' <summary>
    ''' Shadows hides the inherited Control events of the same names. Code holding an RtuSlave
    ''' reference subscribes to these, while code holding a Control or UserControl reference still
    ''' reaches the base events, so the two sets are separate events.
    ''' </summary>
    Public Shadows Event MouseDown As MouseDownEventHandler
    Public Shadows Event MouseMove As MouseMoveEventHandler
    Public Shadows Event MouseUp As MouseUpEventHandler
    Public Shadows Event KeyDown As KeyDownEventHandler
    Public ConFault As Boolean
    Public FileName_ As String
    Public Connection_ As Boolean
    Public AutoStart_ As Boolean
    Public Event Connected_ As Connected_EventHandler 'Ýletiþim bilgisi için Event
    Public Event ReadValue_ As ReadValue_EventHandler 'Tag larý terminale göndermek için kullanýlan event
    Public Event SetErr_ As SetErr_EventHandler 'Bad kalite bilgisi için
    Public Event GenericErr_ As GenericErr_EventHandler
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until an array is assigned. Reading or indexing it
    ''' before then throws.
    ''' </summary>
    Public MainTagIndex() As Integer
    ''' <summary>
    ''' The field initializer runs once per instance, after the base constructor and before the
    ''' constructor body. It records when this control was created, not when the program started.
    ''' </summary>
    Dim DerlemeZaman As DateTime = System.DateTime.Now

    ''' <summary>
    ''' The WithEvents control fields are declared without New, so they are Nothing until something
    ''' assigns them. Calling InitializeComponent first lets later code rely on them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, and only when a container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The Finally makes sure the base control is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
