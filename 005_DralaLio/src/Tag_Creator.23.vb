' Polls a set of TCP servers from a form timer and runs each request on its own background worker.
' A task is an ArrayList holding the server index, time out, request text, kind, write ids, silent
' flag and poke time. CreateBackWorkServer passes it to TcpBackWorker_DoWork, and
' TcpBackWorker_RunWorkerCompleted acts on the answer according to its kind. Per-server arrays
' indexed like TcpIp_Query(0) hold the state: TcpRestartServer is a countdown in ticks,
' TcpComError a failure count and TcpReadBlock a pending-read flag. SrvSenkCallList holds
' addresses whose tag list sync is still open, and DisableServer holds those left out; when
' SrvSenkCallList empties, ServerSenkronCountCheck reports the outcome.
Imports System.ComponentModel
Imports System.IO.Ports
Imports System.ComponentModel.Design
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick first counts down restart timers and starts a new tag list sync for any server
    ''' that reaches zero, then alternates between sending reads and calling TcpWriteValueAll.
    ''' </summary>
    Private Sub TcpTimer_Tick(sender As Object, e As EventArgs) Handles TcpTimer.Tick
        ' Any failing statement is skipped and execution goes on with the next one, so one bad
        ' server entry does not end the tick.
        On Error Resume Next
        Dim TcpSrv As Integer, SendTask As ArrayList, TcpReadTagblock As Integer
        If TcpRestartServer.Length > 0 Then
            For TcpSrv = 0 To TcpRestartServer.Length - 1
                ' A disabled server's countdown is frozen, so it is never restarted here.
                If DisableServer.IndexOf(TcpIp_Query(0)(TcpSrv)) = -1 Then
                    If TcpRestartServer(TcpSrv) > 0 Then
                        TcpRestartServer(TcpSrv) -= 1 'Dizi elemanı sureyi ifade eder 
                        If TcpRestartServer(TcpSrv) = 0 Then 'Sure sıfır olduğunda yeniden senkron baslat
                            ' Because of the sync list check, a second sync for the same address
                            ' cannot start while one is still open.
                            If SrvSenkCallList.IndexOf(TcpIp_Query(0)(TcpSrv)) = -1 Then
                                SrvSenkCallList.Add(TcpIp_Query(0)(TcpSrv))
                                ' The failure count is reset so the new sync gets its full set of
                                ' retries, and the read flag is cleared so an old pending read no
                                ' longer blocks the server.
                                TcpComError(TcpSrv) = 0
                                TcpReadBlock(TcpSrv) = False
                                ' Task layout: 0 server index, 1 time out in ms, 2 request, 3
                                ' kind, 4 write ids (-1 for none), 5 silent, 6 poke time; silent
                                ' True keeps a timed restart from showing the summary.
                                SendTask = New ArrayList
                                SendTask.Add(TcpSrv)
                                SendTask.Add(ControlPanel.NumericUpDown6.Value)
                                SendTask.Add("Tag List" & Chr(2))
                                SendTask.Add("TagList")
                                SendTask.Add(-1)
                                SendTask.Add(True)
                                SendTask.Add(ControlPanel.NumericUpDown19.Value)
                                CreateBackWorkServer(SendTask)
                            End If
                        End If
                    End If
                End If
            Next

        End If
        ' ReadWriteSelect flips on every tick, so reads and writes never go out on the same tick.
        If ReadWriteSelect = True Then
            ReadWriteSelect = False
            For TcpReadTagblock = 0 To TcpReadBlock.Count - 1
                ' A read is sent only if none is pending, the sync is finished, no countdown runs
                ' and the server is not disabled; the flag set here is cleared when the ReadValue
                ' answer arrives, so each server has at most one read in flight.
                If TcpReadBlock(TcpReadTagblock) = False Then
                    If SrvSenkCallList.IndexOf(TcpIp_Query(0)(TcpReadTagblock)) = -1 Then 'senkronizasyonu bitti
                        If TcpRestartServer(TcpReadTagblock) = 0 Then 'rutin kopma varmı
                            If DisableServer.IndexOf(TcpIp_Query(0)(TcpReadTagblock)) = -1 Then  'tag siliniyormu
                                TcpReadBlock(TcpReadTagblock) = True
                                SendTask = New ArrayList
                                SendTask.Add(TcpReadTagblock)
                                SendTask.Add(ControlPanel.NumericUpDown6.Value)
                                ' The request is the command, a Chr(2) separator and the server's
                                ' entry from TcpIp_Query(1).
                                SendTask.Add("Read All" & Chr(2) & TcpIp_Query(1)(TcpReadTagblock))
                                SendTask.Add("ReadValue")
                                SendTask.Add(-1)
                                SendTask.Add(False)
                                SendTask.Add(ControlPanel.NumericUpDown19.Value)
                                CreateBackWorkServer(SendTask)
                            End If
                        End If
                    End If
                End If
            Next
        Else
            ReadWriteSelect = True
            TcpWriteValueAll()
        End If


    End Sub
    ''' <summary>
    ''' Each task gets a new BackgroundWorker, so several requests can run at once.
    ''' </summary>
    Private Sub CreateBackWorkServer(args As ArrayList)
        Dim bw As New BackgroundWorker
        bw.WorkerSupportsCancellation = True
        AddHandler bw.DoWork, AddressOf TcpBackWorker_DoWork
        AddHandler bw.RunWorkerCompleted, AddressOf TcpBackWorker_RunWorkerCompleted
        bw.RunWorkerAsync(args)
    End Sub
    ''' <summary>
    ''' Swaps the address at TcpSrv for its partner at the same index of the other array, in either
    ''' direction; with ServerIpArray {A, B} and ServerIp2Array {C, D}, B becomes D and D becomes B.
    ''' TekSefer allows one swap until the caller resets it, and the result is False if an array is
    ''' empty or the address is in neither.
    ''' </summary>
    Function TcpFindAlternateIp(TcpSrv As Integer)
        Dim index As Integer
        If ServerIpArray.Count = 0 Or ServerIp2Array.Count = 0 Then
            Return False
        ElseIf TekSefer = False Then
            TekSefer = True
            index = Array.IndexOf(ServerIpArray, TcpIp_Query(0)(TcpSrv))
            If index > -1 Then
                TcpIp_Query(0)(TcpSrv) = ServerIp2Array(index)
                Return True
            End If

            index = Array.IndexOf(ServerIp2Array, TcpIp_Query(0)(TcpSrv))
            If index > -1 Then
                TcpIp_Query(0)(TcpSrv) = ServerIpArray(index)
                Return True
            End If
            Return False
        Else
            Return False
        End If
    End Function
    Private Sub TcpBackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        On Error Resume Next
        Dim CountTag As Integer
        Dim SendTask As ArrayList, WriteId As Integer, WriteIdIndex As Integer

        ' Result layout from DoWork: 0 server index, 1 answer (empty on failure), 2 kind, 3
        ' request text, 4 write ids, 5 silent.
        CountTag = e.Result(0)
        If e.Result(2) = "ReadValue" Then
            ' Once the timer is stopped, late answers are dropped and TcpReadBlock stays set.
            If TcpTimer.Enabled = False Then
                Exit Sub
            End If
            TcpReadBlock(CountTag) = False 'okuma paketi gene gönderilebilir

            TcpReadValueResult(CountTag, e.Result(1))
        ElseIf e.Result(2) = "Write" Then
            If TcpTimer.Enabled = False Then
                Exit Sub
            End If
            ' Only the exact text "Write Answer" counts as success; any other answer, including an
            ' empty one, takes the failure path.
            If e.Result(1) = "Write Answer" Then
                TcpComError(CountTag) = 0
                ' Written ids are removed from TcpReadBlockTagId, which is searched by each id's
                ' string form.
                For Each WriteId In e.Result(4)
                    WriteIdIndex = TcpReadBlockTagId.IndexOf(WriteId.ToString)
                    If WriteIdIndex > -1 Then TcpReadBlockTagId.RemoveAt(WriteIdIndex)
                Next
            Else
                ' A retry resends the same request and ids, and Exit Sub keeps those ids listed
                ' while the retry runs; if a countdown is already running, nothing is resent and
                ' the ids are released below.
                If TcpComError(CountTag) < 10 Then
                    TcpComError(CountTag) += 1
                    If TcpRestartServer(CountTag) = 0 Then
                        SendTask = New ArrayList
                        SendTask.Add(CountTag)
                        SendTask.Add(ControlPanel.NumericUpDown6.Value)
                        SendTask.Add(e.Result(3))
                        SendTask.Add("Write")
                        SendTask.Add(e.Result(4))
                        SendTask.Add(False)
                        SendTask.Add(ControlPanel.NumericUpDown19.Value)
                        CreateBackWorkServer(SendTask)
                        Exit Sub
                    End If
                Else


                    ' The countdown is 600000 divided by half of NumericUpDown7, and it drops by
                    ' one each tick; a value of 500 gives 600000 / 250 = 2400 ticks before the
                    ' timer restarts sync.
                    TcpRestartServer(CountTag) = decimal.Divide(New Decimal(600000), (decimal.Divide(ControlPanel.NumericUpDown7.Value, 2)))
                End If
                ' After the write is given up, its ids are released just as on success.
                For Each WriteId In e.Result(4)
                    WriteIdIndex = TcpReadBlockTagId.IndexOf(WriteId.ToString)
                    If WriteIdIndex > -1 Then TcpReadBlockTagId.RemoveAt(WriteIdIndex)
                Next
            End If

        ElseIf e.Result(2) = "TagList" Then
            ' A connected answer clears the failure count and the countdown, then closes this
            ' server's sync entry.
            If ServerConnected(CountTag, e.Result(1), e.Result(5)) Then

                TcpComError(CountTag) = 0
                TcpRestartServer(CountTag) = 0

                ServerSenkronCountCheck(TcpIp_Query(0)(CountTag), e.Result(5))

            Else
                If AnaSayfa.RuntimeAcik = True Then 'Runtime acık ise hata ver yok ise servera yeniden baglantı fırsatı ver
                    If DisableServer.IndexOf(TcpIp_Query(0)(CountTag)) = -1 Then

                        'Bir kısım senkron alınması gerekli backword worker temiz olmayabilir ve iş yapmayabilir
                        'Rutin ile yeniden aynı işlem yaptırılırsa backword worker gerekli işi verebilir
                        If TcpComError(CountTag) < 10 Then ' toplam 10 kez tekrar deneyecek yoksa server red list içine girecek
                            ' With the count starting at zero, failures one through ten each
                            ' resend, and the eleventh sets the countdown instead.
                            TcpComError(CountTag) += 1
                            ' While a countdown runs, nothing is sent and ServerSenkronCountCheck
                            ' is not called, so the address stays in SrvSenkCallList.
                            If TcpRestartServer(CountTag) = 0 Then

                                SendTask = New ArrayList
                                SendTask.Add(CountTag)
                                SendTask.Add(ControlPanel.NumericUpDown6.Value)


                                SendTask.Add("Tag List" & Chr(2))
                                SendTask.Add("TagList")
                                SendTask.Add(-1)
                                SendTask.Add(e.Result(5))
                                SendTask.Add(ControlPanel.NumericUpDown19.Value)
                                CreateBackWorkServer(SendTask)
                            End If
                        Else
                            ' With the countdown set, the summary in ServerSenkronCountCheck lists
                            ' this server as not connected.
                            TcpRestartServer(CountTag) = decimal.Divide(New Decimal(600000), (decimal.Divide(ControlPanel.NumericUpDown7.Value, 2)))
                            ServerSenkronCountCheck(TcpIp_Query(0)(CountTag), e.Result(5))
                        End If

                    Else


                        ' Disabled servers are not retried; TekSefer is reset so that
                        ' TcpFindAlternateIp may swap in the partner address, which is then also
                        ' added to DisableServer.
                        If DisableServer.IndexOf(TcpIp_Query(0)(CountTag)) = -1 Then DisableServer.Add(TcpIp_Query(0)(CountTag))

                        TekSefer = False
                        If TcpFindAlternateIp(CountTag) Then
                            DisableServer.Add(TcpIp_Query(0)(CountTag))
                        End If

                        ServerSenkronCountCheck(TcpIp_Query(0)(CountTag), e.Result(5))

                    End If
                Else
                    ' When runtime is not open, a failed tag list closes the progress form without
                    ' any retry.
                    ControlPanel.prog_form.Close()
                End If

            End If
        End If


    End Sub
    ''' <summary>
    ''' Closes the sync entry for ServerIp, also when ServerIp is a secondary address whose primary
    ''' at the same index is the one in SrvSenkCallList. Once no sync remains and silent is False,
    ''' it closes the progress form and asks whether to continue if any server is disabled or
    ''' counting down.
    ''' </summary>
    Public Sub ServerSenkronCountCheck(ServerIp As String, silent As Boolean)
        On Error Resume Next
        Dim ServerIpIndex As Integer
        If SrvSenkCallList.IndexOf(ServerIp) > -1 Then
            SrvSenkCallList.RemoveAt(SrvSenkCallList.IndexOf(ServerIp))
        ElseIf ServerIp2Array.Count > 0 Then
            ServerIpIndex = Array.IndexOf(ServerIp2Array, ServerIp)
            If ServerIpIndex > -1 Then
                If SrvSenkCallList.IndexOf(ServerIpArray(ServerIpIndex)) > -1 Then
                    SrvSenkCallList.RemoveAt(SrvSenkCallList.IndexOf(ServerIpArray(ServerIpIndex)))
                End If
            End If
        End If
        If silent = False Then
            Dim errstr As String, Serverbar As Boolean, ServerRestart As String
            ' Only the last sync to close shows the summary; earlier ones just remove their entry.
            If SrvSenkCallList.Count = 0 Then
                ControlPanel.prog_form.Visible = False
                ControlPanel.prog_form.Close()
                errstr = ""
                If DisableServer.Count > 0 Then
                    Serverbar = True
                    errstr = "Disable Server List(Invalid Tag Name or Type):"
                    ' Entries are joined with commas, and the last one ends the line.
                    For TcpReadTagblock = 0 To DisableServer.Count - 1
                        If TcpReadTagblock < DisableServer.Count - 1 Then
                            errstr += DisableServer(TcpReadTagblock) & ","
                        Else
                            errstr += DisableServer(TcpReadTagblock) & vbNewLine
                        End If
                    Next
                End If

                For TcpSrv = 0 To TcpRestartServer.Count - 1
                    ' A countdown above zero means the server was given up and waits for a timed
                    ' restart; disabled servers are listed above instead.
                    If TcpRestartServer(TcpSrv) > 0 Then
                        If DisableServer.IndexOf(TcpIp_Query(0)(TcpSrv)) = -1 Then
                            If ServerRestart = "" Then ServerRestart = "Not Connected Server List:"
                            Serverbar = True
                            If TcpSrv < TcpRestartServer.Count - 1 Then
                                ServerRestart += TcpIp_Query(0)(TcpSrv) & ","
                            Else
                                ServerRestart += TcpIp_Query(0)(TcpSrv) & " This server to be checked each 10 minute." & vbNewLine
                            End If
                        End If
                    End If
                Next
                If ServerRestart <> "" Then errstr += ServerRestart & Chr(13) & Chr(10)
                If Serverbar = True Then
                    errstr += "Are you want to continue press Yes. If you want to exit runtime press No"
                    ' Yes leaves everything running; No sets AnaSayfa.ServerErrorCancel to True.
                    If MsgBox(errstr, vbYesNo) = vbYes Then

                    Else
                        AnaSayfa.ServerErrorCancel = True

                    End If
                End If

            End If

        End If

    End Sub



    ''' <summary>
    ''' Sends one request of a task (server index, time out in ms, request text, kind, write ids,
    ''' silent, poke time in ms) to the DralaLio server TcpIp_Query(0)(index), "ip:port", and reads
    ''' the answer, waiting the poke time between reads; the result is the task again with the
    ''' answer in place of the time out (empty on failure).
    ''' </summary>
    Private Sub TcpBackWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim args As ArrayList = e.Argument
        Dim cevap As String = ""
        Try
            ' If the entry has no colon, adres(1) fails and the Catch leaves the answer empty.
            Dim adres() As String = Split(TcpIp_Query(0)(args(0)), ":")
            Using client As New System.Net.Sockets.TcpClient
                Dim ar As IAsyncResult = client.BeginConnect(adres(0), CInt(adres(1)), Nothing, Nothing)
                ' The connect is bounded by the time out in args(1); if it fails or does not
                ' finish in time, cevap stays empty.
                If ar.AsyncWaitHandle.WaitOne(CInt(args(1)), True) AndAlso client.Connected Then
                    client.EndConnect(ar)
                    Dim akis As System.Net.Sockets.NetworkStream = client.GetStream()
                    akis.ReadTimeout = args(1)
                    akis.WriteTimeout = args(1)
                    ' The request and the answer both use Encoding.Default.
                    Dim gonder() As Byte = System.Text.Encoding.Default.GetBytes(args(2))
                    akis.Write(gonder, 0, gonder.Length)
                    Dim tampon(client.ReceiveBufferSize - 1) As Byte
                    Dim alinan As New System.Text.StringBuilder
                    Dim n As Integer
                    ' Reading stops only when Read returns 0, that is when the server closes the
                    ' connection; a read that waits past the time out throws, and the Catch
                    ' discards any partial answer. After each read, the poke time sleep gives the
                    ' server time to send more.
                    Do
                        n = akis.Read(tampon, 0, tampon.Length)
                        alinan.Append(System.Text.Encoding.Default.GetString(tampon, 0, n))
                        System.Threading.Thread.Sleep(CInt(args(6)))
                    Loop While n > 0
                    cevap = alinan.ToString
                End If
            End Using
        Catch ex As Exception
        End Try
        ' This is built outside the Try, so every task yields a result with its index and kind
        ' even on failure.
        e.Result = New ArrayList From {args(0), cevap, args(3), args(2), args(4), args(5)}
    End Sub

End Class
