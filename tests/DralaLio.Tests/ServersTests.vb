Imports System.Net.Sockets
Imports System.Reflection
Imports Xunit
Imports DralaLio

' The program's servers through its own forms (default instances): the Modbus TCP slave's writes,
' the DralaLio tag client polling another tag server, and the web server of the runtime.
Public Class ServersTests

    ' A handler of a form that is not shown, as its button or cell click would run it.
    Private Shared Sub Press(ByVal form As Form, ByVal handler As String, ByVal e As EventArgs)
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {form, e})
    End Sub

    Private Shared Function Exchange(ByVal s As NetworkStream, ByVal q() As Byte, ByVal n As Integer) As Byte()
        s.Write(q, 0, q.Length)
        Dim buf(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim k As Integer = s.Read(buf, got, n - got)
            If k = 0 Then Exit While
            got += k
        End While
        Return buf
    End Function

    <Fact>
    Public Sub ModbusSlaveWriteSingleRegisterReachesTheTag()
        InternalTags(6)
        Tag_Creator.TagTableModbus(40001) = 6
        Tag_Creator.TagTableModbusType(40001) = "Usigned int16"
        Forms.Tag_Creator.Connected = True
        Dim port As Integer = FreePort()
        Forms.ControlPanel.NumericUpDown21.Value = port
        Forms.ControlPanel.CheckBox20.Checked = True
        ControlPanel.ModbusDisableden = False
        ' The program starts the slave on its UI thread, whose context the sessions post to.
        Dim old = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ModbusTcpSlave.Main()
        Try
            ' FC6, register 0 (40001) = 0x1234: the reply echoes the request.
            Dim q() As Byte = {0, 1, 0, 0, 0, 6, 1, 6, 0, 0, &H12, &H34}
            Using c As New TcpClient("127.0.0.1", port)
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                s.Write(q, 0, q.Length)
                Dim buf(11) As Byte
                Assert.Equal(12, s.Read(buf, 0, 12))
                Assert.Equal(q, buf)
            End Using
            ' The slave's timer, on this thread, hands the value to the tag.
            PtyLine.WaitFor(Function() Tag_Creator.TagTableTagValue(5) = "4660", 5000)
            Assert.Equal("4660", CStr(Tag_Creator.TagTableTagValue(5)))
        Finally
            ControlPanel.ModbusDisableden = True
            ModbusTcpSession.tcpListener.Stop()
            Forms.Tag_Creator.Connected = False
            Threading.SynchronizationContext.SetSynchronizationContext(old)
        End Try
    End Sub

    ' FC5 (coil 1 -> Tag_1), FC15 (coils 2-3 -> Tag_2, Tag_3) and FC16 (40001-40002 -> Tag_4,
    ' Tag_5) on one connection, started by the Control Panel's "Enable Modbus TCP Slave"; a write to
    ' an unmapped register gets exception 1 with its length.
    <Fact>
    Public Sub ModbusSlaveCoilAndMultipleWritesReachTheirTags()
        InternalTags(6)
        For a As Integer = 1 To 3
            Tag_Creator.TagTableModbus(a) = a
        Next
        Tag_Creator.TagTableModbus(40001) = 4 : Tag_Creator.TagTableModbusType(40001) = "Usigned int16"
        Tag_Creator.TagTableModbus(40002) = 5 : Tag_Creator.TagTableModbusType(40002) = "Usigned int16"
        Tag_Creator.TagTableModbus(40003) = 0
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.NumericUpDown21.Value = FreePort()
        cp.CheckBox20.Checked = True
        Forms.Tag_Creator.Connected = True
        Dim old = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        cp.CheckBox19.Checked = False
        cp.CheckBox19.Checked = True
        Try
            Using c As New TcpClient("127.0.0.1", CInt(cp.NumericUpDown21.Value))
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                Dim q() As Byte = {0, 1, 0, 0, 0, 6, 1, 5, 0, 0, &HFF, 0}
                Assert.Equal(q, Exchange(s, q, 12))
                q = New Byte() {0, 2, 0, 0, 0, 8, 1, 15, 0, 1, 0, 2, 1, &H3}
                Assert.Equal(New Byte() {0, 2, 0, 0, 0, 6, 1, 15, 0, 1, 0, 2}, Exchange(s, q, 12))
                q = New Byte() {0, 3, 0, 0, 0, 11, 1, 16, 0, 0, 0, 2, 4, &H1, &H2, &H0, &H9}
                Assert.Equal(New Byte() {0, 3, 0, 0, 0, 6, 1, 16, 0, 0, 0, 2}, Exchange(s, q, 12))
                q = New Byte() {0, 4, 0, 0, 0, 9, 1, 16, 0, 2, 0, 1, 2, 0, 1}
                Assert.Equal(New Byte() {0, 4, 0, 0, 0, 3, 1, &H90, 1}, Exchange(s, q, 9))
            End Using
            PtyLine.WaitFor(Function() CStr(Tag_Creator.TagTableTagValue(4)) = "9", 10000)
            Assert.Equal({"1", "1", "1", "258", "9"}, Enumerable.Range(0, 5).Select(Function(i) CStr(Tag_Creator.TagTableTagValue(i))).ToArray)
        Finally
            cp.CheckBox19.Checked = False
            Forms.Tag_Creator.Connected = False
            Threading.SynchronizationContext.SetSynchronizationContext(old)
        End Try
    End Sub

    ' The server & client tab lists the tags of a DralaLio tag server (here the program's own,
    ' started by EnableClient on a free port) and synchronises two of them with client tags; the
    ' connection's tag check and TcpTimer's polling then bring the server tag's value to the
    ' client tag, and a client tag's change to its server tag.
    <Fact>
    Public Sub ClientTagsFollowAnotherDralaLioServerAndWriteToIt()
        InternalTags(6, 1, "7")
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim tc As Tag_Creator = Forms.Tag_Creator
        Dim port As Integer = FreePort()
        cp.NumericUpDown1.Value = port
        cp.CheckBox3.Checked = True
        For Each l As ArrayList In {ControlPanel.WriteReceived_TNM, ControlPanel.WriteReceived_Index, ControlPanel.WriteReceived_Value, ControlPanel.WriteReceived_IP}
            l.Clear()
        Next
        ' The workers report to the UI thread's context, as the program's do.
        Dim old = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' Closes the connection's progress dialog if the servers never answer.
        Dim guard As New Timer With {.Interval = 10000}
        AddHandler guard.Tick, Sub()
                                   guard.Stop()
                                   cp.prog_form.Close()
                               End Sub
        Try
            cp.EnableClient()
            cp.DataGridView3.Rows.Clear()
            cp.TextBox2.Text = "127.0.0.1"
            cp.NumericUpDown2.Value = port
            Press(cp, "Button1_Click", EventArgs.Empty)
            ' Server Tag_1 -> client Tag_2, server Tag_4 <- client Tag_3.
            cp.DataGridView3(3, 0).Value = "Tag_2"
            cp.DataGridView3(3, 3).Value = "Tag_3"
            Press(cp, "Button8_Click", EventArgs.Empty)
            guard.Start()
            tc.connection_ac(False)
            guard.Stop()
            PtyLine.WaitFor(Function() CStr(tc.DataGridView1.Rows(1).Cells(3).Value) = "7", 10000)
            Assert.Equal("7", CStr(tc.DataGridView1.Rows(1).Cells(3).Value))
            tc.ValueRead(2, "42")
            PtyLine.WaitFor(Function() CStr(tc.DataGridView1.Rows(3).Cells(3).Value) = "42", 10000)
            Assert.Equal("42", CStr(tc.DataGridView1.Rows(3).Cells(3).Value))
        Finally
            guard.Dispose()
            tc.TcpTimer.Enabled = False
            cp.Al_Timer.Enabled = False
            ControlPanel.Disableden = True
            DralaLioSession.tcpListener.Stop()
            tc.Connected = False
            cp.DataGridView3.Rows.Clear()
            For Each r As DataGridViewRow In tc.DataGridView1.Rows
                r.Cells(6).Value = ""
            Next
            Threading.SynchronizationContext.SetSynchronizationContext(old)
        End Try
    End Sub

    ' One HTTP request as a browser sends it (the page's address as Referer), on another thread
    ' while this (the UI) thread keeps the runtime's timers going; Nothing when no answer came.
    Private Shared Function Http(ByVal port As Integer, ByVal path As String, ByVal referer As String, Optional ByVal header As String = "") As String
        Dim answer As String = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Using c As New TcpClient("127.0.0.1", port)
                                                  Dim s As NetworkStream = c.GetStream()
                                                  s.ReadTimeout = 20000
                                                  Dim q() As Byte = Text.Encoding.ASCII.GetBytes("GET " & path & " HTTP/1.1" & vbCrLf & "Host: 127.0.0.1:" & port & vbCrLf & "User-Agent: test" & vbCrLf & "Referer: " & referer & vbCrLf & header & vbCrLf)
                                                  s.Write(q, 0, q.Length)
                                                  Dim m As New IO.MemoryStream, buf(8191) As Byte, n As Integer
                                                  Do
                                                      n = s.Read(buf, 0, buf.Length)
                                                      m.Write(buf, 0, n)
                                                  Loop While n > 0
                                                  answer = Text.Encoding.GetEncoding(28591).GetString(m.ToArray)
                                              End Using
                                          Catch ex As Exception
                                          End Try
                                      End Sub)
        t.IsBackground = True
        t.Start()
        PtyLine.WaitFor(Function() Not t.IsAlive, 25000)
        Return answer
    End Function

    ' The web tab of the Control Panel serves screen Main (Label_1 and TextBox_1 on Tag_1) to user
    ' op1 (picked in UserSelectForWeb) of op1 and op2, with password protection, on the given port;
    ' the runtime is started as the main window starts it. Returns the users it replaced.
    Private Shared Function StartWebRuntimeForOp1(ByVal port As Integer) As List(Of Object())
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim users As List(Of Object()) = cp.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray).ToList
        Dim pick As New Timer With {.Interval = 50}
        AddHandler pick.Tick, Sub()
                                  If Not Forms.UserSelectForWeb.Visible Then Return
                                  pick.Stop()
                                  Try
                                      ' The chosen list starts with every user: both are deleted (Delete key), op1 added back.
                                      Forms.UserSelectForWeb.DataGridView2.Rows.Clear()
                                      Forms.UserSelectForWeb.DataGridView1.Rows(0).Cells(0).Selected = True
                                      Press(Forms.UserSelectForWeb, "Button1_Click", EventArgs.Empty)
                                  Finally
                                      Forms.UserSelectForWeb.OK_Button.PerformClick()
                                  End Try
                              End Sub
        Try
            Dim proje As String = NewProjectWithDatabase()
            InternalTags(6)
            ana.NewScreen("Main")
            Dim s As New DralaLio.Screen
            s.screen_satır_no = ana.DataGridView1.RowCount - 1
            s.Show()
            s.AddObject("Label", 10, 10)
            s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_1"
            s.AddObject("Text Box", 10, 50)
            s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_1"
            s.Close()
            Assert.True(ana.profil_kaydet(proje))
            cp.DataGridView1.Rows.Clear()
            cp.DataGridView1.Rows.Add("op1", "pw1", "5")
            cp.DataGridView1.Rows.Add("op2", "pw2", "5")
            cp.CheckBox12.Checked = False
            cp.CheckBox14.Checked = True
            cp.doldur(True)
            cp.ComboBox18.SelectedItem = "Main"
            Press(cp, "Button24_Click", EventArgs.Empty)
            pick.Start()
            Press(cp, "DataGridView9_CellClick", New DataGridViewCellEventArgs(2, 0))
            Assert.Equal("op1", CStr(cp.DataGridView9(2, 0).Value))
            cp.NumericUpDown12.Value = port
            cp.CheckBox12.Checked = True
            cp.ComboBox7.SelectedItem = "Main"
            ana.Development.PerformClick()
            Assert.True(ana.RuntimeAcik)
        Finally
            pick.Dispose()
        End Try
        Return users
    End Function

    Private Shared Sub StopWebRuntime(ByVal users As List(Of Object()))
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.CheckBox12.Checked = False
        RuntimeScreen.GetScreenForWeb = ""
        Forms.WebMainForm.Close()
        CloseRuntime(Forms.RuntimeScreen)
        Forms.ControlPanel.BarcodeReader_Close()
        cp.CheckBox14.Checked = False
        Forms.AnaSayfa.kayıt_profil = False
        If users Is Nothing Then Return
        cp.DataGridView1.Rows.Clear()
        For Each k As Object() In users
            cp.DataGridView1.Rows.Add(k)
        Next
    End Sub

    ' The session token the login of user:password gets, Nothing when refused.
    Private Shared Function Login(ByVal port As Integer, ByVal user As String, ByVal password As String) As String
        Dim ok As String = Http(port, "/html_form_action.asp?user=" & user & "&psw=" & password, "")
        Dim i As Integer = ok.IndexOf("url=Main.html?")
        If i < 0 Then Return Nothing
        Return ok.Substring(i + 14, ok.IndexOf("'", i) - i - 14)
    End Function

    ' A wrong password gets the login page again, the right one a session token; the page of Main
    ' is made by the runtime's web window, its image served, and a set from the page writes Tag_1,
    ' which the runtime shows.
    <Fact>
    Public Sub WebServerLogsInAUserServesTheScreenAndSetsTheTag()
        Dim port As Integer = FreePort()
        Dim users As List(Of Object()) = Nothing
        Try
            users = StartWebRuntimeForOp1(port)
            Dim wrong As String = Http(port, "/html_form_action.asp?user=op1&psw=pw2", "")
            Assert.Contains("html_form_action.asp", wrong)
            Dim token As String = Login(port, "op1", "pw1")
            Assert.NotNull(token)
            Dim page As String = "http://127.0.0.1:" & port & "/Main.html?" & token
            Assert.Contains("images/Main.png", Http(port, "/Main.html?" & token, page))
            Dim image As String = Http(port, "/images/Main.png?0.5?0?0?0", page)
            Assert.Contains(vbCrLf & vbCrLf & ChrW(&H89) & "PNG", image)
            Http(port, "/images/Main.png?0.6?2?TextBox_1?55", page)
            Assert.Equal("55", CStr(Forms.Tag_Creator.DataGridView1.Rows(0).Cells(3).Value))
            Assert.Equal("55", Forms.RuntimeScreen.Controls.Find("Label_1", True)(0).Text)
        Finally
            StopWebRuntime(users)
        End Try
    End Sub

    ' A browser's request longer than one read of the server (here a long cookie header) still
    ' logs the user in.
    <Fact>
    Public Sub WebServerLogsInFromARequestLongerThanOneRead()
        Dim port As Integer = FreePort()
        Dim users As List(Of Object()) = Nothing
        Try
            users = StartWebRuntimeForOp1(port)
            Dim ok As String = Http(port, "/html_form_action.asp?user=op1&psw=pw1", "", "Cookie: c=" & New String("a"c, 2000) & vbCrLf)
            Assert.Contains("url=Main.html?", ok)
        Finally
            StopWebRuntime(users)
        End Try
    End Sub

    ' The first request for Main, whose web window is not open yet, checks its users as later
    ' requests do: op2 is refused, op1 then gets the page.
    <Fact>
    Public Sub WebScreenOfOneUserIsRefusedToAnotherOnTheFirstRequest()
        Dim port As Integer = FreePort()
        Dim users As List(Of Object()) = Nothing
        Try
            users = StartWebRuntimeForOp1(port)
            Dim token As String = Login(port, "op2", "pw2")
            Dim first As String = Http(port, "/Main.html?" & token, "http://127.0.0.1:" & port & "/Main.html?" & token)
            Assert.Contains("not authorized", first)
            Assert.DoesNotContain("images/Main.png", first)
            token = Login(port, "op1", "pw1")
            Assert.Contains("images/Main.png", Http(port, "/Main.html?" & token, "http://127.0.0.1:" & port & "/Main.html?" & token))
        Finally
            StopWebRuntime(users)
        End Try
    End Sub

    ' The served image of the screen shows its objects: pixels of TextBox_1 differ from the
    ' panel's background beside it.
    <Fact>
    Public Sub WebScreenImageShowsItsObjects()
        Dim port As Integer = FreePort()
        Dim users As List(Of Object()) = Nothing
        Try
            users = StartWebRuntimeForOp1(port)
            Dim token As String = Login(port, "op1", "pw1")
            Dim page As String = "http://127.0.0.1:" & port & "/Main.html?" & token
            Http(port, "/Main.html?" & token, page)
            Dim answer As String = Http(port, "/images/Main.png?0.5?0?0?0", page)
            Dim png() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(answer.Substring(answer.IndexOf(vbCrLf & vbCrLf) + 4))
            Dim web As RuntimeScreen_Client = CType(RuntimeScreen.RemoteScreen_Arr(RuntimeScreen.RemoteScreenName_Arr.IndexOf("Main")), RuntimeScreen_Client)
            Dim box As Control = web.Controls.Find("TextBox_1", True)(0)
            Dim at As Drawing.Point = CType(web.GetParentLocation(box), Drawing.Point) + New Drawing.Size(box.Location)
            Using img As New Drawing.Bitmap(New IO.MemoryStream(png))
                Dim beside As Drawing.Color = img.GetPixel(at.X + box.Width + 5, at.Y + box.Height \ 2)
                Assert.NotEqual(beside.ToArgb, img.GetPixel(at.X + box.Width \ 2, at.Y + box.Height \ 2).ToArgb)
            End Using
        Finally
            StopWebRuntime(users)
        End Try
    End Sub

    ' The mode buttons of the Server & Client tab show the tag server's panel (Server), the
    ' client's servers (Client), both, or neither (Local); enabling the Modbus slave shows its panel.
    <Fact>
    Public Sub ServerAndClientPanelsShowForTheirModes()
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.NumericUpDown21.Value = FreePort()
        ' Opened from the main window, as its child (a runtime test may have left the main window hidden).
        RuntimeSwitchTests.MainWindowShown()
        cp.Show()
        Try
            cp.TabControl1.SelectedTab = cp.TabPage2
            Dim shown = Function() New Boolean() {cp.GroupBox4.Visible, cp.GroupBox6.Visible, cp.GroupBox5.Visible}
            cp.RadioButton2.Checked = True
            Assert.Equal({True, False, False}, shown())
            cp.RadioButton3.Checked = True
            Assert.Equal({False, True, False}, shown())
            cp.RadioButton4.Checked = True
            cp.CheckBox19.Checked = True
            Assert.Equal({True, True, True}, shown())
            cp.RadioButton1.Checked = True
            cp.CheckBox19.Checked = False
            Assert.Equal({False, False, False}, shown())
        Finally
            cp.RadioButton1.Checked = True
            cp.CheckBox19.Checked = False
            cp.Hide()
        End Try
    End Sub

    ' The redundancy server, started as the runtime start starts it (EnableRedundant, before the
    ' tags connect) on a station whose project was never reopened, answers its partner's write of
    ' Tag_1 = 50, and the partner's write reaches the tag once the tags are connected.
    <Fact>
    Public Sub RedundantPartnerWriteReachesTheTag()
        InternalTags(3)
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.RedLocPortNm.Value = FreePort()
        cp.RedPartIpTxtB.Text = "127.0.0.1"
        ControlPanel.RedundantWrite.Clear()
        Try
            cp.EnableRedundant()
            Forms.Tag_Creator.Connected = True
            Using c As New TcpClient("127.0.0.1", CInt(cp.RedLocPortNm.Value))
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                Dim q() As Byte = Text.Encoding.Default.GetBytes("Redundant" & Chr(2) & "Tag" & Chr(2) & "0" & Chr(2) & "Tag_1" & Chr(2) & "50" & Chr(2))
                Assert.Equal("OK", Text.Encoding.Default.GetString(Exchange(s, q, 2)))
            End Using
            PtyLine.WaitFor(Function() CStr(Forms.Tag_Creator.DataGridView1.Rows(0).Cells(3).Value) = "50", 5000)
            Assert.Equal("50", CStr(Forms.Tag_Creator.DataGridView1.Rows(0).Cells(3).Value))
        Finally
            cp.DisableRedundant()
            Forms.Tag_Creator.Connected = False
        End Try
    End Sub

    ' The runtime starts with redundancy on separate databases: the start verifies the partner's
    ' database against this one behind its "Please wait" window, then opens the runtime.
    <Fact>
    Public Sub RuntimeStartsWithTwoRedundancyDatabases()
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim ultimate As Boolean = ana.Ultimate
        Dim guard As New Timer With {.Interval = 30000}
        AddHandler guard.Tick, Sub()
                                   guard.Stop()
                                   cp.prog_form.Close()
                               End Sub
        Try
            Dim partner As String = NewDatabase()
            Dim proje As String = NewProjectWithDatabase()
            InternalTags(2)
            ana.NewScreen("Main")
            Assert.True(ana.profil_kaydet(proje))
            ana.Ultimate = True
            cp.RedLocPortNm.Value = FreePort()
            cp.RedPartPortNm.Value = cp.RedLocPortNm.Value
            cp.RedPartIpTxtB.Text = "127.0.0.1"
            cp.RedPartDtSrvName.Text = cp.TextBox6.Text
            cp.RedPartDtSrvUser.Text = cp.TextBox8.Text
            cp.RedPartDtSrvPass.Text = cp.TextBox7.Text
            cp.RedPartDtName.Text = partner
            cp.EnbRedCheckBox.Checked = True
            cp.RedSpDtRdBt.Checked = True
            guard.Start()
            StartRuntimeOnMain()
            guard.Stop()
            Assert.True(ana.RuntimeAcik)
            Assert.False(cp.prog_form.Visible)
        Finally
            guard.Dispose()
            cp.EnbRedCheckBox.Checked = False
            cp.RedComDtRdBt.Checked = True
            CloseRuntime(Forms.RuntimeScreen)
            ana.Ultimate = ultimate
            ana.kayıt_profil = False
        End Try
    End Sub

    ' The DralaLio tag server started as EnableClient starts it, on a free port and for any client;
    ' its writes reach the tags once they are connected. Returns the port.
    Private Shared Function StartTagServer() As Integer
        InternalTags(3)
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.NumericUpDown1.Value = FreePort()
        cp.CheckBox3.Checked = True
        For Each l As ArrayList In {ControlPanel.WriteReceived_TNM, ControlPanel.WriteReceived_Index, ControlPanel.WriteReceived_Value, ControlPanel.WriteReceived_IP}
            l.Clear()
        Next
        cp.EnableClient()
        Forms.Tag_Creator.Connected = True
        Return CInt(cp.NumericUpDown1.Value)
    End Function

    Private Shared Sub StopTagServer()
        Forms.ControlPanel.Al_Timer.Enabled = False
        ControlPanel.Disableden = True
        DralaLioSession.tcpListener.Stop()
        Forms.Tag_Creator.Connected = False
    End Sub

    ' The first part of q, then after a pause the rest, on one connection; the answer of n bytes.
    Private Shared Function ExchangeInTwoParts(ByVal s As NetworkStream, ByVal q As String, ByVal cut As Integer, ByVal n As Integer) As String
        Dim first() As Byte = Text.Encoding.Default.GetBytes(q.Substring(0, cut))
        s.Write(first, 0, first.Length)
        Threading.Thread.Sleep(500)
        Return Text.Encoding.Default.GetString(Exchange(s, Text.Encoding.Default.GetBytes(q.Substring(cut)), n))
    End Function

    ' A write of Tag_2 = 42 that reaches the tag server in two parts, a pause after "4", is taken
    ' whole.
    <Fact>
    Public Sub TagServerTakesAWriteThatArrivesInTwoParts()
        Try
            Dim port As Integer = StartTagServer()
            Using c As New TcpClient("127.0.0.1", port)
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                Dim q As String = "Write" & Chr(2) & "Tag_2¶1¶42" & Chr(2)
                Assert.Equal("Write Answer", ExchangeInTwoParts(s, q, q.IndexOf("42") + 1, 12))
            End Using
            PtyLine.WaitFor(Function() CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value) = "42", 5000)
            Assert.Equal("42", CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value))
        Finally
            StopTagServer()
        End Try
    End Sub

    ' A write item without its three fields gets no answer, as an error does, and leaves the tag
    ' server's write lists in step: the next write, of Tag_2, still reaches its tag.
    <Fact>
    Public Sub TagServerRefusesAShortWriteItemAndTakesTheNextWrite()
        Try
            Dim port As Integer = StartTagServer()
            Using c As New TcpClient("127.0.0.1", port)
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                Assert.Equal(New Byte(11) {}, Exchange(s, Text.Encoding.Default.GetBytes("Write" & Chr(2) & "Tag_1¶0" & Chr(2)), 12))
            End Using
            Using c As New TcpClient("127.0.0.1", port)
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                Assert.Equal("Write Answer", Text.Encoding.Default.GetString(Exchange(s, Text.Encoding.Default.GetBytes("Write" & Chr(2) & "Tag_2¶1¶42" & Chr(2)), 12)))
            End Using
            PtyLine.WaitFor(Function() CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value) = "42", 5000)
            Assert.Equal("42", CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value))
        Finally
            StopTagServer()
        End Try
    End Sub

    ' A Redundant message of two tags that reaches the redundancy server in two parts, a pause
    ' inside the second tag's value, is taken whole before OK is answered.
    <Fact>
    Public Sub RedundantMessageThatArrivesInTwoPartsIsTakenWhole()
        InternalTags(3)
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.RedLocPortNm.Value = FreePort()
        cp.RedPartIpTxtB.Text = "127.0.0.1"
        ControlPanel.RedundantWrite.Clear()
        Try
            cp.EnableRedundant()
            Forms.Tag_Creator.Connected = True
            Using c As New TcpClient("127.0.0.1", CInt(cp.RedLocPortNm.Value))
                Dim s As NetworkStream = c.GetStream()
                s.ReadTimeout = 5000
                Dim q As String = "Redundant" & Chr(2) & "Tag" & Chr(2) & "0" & Chr(2) & "Tag_1" & Chr(2) & "50" & Chr(2) & "Tag" & Chr(2) & "1" & Chr(2) & "Tag_2" & Chr(2) & "61" & Chr(2)
                Assert.Equal("OK", ExchangeInTwoParts(s, q, q.LastIndexOf("61") + 1, 2))
            End Using
            Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
            PtyLine.WaitFor(Function() CStr(g.Rows(1).Cells(3).Value) = "61", 5000)
            Assert.Equal({"50", "61"}, {CStr(g.Rows(0).Cells(3).Value), CStr(g.Rows(1).Cells(3).Value)})
        Finally
            cp.DisableRedundant()
            Forms.Tag_Creator.Connected = False
        End Try
    End Sub

End Class
