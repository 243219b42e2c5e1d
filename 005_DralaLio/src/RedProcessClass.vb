Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class RedProcessClass
    ''' <summary>
    ''' The constructor serves the first accepted client at once; from then on each request re-arms
    ''' the listener, so clients are handled one at a time through a chain of accept callbacks.
    ''' </summary>
    Public Sub New(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)
        ProcessRequest(clientSocket, oListener)
    End Sub
    Public Sub ProcessRequestSocket(ByVal oAr As IAsyncResult)

        On Error Resume Next

        ' Exiting here skips the re-arm at the end of ProcessRequest, so no further connections
        ' are accepted after this point.
        If ControlPanel.Red_Disableden = True Then Exit Sub
        Dim oListener As TcpListener
        Dim clientSocket As TcpClient

        oListener = CType(oAr.AsyncState, TcpListener)
        clientSocket = New TcpClient

        clientSocket = oListener.EndAcceptTcpClient(oAr)
        ProcessRequest(clientSocket, oListener)

    End Sub

    Protected Sub ProcessRequest(ByVal clientSocket As TcpClient, ByVal oListener As TcpListener)

        On Error GoTo HataYakalandi

        Dim RemoteIPAdress As System.Net.IPEndPoint
        RemoteIPAdress = clientSocket.Client.RemoteEndPoint

        ' Only the two configured partner addresses are served. A rejected client is disconnected,
        ' and execution then falls through to the handler label, which closes the socket and
        ' re-arms the listener.
        If RedundantSession.EnableIpAdres <> RemoteIPAdress.Address.ToString And RedundantSession.EnableIpAdres2 <> RemoteIPAdress.Address.ToString Then
            clientSocket.Client.Disconnect(True)
        Else

            Dim buffer As Byte() = New Byte(clientSocket.ReceiveBufferSize - 1) {}
            Dim bytesRead As Integer = 0
            Dim contentBuilder As New StringBuilder()
            Dim clientStream As NetworkStream = clientSocket.GetStream()

            ' If a read or write takes longer than 10 seconds, it raises an error that jumps to
            ' the handler, so no reply is sent.
            clientStream.ReadTimeout = 10000
            clientStream.WriteTimeout = 10000

            ' A message ends with Chr(2), as each of its fields does, so a read that stops short of
            ' it waits for the rest, unless the partner has closed.
            Do
                bytesRead = clientStream.Read(buffer, 0, buffer.Length)
                contentBuilder.AppendFormat("{0}", System.Text.Encoding.Default.GetString(buffer, 0, bytesRead))
                System.Threading.Thread.Sleep(1)
            Loop While clientStream.DataAvailable Or (bytesRead > 0 And Not contentBuilder.ToString.EndsWith(Chr(2)))

            Dim bCevap As Byte()
            ' The first field is the command. For example,
            ' "Redundant",2,"Tag",2,"5",2,"Name",2,"Value",2 (with 2 standing for Chr(2)) splits
            ' into six fields, the last one empty.
            Dim icerik() As String = Split(contentBuilder.ToString, Chr(2))

            Dim Veri As New ArrayList

            If icerik(0) = "Runtime" Then
                If ControlPanel.CommFromRedundant = True Then
                    ' The reply appends the PLC connection fault flag as text, so the partner
                    ' learns both the role and the fault state.
                    Veri.AddRange(System.Text.Encoding.Default.GetBytes("Bendensin" & AnaSayfa.PlcConnectionFault.ToString))
                Else
                    Veri.AddRange(System.Text.Encoding.Default.GetBytes("Sendenim"))
                End If

            ElseIf icerik(0) = "Tag List" Then
                Dim sayac As Integer
                ' The tag strings are sent back to back, with no separator added here.
                For sayac = 0 To ControlPanel.TagList_Str.Length - 1
                    Veri.AddRange(System.Text.Encoding.Default.GetBytes(ControlPanel.TagList_Str(sayac)))
                Next
            ElseIf icerik(0) = "Read All" Then
                ' When CommFromRedundant is False, nothing is added, and the empty-reply check
                ' below answers "Bad Request".
                If ControlPanel.CommFromRedundant = True Then
                    Dim sayac As Integer
                    For sayac = 0 To Tag_Creator.TagTableTagValue.Length - 1
                        Veri.AddRange(System.Text.Encoding.Default.GetBytes(Tag_Creator.TagTableTagValue(sayac) & "¶" & Tag_Creator.TagTableTagName(sayac) & Chr(2)))
                    Next
                End If
            ElseIf icerik(0) = "Redundant" Then
                Dim sayac As Integer
                ' Each branch advances sayac past its arguments. In the example, the loop runs
                ' from 1 to 4; at 1 it reads "Tag" with index 5, name "Name" and value "Value",
                ' then jumps to 4, and the loop ends.
                For sayac = 1 To icerik.Length - 2
                    If icerik(sayac) = "Tag" Then
                        ' The write is queued only if the tag name at that index matches the
                        ' sender's name. A non-numeric or out-of-range index raises an error,
                        ' which goes to the handler without a reply.
                        If Tag_Creator.TagTableTagName(icerik(sayac + 1)) = icerik(sayac + 2) Then
                            ' Each queue is capped at 500000 entries. Items over the cap are
                            ' dropped, but the request is still answered "OK".
                            If ControlPanel.RedundantWrite.Count < 500000 Then
                                ControlPanel.RedundantWrite.Add(icerik(sayac + 1).ToString & Chr(2) & icerik(sayac + 3).ToString)
                            End If
                        End If
                        sayac += 3
                    ElseIf icerik(sayac) = "Event" Then
                        If ControlPanel.RedundantEvent.Count < 500000 Then
                            ControlPanel.RedundantEvent.Add(icerik(sayac + 1))
                        End If
                        sayac += 1
                    ElseIf icerik(sayac) = "Alarm" Then
                        If ControlPanel.RedundantAlarm.Count < 500000 Then
                            ControlPanel.RedundantAlarm.Add(icerik(sayac + 1) & Chr(2) & icerik(sayac + 2))
                        End If
                        sayac += 2
                    End If
                Next
                Veri.AddRange(System.Text.Encoding.Default.GetBytes("OK"))
            Else
                Veri.AddRange(System.Text.Encoding.Default.GetBytes("Bad Request"))
            End If

            If Veri.Count = 0 Then
                Veri.AddRange(System.Text.Encoding.Default.GetBytes("Bad Request"))
            End If

            ' The byte list is converted into the Byte() that the stream writes.
            bCevap = Veri.ToArray(GetType(Byte))

            clientStream.Write(bCevap, 0, bCevap.Length)
            clientStream.Close()
            clientSocket.Close()
            ' The listener is re-armed only after the reply and close, so the next client waits
            ' until this one is done.
            oListener.BeginAcceptSocket(New AsyncCallback(AddressOf ProcessRequestSocket), oListener)
            Exit Sub
        End If

HataYakalandi:
        ' Errors during cleanup are ignored so that the listener is still re-armed.
        On Error Resume Next
        clientSocket.Close()
        oListener.BeginAcceptSocket(New AsyncCallback(AddressOf ProcessRequestSocket), oListener)
    End Sub
End Class
