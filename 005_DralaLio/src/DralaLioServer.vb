Imports System.Threading
Imports System.Net.Sockets
Imports System.Array
Public Class DralaLioServer


    Public Shared Sub Main()
        On Error GoTo L0
        Dim listenThread As System.Threading.Thread

        Dim listener As New TcpListener(ControlPanel.NumericUpDown1.Value)
        listener.Start()

        Dim session As New DralaLioSession(listener)
        listenThread = New Thread(New ThreadStart(AddressOf session.ProcessThread))
        listenThread.Start()
L0:
    End Sub


End Class
