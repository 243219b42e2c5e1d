' Declares the state of a Windows Forms user control: designer-owned grid columns, a menu item, a
' status label and a timer, plus fields for serial-port settings, query buffers, group and row
' tracking arrays, and public events a host can handle. Dispose frees the designer container only
' on an explicit dispose and always forwards to the base control. The constructor builds the
' designer controls first.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container can be Nothing, and when disposing is False the call comes from
            ' finalization, where managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StationPropertiesTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Despite its name, this field is typed as a text box column.
    ''' </summary>
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status_Toolstrip As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ReStart As System.Windows.Forms.Timer

#Region "Variables"


    Private QueryNo As Integer
    Private GroupMenuEnb As Boolean = True
    Private DataGridMenuEnb As Boolean = True

    Private Ayrac As Char 'Tag ayraçı
    Private AyracTime As Char 'Zaman Ayraçı
    ''' <summary>
    ''' A bound of 1 gives two elements, indexes 0 and 1, and the same holds for the other group
    ''' arrays.
    ''' </summary>
    Private GroupCycle(1) As Integer 'Dizinin tutulduğu değişken
    Private GroupFirstRow(1) As Integer
    Private GroupEnable(1) As Boolean
    Private GroupName(1) As String
    Private GroupCnt As Byte
    Private GroupCycCnt As Byte
    Private SelectNode As Byte
    Private RowNo_ As Integer

    Private Senkron(1) As Integer
    Private SenkronBlok As Boolean
    ''' <summary>
    ''' A bound of 0 gives a single element at index 0.
    ''' </summary>
    Private YazVar(0) As Boolean
    Private YazRowNo(0) As Integer
    Private YazSıra As Integer
    Private NotAvaTagName(0) As String
    Private ReadValueBlok(0) As Boolean

    Private Ret_Sayi As String
    Private NodeOld_ As String

    Private PcPort As String
    Private PcBaudrate As UInteger
    Private PcParity As String
    Private PcStopBit As UInt16
    Private PcDataBit As UInt16
    Private PcFlowCon As String
    Private PollTime As UInt16
    Private TimeOutTime As UInt16
    Private PollSyc_ As UInt16

    ''' <summary>
    ''' Holds ten characters, indexes 0 through 9.
    ''' </summary>
    Private Query(9) As Char
    Private BytCntOnc_ As Byte
    Private FailRepeat As Byte
    Private TimeOutSyc As Boolean
    Private TimeOutCnt As Integer
    Private QueryCnt As Integer
    Private QueryWait As Byte
    Private SendQuery As String 'Gönderilecek Query
    Private RcvStr As String

    Private bit_word_list(0) As String
    Private bit_word_val(0) As UInt16
    ''' <summary>
    ''' A bound of -1 creates an empty array rather than Nothing, so Length reads 0 without a null
    ''' check.
    ''' </summary>
    Private RowsErr(-1) As Boolean
    Public CommErr As Boolean
    Public LastGoodValueTime(-1) As DateTime

    ''' <summary>
    ''' Both names are declared as Integer by this one statement.
    ''' </summary>
    Private row, col As Integer

    Public ConFault As Boolean

    Public AutoStart_ As Boolean
    Public FileName_ As String

    Public Connection_ As Boolean

    ''' <summary>
    ''' Public, so the host can subscribe to them.
    ''' </summary>
    Public Event Connected_ As Connected_EventHandler
    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is attached.
    ''' </summary>
    Public Event ReadValue_ As ReadValue_EventHandler
    Public Event ReadErr_ As ReadErr_EventHandler
    Public Event SetErr_ As SetErr_EventHandler

    Public Event TimeOut_ As TimeOut_EventHandler
    Public Event GenericErr_ As GenericErr_EventHandler

    ''' <summary>
    ''' Declared without bounds, this stays Nothing until assigned.
    ''' </summary>
    Public MainTagIndex() As Integer
    ''' <summary>
    ''' The initializer stores the time the instance was created, before the constructor body runs.
    ''' </summary>
    Private DerlemeZaman As DateTime = Now

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
