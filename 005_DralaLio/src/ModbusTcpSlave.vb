Imports System.Threading
Imports System.Net.Sockets

Public Class ModbusTcpSlave

    Public Shared Sub Main()
        On Error GoTo MB_Error

        ' listen for connections

        Dim tcpListener As New TcpListener(CInt(ControlPanel.NumericUpDown21.Value)) '' originally 502 
        tcpListener.Start()

        ' session holds the object responsible for communicating to the client
        Dim session = New ModbusTcpSession(tcpListener)
        Dim thread = New System.Threading.Thread(AddressOf session.ProcessThread)
        thread.Start()

MB_Error:
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Modbus TCP Slave cannot start!")
        Return

    End Sub

End Class
