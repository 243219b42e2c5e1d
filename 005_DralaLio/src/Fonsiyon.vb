' Declares a Windows form that holds designer-created buttons, labels, a combo box and a timer,
' plus state fields other code in the assembly can set, MCI notification codes and a winmm
' text-command import; disposal frees the designer container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Fonsiyon
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button17 As System.Windows.Forms.Button

    Friend Input As String
    Friend DisableAlrGitti As Boolean
    Friend MyParentForm As Screen
    Friend Alarmdan As Boolean

    ''' <summary>
    ''' The window message MCI posts to a callback window once a command sent with the notify flag
    ''' completes; the four status flags are distinct bits, so each can be tested separately.
    ''' </summary>
    Private Const MM_MCINOTIFY As Integer = &H3B9
    Private Const MCI_NOTIFY_SUCCESS As Integer = &H1
    Private Const MCI_NOTIFY_SUPERSEDED As Integer = &H2
    Private Const MCI_NOTIFY_ABORTED As Integer = &H4
    Private Const MCI_NOTIFY_FAILURE As Integer = &H8
    Dim SesKayıt As Boolean

    ''' <summary>
    ''' The ANSI entry point writes results into a preallocated string buffer of length
    ''' uReturnLength.
    ''' </summary>
    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
