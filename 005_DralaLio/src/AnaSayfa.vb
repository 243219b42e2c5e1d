' Declares the designer-managed half of the main form: its toolbar buttons, data grids with their
' columns, dialogs, timers and background worker, plus the fields that the form's other code reads
' and writes while a project is edited or run. Dispose releases the designer's component container
' and then always hands off to the base form. Most fields belong to the form instance.
' PlcConnectionFault, project_folder, OsBits and the three LastValue arrays are Shared, so code
' can reach them without a form reference. The Win32 declarations at the end give the form window
' placement, message posting and control of WOW64 file-system redirection.
Imports System.Threading
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Management
Imports System.Runtime.InteropServices

''' <summary>
''' <para>Ana Form Deklarasyonu.</para>
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form's Dispose run even if disposing the component
        ' container throws, so the window handle and base resources are still released.
        Try
            ' Components are disposed only on an explicit Dispose (disposing True), because on the
            ' finalizer path other managed objects may already be gone. If the designer never
            ' created the container, components is Nothing and this step is skipped.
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
    ''' WithEvents lets Handles clauses bind to these controls' events by field name. Renaming a
    ''' field here means renaming it in every Handles clause that refers to it, or the build breaks.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Connection_Off As System.Windows.Forms.ToolStripButton
    Friend WithEvents Connection_On As System.Windows.Forms.ToolStripButton
    Friend WithEvents Development As System.Windows.Forms.ToolStripButton
    Friend WithEvents Runtime As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TSDatagrid As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' These column fields are only declarations. A column appears in a grid only after it is added
    ''' to that grid's Columns collection, and one column object can belong to a single grid at a
    ''' time.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column62 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column40 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column42 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column44 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column46 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column47 As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents Column60 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column61 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Column32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column23 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column24 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column31 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can touch controls
    ''' directly. A long-running handler freezes the form and delays the other timers' ticks.
    ''' </summary>
    Friend WithEvents RuntimeTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Connect_kp_Timer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ShutDownTimer As System.Windows.Forms.Timer
    Friend WithEvents DevelopmentRemote As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' DoWork of a BackgroundWorker runs on a thread-pool thread and must not touch controls.
    ''' ProgressChanged and RunWorkerCompleted are raised back on the UI thread when the worker is
    ''' started from it.
    ''' </summary>
    Friend WithEvents RuntimeStartBackWork As System.ComponentModel.BackgroundWorker
    Friend WithEvents TagCreatorToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ScriptWriterToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents AlarmsToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ControlPanelToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MultipleScreenDesignerToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenScreenAç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenScreenSeç As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CutScreenSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyScreenSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteScreenSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteScreenSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewScreenSec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrossReferanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenCrossReferance As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonBackup As System.Windows.Forms.ToolStripButton
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column63 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column64 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CreateShortcut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton

#Region "AnaForm Tanımlamaları"

    Friend RuntimeAcik As Boolean

    ''' <summary>
    ''' String fields default to Nothing rather than "" unless given an initialiser, as account_name
    ''' is. Code that calls methods on them before assignment gets a NullReferenceException.
    ''' </summary>
    Friend session_id As String
    Friend DecimalSeperator As String
    Friend ServerErrorCancel As Boolean

    ''' <summary>
    ''' As a Byte, HelpLanguages holds only 0 to 255. Assigning a larger value throws
    ''' OverflowException instead of wrapping.
    ''' </summary>
    Friend HelpLanguages As Byte
    Friend ScriptZooom As Single
    Friend kayıt_profil As Boolean
    Friend password As Integer
    ' "" until a project is opened or a user logs in, as after a logoff (the reports write it).
    Friend account_name As String = ""
    Friend password_dk As Integer

    Friend StTag_Alarm As Integer

    ''' <summary>
    ''' Unlike the three fault flags after it, PlcConnectionFault is Shared. It is one value across
    ''' all AnaSayfa instances and can be read or set without a form reference.
    ''' </summary>
    Friend Shared PlcConnectionFault As Boolean 'Plc Baglantı Hatası
    Friend SmsOrEmailFault As Boolean 'Sms ya da email göndermede hata
    Friend ServerConnectionFault As Boolean 'sunucu baglantı hatalarını yakalar
    Friend RedConnFault As Boolean

    ''' <summary>
    ''' Dim at class level makes a field Private, unlike the Friend fields around it, so only this
    ''' class can read screen_sec_blok.
    ''' </summary>
    Dim screen_sec_blok As Boolean

    Friend ExRecCnt As Integer
    Friend recipe_cnt As Integer
    Friend recipe_special As Integer
    ''' <summary>
    ''' One declaration makes three separate Boolean fields, each False until code sets it.
    ''' </summary>
    Friend Basic, Ultimate, Professional As Boolean
    Friend Sql_Okey As Boolean
    ''' <summary>
    ''' Being Shared, project_folder holds one path for the whole process. It is Nothing until
    ''' assigned, so path building with it before then must allow for Nothing.
    ''' </summary>
    Public Shared project_folder As String


    ''' <summary>
    ''' last_mode_runtime is Private, like screen_sec_blok, and False by default.
    ''' </summary>
    Dim last_mode_runtime As Boolean

    Friend fast_runtime_type As Integer

    ' Per SQL table: the last LastValue counter, its minimum and the table name, filled by
    ' ControlPanel.LastValueDoldur. Shared, as the runtime's worker threads read them too.
    Friend Shared LastValue As Long() = {}
    ''' <summary>
    ''' Like LastValue, these arrays start empty rather than Nothing, so Length is 0 and loops over
    ''' them do nothing before they are filled. The three arrays are indexed together, so index i in
    ''' each refers to the same table.
    ''' </summary>
    Friend Shared LastValueMinimum As Long() = {}
    Friend Shared LastValueTableName As String() = {}
    ' The runtime start-up countdown; RuntimeStartUp sets 5000 (Runtime) or 5001 (Development).
    Friend say As Integer

#End Region

#Region ""

    ''' <summary>
    ''' These ten fields are typed As Object, so member calls on them are late-bound. A wrong member
    ''' name or argument fails only at run time with a MissingMemberException, not at build time.
    ''' </summary>
    Friend DralaLioScadaObject_1 As Object
    Friend DralaLioScadaObject_2 As Object
    Friend DralaLioScadaObject_3 As Object
    Friend DralaLioScadaObject_4 As Object
    Friend DralaLioScadaObject_5 As Object
    Friend DralaLioScadaObject_6 As Object
    Friend DralaLioScadaObject_7 As Object
    Friend DralaLioScadaObject_8 As Object
    Friend DralaLioScadaObject_9 As Object
    Friend DralaLioScadaObject_10 As Object

#End Region

    Friend SymbolAvailable As Boolean


#Region "Alarm Olusturma Ozelligi Tanimlari  V5.058"

#End Region

    Private VersiyonHatali As Boolean

    Friend ScreenDesignerLeft As Boolean
    Friend ScreenDesignerRight As Boolean
    Friend ScreenDesignerBottom As Boolean


    ''' <summary>
    ''' These strings are also Nothing until assigned.
    ''' </summary>
    Friend VerUpdateTime As String
    Friend LastStartUpDt As String
    Friend LastSendedSerialNo As String


    ''' <summary>
    ''' Typed As Object, WSHShell is late-bound like the fields above, and it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private WSHShell As Object



#Region "Windows Api Deklerasyonları"
    ''' <summary>
    ''' SWP_SHOWWINDOW is the SetWindowPos flag that shows the window as part of the move or resize.
    ''' </summary>
    Const SWP_SHOWWINDOW = &H40
    ''' <summary>
    ''' SetWindowPos moves, resizes and changes the z-order of a window in one call. hWndInsertAfter
    ''' picks its place in the z-order, and wFlags picks which of these changes apply. It returns
    ''' nonzero on success.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' FindWindowA is the ANSI form. It returns 0 when no top-level window matches, and passing
    ''' Nothing for either argument makes that argument match any window.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' taskBar is 0 until assigned, and it is typed Integer to match the handle parameters of the
    ''' API declarations around it.
    ''' </summary>
    Private taskBar As Integer
    ''' <summary>
    ''' PostMessage only queues the message on the target window's thread and returns at once,
    ''' without waiting for it to be handled. It is Public, so code outside this form can call it
    ''' too.
    ''' </summary>
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

#End Region

#Region "Ana Form Deklerasyonları"
    ''' <summary>
    ''' OsBits is Shared, so its value is common to all instances, and it is False until set.
    ''' </summary>
    Friend Shared OsBits As Boolean
#End Region
    ''' <summary>
    ''' olsunac is Private and False by default.
    ''' </summary>
    Dim olsunac As Boolean


#Region "  UYGULAMAYI SONLANDIRACAK API PARAMETRELERİ"

    ''' <summary>
    ''' WM_QUIT is meant to be posted, for example with PostMessage above, not sent. When the
    ''' receiving thread's message loop takes it out of the queue, GetMessage returns 0 and the loop
    ''' ends.
    ''' </summary>
    Const WM_QUIT = 18

#End Region

#Region "Denetleme Modu Aktifleştirlmesi Windows APİ Deklerasyonu"

    ''' <summary>
    ''' In a 32-bit process on 64-bit Windows, passing False lets file calls reach the real System32
    ''' folder instead of being redirected. The setting applies only to the calling thread and
    ''' should be turned back on with True once those calls are done.
    ''' </summary>
    Private Declare Function Wow64EnableWow64FsRedirection Lib "kernel32.dll" (ByVal Enable As Boolean) As Boolean

#End Region

End Class
