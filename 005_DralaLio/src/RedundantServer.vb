' Opens a listener for the redundancy partner and serves a single connection on a background
' thread. Main reads the port from ControlPanel and hands the listener to RedundantSession. Its
' constructor stores the partner's addresses in shared fields. ProcessThread then blocks for one
' client and passes it to RedProcessClass.
Imports System.Net.Sockets
Imports System.Threading
Public Class RedundantServer
    Public Shared Sub Main()
        ' Any failure, such as the port already being in use, ends Main silently with no thread
        ' started.
        On Error GoTo Hata
        Dim tcpListener As New TcpListener(CType(ControlPanel.RedLocPortNm.Value, Int32))
        tcpListener.Start()
        Dim myServer As New RedundantSession(tcpListener)
        Dim myThread As New Thread(New ThreadStart(AddressOf myServer.ProcessThread))
        myThread.Start()
Hata:
    End Sub

End Class

Public Class RedundantSession

    Public Shared tcpListener As TcpListener
    Public Shared clientSocket As TcpClient
    Public Shared RuntimeKapandı As Boolean
    Public Shared EnableIpAdres As String
    Public Shared EnableIpAdres2 As String


    Public Sub New(ByVal tcpListener As TcpListener)
        RedundantSession.tcpListener = tcpListener
        EnableIpAdres = ControlPanel.RedPartIpTxtB.Text
        Dim index As Integer
        If Tag_Creator.ServerIpArray.Length > 0 Then
            index = Array.IndexOf(Tag_Creator.ServerIpArray, EnableIpAdres & ":" & ControlPanel.RedPartPortNm.Value)
            If index > -1 Then
                Dim ip2 As String = Tag_Creator.ServerIp2Array(index)
                Dim IpParts() As String = Split(ip2, ":")
                If IpParts.Length > 1 Then
                    EnableIpAdres2 = IpParts(0)
                End If
            End If
        End If
        If EnableIpAdres2 = "" Then EnableIpAdres2 = EnableIpAdres
    End Sub

    Public Sub ProcessThread()
        Try
            ' Accepts one client only. Errors, including a stopped listener, are swallowed and the
            ' thread ends.
            clientSocket = tcpListener.AcceptTcpClient()
            Dim processClass As New RedProcessClass(clientSocket, tcpListener)
        Catch err As Exception
        End Try
    End Sub


End Class
