' Declares the state of a Windows Forms user control. It holds designer-managed menu, timer and
' grid column fields, public configuration flags, per-group and per-row arrays, serial settings
' and public events for the hosting form. The constructor builds the designer components through
' InitializeComponent and Dispose releases them, so the designer fields can be used only after
' construction. Arrays start small, with upper bounds of 0 or 1, except the station flags (upper
' bound 126) and the byte buffer (upper bound 200).
Option Strict Off
Option Explicit On

Imports System
Imports System.IO.Ports
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DeleteNet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Network As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Poke is a Windows Forms Timer, so its Tick handler runs on the UI thread, the same thread
    ''' that drives the grid and the menus.
    ''' </summary>
    Friend WithEvents Poke As System.Windows.Forms.Timer
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Public Variables"

    Public ConFault As Boolean      'konfigürasyon hatası bulunduysa
    'true
    Public AutoStart_ As Boolean    'otomatik start verilsin mi

    Public FileName_ As String      'dosya ismi

    Public Connection_ As Boolean

    ''' <summary>
    ''' Declared without bounds, so it is Nothing until code assigns or ReDims it; reading it
    ''' earlier throws NullReferenceException.
    ''' </summary>
    Public MainTagIndex() As Integer

    ''' <summary>
    ''' Takes the value of Now when the instance is created, because field initializers run during
    ''' construction before the body of New.
    ''' </summary>
    Private DerlemeZaman As Date = Now

#End Region

#Region "Variables"

    Private QueryNo As Integer
    Private GroupMenuEnb As Boolean = True
    Private DataGridMenuEnb As Boolean = True
    Private Ayrac As Char

    ''' <summary>
    ''' GroupCycle, GroupFirstRow, GroupEnable and GroupName use the same index for a group, and
    ''' each starts with two elements, indices 0 and 1.
    ''' </summary>
    Private GroupCycle(1) As Integer
    Private GroupFirstRow(1) As Integer
    Private GroupEnable(1) As Boolean
    Private GroupName(1) As String
    Private GroupCnt As Byte
    Private GroupCycCnt As Byte

    ''' <summary>
    ''' Holds 127 flags, indices 0 through 126.
    ''' </summary>
    Private StationStart(126) As Boolean

    Private SelectNode As Byte
    Private RowNo_ As Integer
    Private Senkron(1) As Integer
    Private SenkronBlok As Boolean
    Private TimeOutCnt As Integer
    Private TimeOutSyc As Byte
    Private QueryCnt As Integer

    ''' <summary>
    ''' YazVar and YazRowNo start with one element each, at index 0, and share that index for a
    ''' pending write slot.
    ''' </summary>
    Private YazVar(0) As Boolean
    Private YazRowNo(0) As Integer
    Private YazSıra As Integer
    ''' <summary>True while the frame on the line is the write of slot YazSıra, False for a read.</summary>
    Private YazGitti As Boolean
    Private NotAvaTagName(0) As String
    Private ReadValueBlok(0) As Boolean

    ''' <summary>
    ''' Holds 201 bytes, indices 0 to 200; any index above 200 raises IndexOutOfRangeException.
    ''' </summary>
    Private Byt_(200) As Byte
    Private PcBaudrate As UInt32
    Private PcPort As String
    Private PcAdress As UInt16
    Private PollTime As UInt16
    Private PollSyc_ As UInt16         'ilk veri gönderimini ayarlamak için
    Private Ret_Sayi As String
    Private NodeOld_ As String
    Private BytCnt_ As UInt16
    Private BytCntOnc_ As UInt16
    Private Step_ As Byte
    Private SetErrCnt As Byte       'setString L veya B , s veya x kontrolü
    Private row, col As Integer


#End Region

#Region " Events"

    Private Event MouseDown As MouseDownEventHandler
    Private Event MouseMove As MouseMoveEventHandler
    Private Event KeyDown As KeyDownEventHandler
    ''' <summary>
    ''' An upper bound of -1 creates an empty array of length zero rather than Nothing, so Length
    ''' reads 0 and For Each does nothing until the array is resized.
    ''' </summary>
    Public LastGoodValueTime(-1) As DateTime

    Public Event Connected_ As Connected_EventHandler
    Public Event ReadValue_ As ReadValue_EventHandler
    Public Event ReadErr_ As ReadErr_EventHandler
    Public Event SetErr_ As SetErr_EventHandler
    Public Event TimeOut_ As TimeOut_EventHandler
    Public Event GenericErr_ As GenericErr_EventHandler

#End Region

    ''' <summary>
    ''' Until InitializeComponent runs, every WithEvents field above is Nothing, so it has to come
    ''' before any use of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' When disposing is False, the managed components are left alone, and the Nothing
            ' check covers the case where no components container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
