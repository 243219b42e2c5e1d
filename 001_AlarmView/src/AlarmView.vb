' Declares the designer half of the AlarmView user control. It holds the fields for its menu
' items, combo and text boxes, dialogs, background workers and grid columns, plus public and
' shared settings, colour arrays and events that other code reads, assigns or handles.
' Construction runs the field initializers first and then InitializeComponent, so the empty arrays
' and the ArrayList exist before any control is built. Disposal runs the other way: the components
' container is released first and the base control last. Shared fields keep one value for the
' whole process, while every other field belongs to one control.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Security.Permissions
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the container throws. Child
        ' components are released only when disposing is True; on a finalizer call (False) they
        ' are left alone, because they may already have been finalized.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field can be wired with Handles clauses, and assigning a new object to the
    ''' field moves those handlers from the old object to the new one. Friend scope lets other code
    ''' in the same assembly read and replace these controls.
    ''' </summary>
    Friend WithEvents Separator2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator_2Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Separator3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Seperator_3Seç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistAlgAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriorityAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SeparatorAlgSeç1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AckAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AllAckAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SeparatorAlgSeç2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HistAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ActiveAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SeparatorAlgSeç3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ExcelAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDockSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BackColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackcolorSeç As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DefaultSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ButtonSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonSizeSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents EnableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AcknowledgeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AckEnbSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents AcknowledgeAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AckAllEnbSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TextToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextAlgSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HistoricalOld As System.Windows.Forms.ToolStripButton
    Friend WithEvents AcknowledgeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ZoomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox3 As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a thread-pool thread, so the controls of this
    ''' UserControl may be touched only from ProgressChanged or RunWorkerCompleted, which are
    ''' marshalled back to the creating thread. Calling RunWorkerAsync while IsBusy is True throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ColumnNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlarmNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameAlarmNo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents MessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameMessage As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SetValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameSetValue As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents StartTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameStartTime As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents EndTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameEndTime As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents AcknowledgeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameAcknowledge As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontSizeCombo As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' GetAlarmBackWork follows the same BackgroundWorker threading rules as the two workers above.
    ''' </summary>
    Friend WithEvents GetAlarmBackWork As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PriorityCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GroupNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupEnbSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PriorityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PriorityEnbSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GroupNoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupSec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PriorityToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrioritySec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents OperatorMessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperatorMessageSec As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents GroupNoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameGroup As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents PriorityToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenamePriority As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents OperatorMessageToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameOperatorMessage As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents EnableToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DtGridEnbSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MaxRowCountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaxRowCntCombo As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' The column fields are numbered out of sequence (7, 1, 2, 6, 3 and so on). Field declaration
    ''' order has no effect on where a column appears, because the grid's Columns collection and
    ''' each column's DisplayIndex decide that.
    ''' </summary>
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Class-level Dim is Private. Both arrays start empty rather than Nothing, so Length reads 0
    ''' and ReDim Preserve can grow them without a null check.
    ''' </summary>
    Dim AlarmAckUserName() As String = {}
    Dim AlarmAckUserLevel() As Integer = {}
    ''' <summary>
    ''' Public fields like this start at False, Nothing or 0 until a caller assigns them.
    ''' </summary>
    Public RemoteAckEnb As Boolean

    ''' <summary>
    ''' These string fields start as Nothing. VB's &amp; operator treats Nothing as an empty string,
    ''' but calling a method on one before it is set throws NullReferenceException.
    ''' </summary>
    Public ServerName As String
    Public User As String
    Public Password As String
    Public TimeOut As String
    Public DbName As String
    Public UserName As String
    ''' <summary>
    ''' These arrays are not created here, so they stay Nothing until they are assigned from
    ''' outside. Indexing one before then throws NullReferenceException, and an index past its upper
    ''' bound throws IndexOutOfRangeException.
    ''' </summary>
    Public AlarmHelpText() As String
    Public RemoteAck() As String
    Public AlarmFColor() As Color
    Public AlarmBColor() As Color
    Public AckFColor() As Color
    Public AckBColor() As Color
    Public NormalFColor() As Color
    Public NormalBColor() As Color
    Public property_mode As Boolean = False
    Public ExportLicense As Boolean
    Public Web As Boolean
    ''' <summary>
    ''' password_val is Private and starts at 0.
    ''' </summary>
    Private password_val As Integer
    Public onscrkeyboard As Boolean
    ''' <summary>
    ''' Declares the kernel32 API that turns WOW64 file-system redirection on or off for the calling
    ''' thread of a 32-bit process on 64-bit Windows. Passing False lets System32 paths resolve to
    ''' the native folder, and the call returns False when it fails.
    ''' </summary>
    Private Declare Function Wow64EnableWow64FsRedirection Lib "kernel32.dll" (ByVal Enable As Boolean) As Boolean
    ''' <summary>
    ''' Shared fields hold one value for the whole process, so setting either script through one
    ''' AlarmView changes it for every instance. Both are Nothing until they are first set.
    ''' </summary>
    Public Shared SQLConnectionScript As String
    Public Shared SQLConnectionScriptAlternative As String
    ''' <summary>
    ''' Friend keeps FilterStr visible to other code in this assembly but hides it from code outside
    ''' it.
    ''' </summary>
    Friend FilterStr As String
    ''' <summary>
    ''' Shadows hides the inherited Control events of the same names. Handlers attached through a
    ''' reference typed as AlarmView receive only these events, while a reference typed as Control
    ''' or UserControl still reaches the base events. Each event uses the signature of its own
    ''' delegate type.
    ''' </summary>
    Public Shadows Event MouseDown As MouseDownEventHandler
    Public Shadows Event MouseMove As MouseMoveEventHandler
    Public Shadows Event MouseUp As MouseUpEventHandler
    Public Shadows Event KeyDown As KeyDownEventHandler
    ''' <summary>
    ''' RaiseEvent on these two events does nothing when no handler is attached, so raising them
    ''' needs no null check.
    ''' </summary>
    Public Event Acknowlodge As AcknowlodgeEventHandler
    Public Event OpMsgForRedundant As OpMsgForRedundantEventHandler
    ''' <summary>
    ''' File_Name is Shared like the scripts above, so every instance reads and writes the same
    ''' value.
    ''' </summary>
    Public Shared File_Name As String
    ''' <summary>
    ''' Blok starts as False for each new control.
    ''' </summary>
    Private Blok As Boolean
    ''' <summary>
    ''' LastValue is created by a field initializer, which runs after the base constructor and
    ''' before the body of New. It is therefore an empty ArrayList by the time InitializeComponent
    ''' runs. ArrayList stores Object items, so reads need a cast.
    ''' </summary>
    Private LastValue As New ArrayList

    ''' <summary>
    ''' New takes no arguments so the Windows Forms designer can create the control. Every setting
    ''' field is left to be assigned after construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
