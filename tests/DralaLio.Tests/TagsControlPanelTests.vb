Imports System.Reflection
Imports Xunit
Imports DralaLio

' The tag editor, the control panel and the redundancy link, through the program's own forms
' (default instances, as the program reaches them). The SQL tests use the SQL Server stand-in that
' .ci/run starts (DRALALIO_TEST_SQL overrides its address).
<Collection("DralaLio forms")>
Public Class TagsControlPanelTests

    Private Shared Function Forms() As DralaLio.My.MyProject.MyForms
        Return DralaLio.My.MyProject.Forms
    End Function

    ' Points the control panel's SQL tab at the stand-in and makes a new database there.
    Private Shared Function NewDatabase() As String
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.TextBox6.Text = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
        cp.TextBox8.Text = "sa"
        cp.TextBox7.Text = "<sa-password>"
        ' Fails at once when no server answers, instead of waiting on the program's error box.
        Using cn As New SqlClient.SqlConnection("Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";Connection Timeout=5")
            cn.Open()
        End Using
        Dim name As String = "tags" & Guid.NewGuid.ToString("N").Substring(0, 8)
        cp.ComboBox10.Text = name
        Assert.True(cp.CreateDataBase(name))
        Return name
    End Function

    Private Shared Function Scalar(ByVal sql As String) As Object
        Dim cp As ControlPanel = Forms.ControlPanel
        Using cn As New SqlClient.SqlConnection("Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";database=" & cp.ComboBox10.Text)
            cn.Open()
            Return New SqlClient.SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ' A handler (or, with isHandler False, a parameterless method) of a form that is not shown,
    ' as its button or key would run it.
    Private Shared Sub Press(ByVal form As Form, ByVal handler As String, Optional ByVal isHandler As Boolean = True)
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, If(isHandler, New Object() {Nothing, EventArgs.Empty}, Nothing))
    End Sub

    <Fact>
    Public Sub TagEditorAddsInsertsAndDeletesInternalTags()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.AddToolStripMenuItem1.PerformClick()
        tc.AddToolStripMenuItem1.PerformClick()
        tc.DataGridView1.CurrentCell = tc.DataGridView1.Rows(1).Cells(1)
        tc.InsertToolStripMenuItem1.PerformClick()
        Assert.Equal(3, tc.DataGridView1.RowCount)
        Assert.Equal("Tag_3", CStr(tc.DataGridView1.Rows(1).Cells(1).Value))
        Assert.Equal("Internal", CStr(tc.DataGridView1.Rows(1).Cells(0).Value))
        tc.DataGridView1.ClearSelection()
        tc.DataGridView1.Rows(0).Cells(1).Selected = True
        tc.DeleteTag.PerformClick()
        Assert.Equal(New String() {"Tag_3", "Tag_2"}, tc.TagTableTagName)
    End Sub

    <Fact>
    Public Sub SqlTabCreatesADatabaseWithItsAlarmAndEventTablesAndListsIt()
        Dim name As String = NewDatabase()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim tables As New List(Of String)
        For Each r As DataGridViewRow In cp.SqlTableDataGrid.Rows
            tables.Add(CStr(r.Cells(0).Value))
        Next
        Assert.Contains("AlarmTable", tables)
        Assert.Contains("EventTable", tables)
        Press(cp, "Button3_Click")
        Assert.Contains(name, cp.ComboBox10.Items.Cast(Of Object).Select(Function(o) CStr(o)))
    End Sub

    <Fact>
    Public Sub HistoricalTagGetsARowWhenItChangesOnTheCycleTimer()
        NewDatabase()
        Dim cp As ControlPanel = Forms.ControlPanel
        Assert.True(cp.CreateTable("Table1"))
        Scalar("ALTER TABLE [Table1] ADD [Level] float")
        cp.sql_table_getir(True)
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "1.5", "Changes,Table1", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Other", "Floatpoint", "7", "Not Historical", "", "", "")
        Forms.RuntimeScreen.SQL_Connection_Script = "Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";database=" & cp.ComboBox10.Text
        tc.connection_ac(False)
        Dim tick As MethodInfo = GetType(Tag_Creator).GetMethod("Cycle_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim rows = Function() As Integer
                       tick.Invoke(tc, New Object() {Nothing, EventArgs.Empty})
                       Dim t As Date = Now.AddSeconds(10)
                       While (Forms.RuntimeScreen.SQLBackWork.IsBusy Or Forms.RuntimeScreen.SQLSendQuery.Count > 0) And Now < t
                           Threading.Thread.Sleep(20)
                           Application.DoEvents()
                       End While
                       Return CInt(Scalar("SELECT COUNT(*) FROM [Table1]"))
                   End Function
        Assert.Equal(1, rows())
        Assert.Equal(1, rows())
        tc.DataGridView1.Rows(0).Cells(3).Value = "2.5"
        Assert.Equal(2, rows())
        Assert.Equal(2.5, CDbl(Scalar("SELECT MAX([Level]) FROM [Table1]")))
    End Sub

    <Fact>
    Public Sub ReportTemplateIsSavedAndReadBack()
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.ReportDatagrid.Rows.Clear()
        cp.ReportTemplate.Items.Clear()
        cp.ReportTemplate.Items.Add("Daily")
        cp.ReportTemplate.SelectedItem = "Daily"
        cp.Report_ServerName.Text = "srv"
        cp.Report_Databaselistesi.Text = "plant"
        cp.Report_Query.Text = "SELECT [Level] FROM Table1"
        cp.SelectTableCombo.Text = "Table1"
        cp.ButtonSave.PerformClick()
        Assert.Equal(1, cp.ReportDatagrid.RowCount)
        cp.ButtonNewReport.PerformClick()
        Assert.Equal("", cp.Report_Query.Text)
        cp.ReportTemplate.SelectedItem = "Daily"
        Assert.Equal("srv", cp.Report_ServerName.Text)
        Assert.Equal("plant", cp.Report_Databaselistesi.Text)
        Assert.Equal("SELECT [Level] FROM Table1", cp.Report_Query.Text)
        Assert.Equal("Table1", cp.SelectTableCombo.Text)
    End Sub

    <Fact>
    Public Sub RedundantPartnerTagListIsComparedAndItsValuesRead()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Tag_1", "Usigned int16", "3", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Tag_2", "Floatpoint", "4.5", "Not Historical", "", "", "")
        tc.tag_say()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        cp.RedLocPortNm.Value = port
        cp.RedPartIpTxtB.Text = "127.0.0.1"
        ' No second addresses, as a project without ServerIpConfig.txt loads them.
        tc.ServerIpArray = {}
        tc.ServerIp2Array = {}
        ControlPanel.Red_Disableden = False
        RedundantServer.Main()
        ' Our list differs from the partner's in the type of Tag_2 and has a Tag_3 it lacks.
        Dim ours As New DataGridView With {.AllowUserToAddRows = False}
        ours.Columns.Add("a", "a") : ours.Columns.Add("b", "b") : ours.Columns.Add("c", "c")
        ours.Rows.Add("Internal", "Tag_1", "Usigned int16")
        ours.Rows.Add("Internal", "Tag_2", "String")
        ours.Rows.Add("Internal", "Tag_3", "Boolean")
        Dim work As MethodInfo = GetType(ControlPanel).GetMethod("RedTcp_BackWorker_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim run = Function(kind As Integer) As ArrayList
                      Dim args As New ArrayList From {kind, "127.0.0.1", port, 3000, ours, False, New String() {}, New String() {}, 1}
                      Dim e As New ComponentModel.DoWorkEventArgs(args)
                      work.Invoke(cp, New Object() {Nothing, e})
                      Return e.Result
                  End Function
        Dim r As ArrayList = run(0)
        Dim grid As DataGridView = r(1)
        Assert.Equal({"OK", "Different type", "Not found"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells(3).Value)).ToArray())
        ' The partner answers its values only while it is the one that communicates.
        ControlPanel.CommFromRedundant = False
        Assert.Equal(2, run(1).Count)
        ControlPanel.CommFromRedundant = True
        r = run(1)
        Assert.Equal({"3", "4.5"}, CType(r(1), ArrayList).ToArray())
        Assert.Equal({"Tag_1", "Tag_2"}, CType(r(2), ArrayList).ToArray())
        ControlPanel.CommFromRedundant = False
        ControlPanel.Red_Disableden = True
        RedundantSession.tcpListener.Stop()
    End Sub

    <Fact>
    Public Sub ServerTagsAreListedAndTheirSynchronisationWrittenToTheTagList()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Tag_1", "Usigned int16", "3", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Tag_2", "Floatpoint", "4.5", "Not Historical", "", "", "")
        tc.tag_say()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        cp.NumericUpDown1.Value = port
        cp.CheckBox3.Checked = True
        cp.EnableClient()
        cp.DataGridView3.Rows.Clear()
        cp.TextBox2.Text = "127.0.0.1"
        cp.NumericUpDown2.Value = port
        Press(cp, "Button1_Click")
        ControlPanel.Disableden = True
        DralaLioSession.tcpListener.Stop()
        Assert.Equal(2, cp.DataGridView3.RowCount)
        Assert.Equal({"127.0.0.1:" & port, "Tag_2", "Floatpoint"}, {cp.DataGridView3(0, 1).Value, cp.DataGridView3(1, 1).Value, cp.DataGridView3(2, 1).Value})
        cp.DataGridView3(3, 1).Value = "Tag_2"
        cp.DataGridView3(4, 1).Value = "Read Only"
        Press(cp, "Button8_Click")
        Assert.Equal("127.0.0.1:" & port & "/Tag_2:Read Only\", CStr(tc.DataGridView1.Rows(1).Cells(6).Value))
        Assert.Equal("", CStr(tc.DataGridView1.Rows(0).Cells(6).Value))
        Assert.Equal("1", CStr(cp.DataGridView3(5, 1).Value))
    End Sub

    <Fact>
    Public Sub AlarmDialogEditsTheAlarmRowItWasOpenedFor()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "1.5", "Not Historical", "", "", "")
        tc.tag_say()
        Dim g As DataGridView = Forms.Alarm.AlarmGrid
        g.Rows.Clear()
        g.Rows.Add()
        g(0, 0).Value = "Level"
        g(4, 0).Value = ">"
        Forms.AlarmDialog.AlarmDialogIndex = 0
        Forms.AlarmDialog.Show()
        Dim props As DataGridView = Forms.AlarmDialog.DataGridView1
        Dim row = Function(h As String) props.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = h)
        Assert.Equal(">", CStr(row("Expression").Cells(1).Value))
        row("Compare Value Or Tag").Cells(1).Value = "80"
        row("Alarm Message").Cells(1).Value = "Level high"
        Press(Forms.AlarmDialog, "OK_Button_Click")
        Forms.AlarmDialog.Close()
        Assert.Equal("80", CStr(g(3, 0).Value))
        Assert.Equal("Level high", CStr(g(6, 0).Value))
        Assert.Equal("Level", CStr(g(0, 0).Value))
    End Sub

    <Fact>
    Public Sub HistoricalSettingsGiveTheLoggingKindAndTable()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "1.5", "Not Historical", "", "", "")
        AnaSayfa.LastValueTableName = {"AlarmTable", "EventTable", "Table1", "Table2"}
        tc.selected_histori_type = "Every Hour,Table2"
        Dim hs As Historical_Settings = Forms.Historical_Settings
        hs.CurrentRowIndex = 0
        hs.Show()
        Assert.Equal({"Table1", "Table2"}, hs.ComboBox1.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
        Assert.Equal("Every Hour", hs.ComboBox2.Text)
        Assert.Equal("Table2", hs.ComboBox1.Text)
        hs.ComboBox2.SelectedItem = "Changes"
        hs.ComboBox1.SelectedItem = "Table1"
        Press(hs, "OK_Button_Click")
        Assert.Equal("Changes,Table1", tc.selected_histori_type)
        hs.ComboBox2.SelectedIndex = 0
        Press(hs, "OK_Button_Click")
        Assert.Equal("Not Historical", tc.selected_histori_type)
        hs.Close()
    End Sub

    <Fact>
    Public Sub ScaleTagNamesTheScaledTagAndGivesItsValueFromTheSource()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Raw", "Usigned int16", "500", "Not Historical", "", "", "")
        tc.tag_say()
        Dim st As New ScaleTag
        st.TextBox1.Text = "Raw" : st.TextBox2.Text = "0" : st.TextBox3.Text = "1000"
        st.TextBox5.Text = "20" : st.TextBox4.Text = "120" : st.NumericUpDown1.Value = 1
        st.ScaledTag_RowNo = 0
        st.Show()
        ' The preview runs from the source's minimum to its maximum.
        Assert.Equal("20", CStr(st.DataGridView1(1, 0).Value))
        Assert.Equal("120", CStr(st.DataGridView1(1, 4).Value))
        Press(st, "OK_Button_Click")
        Assert.Equal("Tag_1", st.TextBox6.Text)
        Assert.Equal("70", st.TextBox7.Text)
        st.Close()
    End Sub

    <Fact>
    Public Sub ScriptWritesReachScaledAndBitTagsOfTheirSource()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Raw", "Usigned int16", "0", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal\Scale\Raw\0\1000\0\100\1", "Pct", "Floatpoint", "0", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Bit\Raw\2", "B2", "Boolean", "0", "Not Historical", "", "", "")
        Forms.AnaSayfa.RuntimeAcik = False
        tc.connection_ac(False)
        tc.RWTagValue("Raw") = "500"
        Assert.Equal("50", tc.RWTagValue("Pct"))
        Assert.Equal("1", tc.RWTagValue("B2"))
        tc.RWTagValue("Pct") = "25"
        Assert.Equal("250", tc.RWTagValue("Raw"))
        Assert.Equal("0", tc.RWTagValue("B2"))
        tc.RWTagValue("B2") = "1"
        Assert.Equal("254", tc.RWTagValue("Raw"))
        tc.Connected = False
    End Sub

    Private Shared Function Readlink(ByVal path As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("readlink", "-f " & path) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim r As String = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
        Return r
    End Function

    ' A GSM modem on the other end of a socat pseudo-terminal pair: answers AT commands as a modem
    ' does and keeps what AT+CMGS sent.
    <Fact>
    Public Sub SmsGoesToTheGsmModemAsAtCommands()
        Dim link As String = IO.Path.Combine(IO.Path.GetTempPath(), "gsm" & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & link & "a pty,raw,echo=0,link=" & link & "b") With {.UseShellExecute = False})
        Try
            Dim t As Date = Now.AddSeconds(5)
            While Not (IO.File.Exists(link & "a") And IO.File.Exists(link & "b")) And Now < t
                Threading.Thread.Sleep(50)
            End While
            Dim modemSide As String = Readlink(link & "b")
            Dim received As New Text.StringBuilder
            Dim modem As New Threading.Thread(Sub()
                                                  Using f As New IO.FileStream(modemSide, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                                                      Dim buf(255) As Byte, line As String = ""
                                                      Do
                                                          Dim n As Integer = f.Read(buf, 0, buf.Length)
                                                          If n <= 0 Then Exit Do
                                                          line &= Text.Encoding.ASCII.GetString(buf, 0, n)
                                                          Dim answer As String = ""
                                                          If line.EndsWith(vbCr) And line.StartsWith("AT+CMGS") Then
                                                              answer = vbCrLf & "> "
                                                          ElseIf line.EndsWith(vbCr) Then
                                                              answer = vbCrLf & "OK" & vbCrLf
                                                          ElseIf line.EndsWith(Chr(26)) Then
                                                              answer = vbCrLf & "+CMGS: 1" & vbCrLf & "OK" & vbCrLf
                                                          Else
                                                              Continue Do
                                                          End If
                                                          SyncLock received
                                                              received.Append(line)
                                                          End SyncLock
                                                          line = ""
                                                          Dim a() As Byte = Text.Encoding.ASCII.GetBytes(answer)
                                                          f.Write(a, 0, a.Length)
                                                          f.Flush()
                                                      Loop
                                                  End Using
                                              End Sub) With {.IsBackground = True}
            modem.Start()
            Dim cp As ControlPanel = Forms.ControlPanel
            cp.ComboBox13.Text = Readlink(link & "a")
            cp.ComboBox12.Text = "9600"
            cp.ComboBox11.Text = "None"
            ' No RTS line to set on a pseudo-terminal.
            cp.ComboBox9.Text = "RequestToSend"
            cp.CheckBox4.Checked = True
            cp.TextBox12.Text = "+905320000000"
            Dim sent As Boolean = cp.SmsGonder("+905551112233", "Level high")
            Assert.True(sent, CStr(GetType(ControlPanel).GetField("ResponseErr", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cp)))
            SyncLock received
                Assert.Equal("AT" & vbCr & "AT+CMGF=1" & vbCr & "AT+CSCA=""+905320000000""" & vbCr & "AT+CMGS=""+905551112233""" & vbCr & "Level high" & Chr(26), received.ToString)
            End SyncLock
            cp.SerialPort1.Close()
        Finally
            socat.Kill()
        End Try
    End Sub

    ' A local SMTP listener takes the mail the e-mail setup sends.
    <Fact>
    Public Sub MailGoesToTheSmtpServerOfTheEmailSetup()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim got As New Text.StringBuilder
        Dim server As New Threading.Thread(Sub()
                                               Using c As Net.Sockets.TcpClient = l.AcceptTcpClient()
                                                   Dim st As Net.Sockets.NetworkStream = c.GetStream()
                                                   Dim r As New IO.StreamReader(st)
                                                   Dim w As New IO.StreamWriter(st) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                   w.WriteLine("220 local")
                                                   Dim inData As Boolean = False
                                                   Do
                                                       Dim line As String = r.ReadLine()
                                                       If line Is Nothing Then Exit Do
                                                       SyncLock got
                                                           got.AppendLine(line)
                                                       End SyncLock
                                                       If inData Then
                                                           If line = "." Then inData = False : w.WriteLine("250 queued")
                                                       ElseIf line.StartsWith("EHLO") Then
                                                           w.WriteLine("250 local")
                                                       ElseIf line = "DATA" Then
                                                           inData = True : w.WriteLine("354 go on")
                                                       ElseIf line = "QUIT" Then
                                                           w.WriteLine("221 bye") : Exit Do
                                                       Else
                                                           w.WriteLine("250 ok")
                                                       End If
                                                   Loop
                                               End Using
                                           End Sub) With {.IsBackground = True}
        server.Start()
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.TextBox15.Text = "127.0.0.1"
        cp.NumericUpDown10.Value = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        cp.CheckBox5.Checked = False
        cp.TextBox19.Text = "plant@example.com"
        Assert.True(cp.MailGonder("operator@example.com", "Level", "Level high"))
        server.Join(5000)
        l.Stop()
        Dim text As String = got.ToString
        Assert.Contains("MAIL FROM:<plant@example.com>", text)
        Assert.Contains("RCPT TO:<operator@example.com>", text)
        Assert.Contains("Subject: Level", text)
        Assert.Contains("Level high", text)
    End Sub

    <Fact>
    Public Sub PrintTemplateKeepsItsTagLabelsWhenSavedAndSelectedAgain()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "1.5", "Not Historical", "", "", "")
        tc.tag_say()
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.TemplateCombo.Items.Clear()
        cp.TemplateCombo.Items.Add("Label1")
        cp.TemplateCombo.SelectedItem = "Label1"
        cp.TagAdd.PerformClick()
        cp.ToolStripComboBox1.Items.Add("Level")
        cp.ToolStripComboBox1.SelectedItem = "Level"
        cp.SaveTemplate.PerformClick()
        Assert.Equal(1, cp.DataGridView4.RowCount)
        Assert.Equal({"Label1", "Level"}, {cp.DataGridView5(0, 0).Value, cp.DataGridView5(3, 0).Value})
        cp.TemplateCombo.SelectedIndex = -1
        Assert.Equal(0, cp.Panel2.Controls.Count)
        cp.TemplateCombo.SelectedItem = "Label1"
        Dim labels = cp.Panel2.Controls.Cast(Of Control).Where(Function(c) c.Name.StartsWith("Label_")).ToList()
        Assert.Single(labels)
        Assert.Equal("Level", labels(0).Text)
        cp.DeleteTemplate.PerformClick()
        Assert.Equal(0, cp.DataGridView5.RowCount)
        Assert.Empty(cp.TemplateCombo.Items)
    End Sub

    <Fact>
    Public Sub ScheduleLineIsCopiedAndPastedWithItsFunctions()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim g As DataGridView = cp.ScheduleGrid
        g.Rows.Clear()
        For Each v As String In {"A", "B"}
            Dim n As Integer = g.Rows.Add(v, "=1", "12:00:00", "EveryDay", "Function")
            g.Rows(n).Cells(0).Tag = "" : g.Rows(n).Cells(1).Tag = "cmp" & v : g.Rows(n).Cells(4).Tag = "Script/" & v & Chr(2)
        Next
        g.ClearSelection()
        g.CurrentCell = g.Rows(0).Cells(0)
        g.Rows(0).Selected = True
        Press(cp, "CopySchedule", False)
        g.CurrentCell = g.Rows(1).Cells(0)
        Press(cp, "PasteSchedule", False)
        Assert.Equal({"A", "A", "B"}, {g(0, 0).Value, g(0, 1).Value, g(0, 2).Value})
        Assert.Equal("Script/A" & Chr(2), CStr(g.Rows(1).Cells(4).Tag))
        Assert.Equal("cmpA", CStr(g.Rows(1).Cells(1).Tag))
    End Sub
End Class
