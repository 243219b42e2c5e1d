Imports System.Net.Sockets

Public Class DralaLioSession
    Public Shared tcpListener As TcpListener
    Public Shared clientSocket As New TcpClient
    Public Shared EnableIpAdres(-1) As String

    Sub New(ByVal tcpListener As TcpListener)
        DralaLioSession.tcpListener = tcpListener
        ControlPanel.CheckBox3_Checked = ControlPanel.CheckBox3.Checked
        If ControlPanel.CheckBox3.Checked = False Then
            ReDim EnableIpAdres(ControlPanel.IpComboBox.Items.Count - 1)
            For I = 0 To ControlPanel.IpComboBox.Items.Count - 1
                EnableIpAdres(I) = ControlPanel.IpComboBox.Items.Item(I).ToString
            Next
        End If
    End Sub

    Public Sub ProcessThread()

        Try
            clientSocket = tcpListener.AcceptTcpClient
            Dim processor As New DralaLioProcessClass(clientSocket, tcpListener)
        Catch ex As Exception
        End Try

    End Sub

End Class
