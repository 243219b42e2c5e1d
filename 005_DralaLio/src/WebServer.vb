Imports System
Imports System.Web
Imports System.Net.Sockets
Imports System.Threading
Imports System.Data.OleDb

Public Class WebServer
    Public Shared Sub Main()
        ' Any failure, such as a port already in use, jumps to the end and no accept thread
        ' starts.
        On Error GoTo hata
        Dim tcpListener As TcpListener
        ' This constructor listens on all local addresses at the control panel's port.
        tcpListener = New TcpListener(Convert.ToInt32(ControlPanel.NumericUpDown12.Value))
        tcpListener.Start()
        Dim http As New HTTPSession(tcpListener)
        Dim t As New Thread(AddressOf http.ProcessThread)
        t.Start()
hata:
    End Sub
End Class

Public Class HTTPSession


    Public Shared tcpListener As TcpListener
    Public Shared clientSocket As TcpClient
    Public Shared User_Arr As New ArrayList
    Public Shared User_Arr_Name As New ArrayList
    Public Shared User_Arr_Time As New ArrayList
    Public Shared RuntimeKapandı As Boolean

    Public Sub New(ByVal tcpListener As TcpListener)
        HTTPSession.tcpListener = tcpListener
    End Sub

    Public Sub ProcessThread()

        Try
            ' Blocks this thread until a browser connects.
            clientSocket = tcpListener.AcceptTcpClient()
            Dim reader As WebProcessClass = New WebProcessClass(clientSocket, tcpListener)
        Catch ex As Exception

        End Try
    End Sub
End Class
