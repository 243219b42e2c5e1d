' Shared lists gather received serial write data and redundant write, event and alarm entries
' across the form, while Chr and Asc convert between a byte and a one-character string via the
' system default encoding.
Imports System
Imports System.Data

Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Management
Imports Microsoft.Win32
Imports Fenvovo.ClientAce.OpcDaClient
Imports Fenvovo.ClientAce.BrowseControls
Imports System.IO.Ports

Imports System.Windows.Forms

Imports Neodynamic.SDK.Barcode
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

  'Received serial write message
    Public Shared WriteReceived_TNM As New ArrayList
    Public Shared WriteReceived_Index As New ArrayList
    Public Shared WriteReceived_Value As New ArrayList
    Public Shared WriteReceived_IP As New ArrayList
    Public Shared TagList_Str(0) As String
    Public Shared RedundantWrite As New ArrayList
    Public Shared RedundantEvent As New ArrayList
    Public Shared RedundantAlarm As New ArrayList

    ''' <summary>
    ''' CByte throws OverflowException outside 0–255, and the result depends on the default code
    ''' page; for example, 65 gives "A".
    ''' </summary>
    Public Function Chr(ByVal i As Integer) As Object
        Dim a(0) As Byte
        a(0) = CByte(i)
        Return System.Text.Encoding.Default.GetString(a, 0, 1)
    End Function

    Public Function Asc(ByVal c As Char) As Object
        ' Only the first encoded byte is returned, so a character that encodes to several bytes
        ' loses the rest.
        Dim a As Byte() = System.Text.Encoding.Default.GetBytes(CStr(c))
        Return a(0)
    End Function

End Class
