Imports System.Reflection
Imports Xunit
Imports DralaLio

' The tag editor, the control panel and the redundancy link, through the program's own forms
' (default instances, as the program reaches them). The SQL tests use the SQL Server stand-in that
' .ci/run starts (DRALALIO_TEST_SQL overrides its address).
<Collection("DralaLio forms")>
Public Class TagsControlPanelTests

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
                       PtyLine.WaitFor(Function() Not (Forms.RuntimeScreen.SQLBackWork.IsBusy Or Forms.RuntimeScreen.SQLSendQuery.Count > 0), 10000)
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
        Dim port As Integer = FreePort()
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
        Dim port As Integer = FreePort()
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
        ' The bare row added here lacks what the editor's own rows hold (a Save would stop on it).
        g.Rows.Clear()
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

    ' A GSM modem on the other end of a socat pseudo-terminal pair: answers AT commands as a modem
    ' does and keeps what AT+CMGS sent.
    <Fact>
    Public Sub SmsGoesToTheGsmModemAsAtCommands()
        Dim pty As New PtyLine
        Try
            Dim modemSide As String = pty.B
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
            cp.ComboBox13.Text = pty.A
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
            pty.Dispose()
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

    ' The runtime's print of a template whose barcode is bound to a built-in tag (the user name)
    ' writes the image with the tag's value in the barcode.
    <Fact>
    Public Sub PrintedBarcodeBoundToTheUserNameCarriesIt()
        Dim d As String = TempDir("usr"), folder As String = TempDir("usrprinted")
        Dim ana As AnaSayfa = Forms.AnaSayfa
        ana.OpenFileDialog1.FileName = d & ".spr"
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Default.Dat"), IO.Path.Combine(d, "Default.Dat"))
        Dim before As String = ana.account_name
        ana.account_name = "Operator1"
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.DataGridView4.Rows.Add("Users", "Print Image File", "", "200", "400", folder, "96", "Portrait")
        cp.DataGridView5.Rows.Add("Users", "Barcode_0", "Default.Dat", "UserName", "NotSet", "10;10")
        Dim texts As New List(Of String)
        Using t As Timer = CloseBoxes(texts)
            Forms.PrintPanel.PanelYazdır("Users")
        End Using
        ana.account_name = before
        Forms.PrintPanel.Controls("Users").Dispose()
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        Assert.Empty(texts)
        Using bmp As New Drawing.Bitmap(IO.Directory.GetFiles(folder, "*.bmp").Single())
            Assert.Equal("Operator1", New ZXing.BarcodeReader().Decode(bmp).Text)
        End Using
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

    ' A barcode reader template made on the panel is saved with the project, read back when it is
    ' opened, and at runtime start its reader takes a scan from the port up to the end character
    ' into the template's tag.
    <Fact>
    Public Sub BarcodeReaderTemplateIsKeptWithTheProjectAndItsReaderWritesTheScanToTheTag()
        Dim pty As New PtyLine
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim tc As Tag_Creator = Forms.Tag_Creator
        Dim professional As Boolean = ana.Professional
        Try
            Dim proje As String = NewProjectWithDatabase()
            tc.DataGridView1.Rows.Clear()
            tc.DataGridView1.Rows.Add("Internal", "Code", "String", "", "Not Historical", "", "", "")
            tc.tag_say()
            ana.NewScreen("Main")
            cp.doldur(True)
            cp.ComboBox22.Text = pty.A
            cp.ComboBox21.SelectedItem = "9600"
            cp.ComboBox20.SelectedItem = "None"
            cp.ComboBox19.SelectedItem = "None"
            cp.ComboBox23.SelectedItem = "ASCII"
            cp.NumericUpDown17.Value = 13
            cp.CheckBox10.Checked = False
            cp.BarcodeTag.SelectedItem = "Code"
            ' Save As Template asks for the new template's name.
            Answer(Function() Forms.Template_, Sub(f) Forms.Template_.TextBox1.Text = "Scanner", Sub() cp.ToolStripButton2.PerformClick())
            Assert.Equal(1, cp.BarcodeReaderGrid.RowCount)
            Assert.True(ana.profil_kaydet(proje))
            ana.new_()
            Assert.Equal(0, cp.BarcodeReaderGrid.RowCount)
            ' As the main window's Open does.
            ana.OpenFileDialog1.FileName = proje
            GetType(AnaSayfa).GetMethod("profil_getir", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ana, New Object() {proje})
            cp.NumericUpDown17.Value = 0
            cp.BarcodeReaderTempCombo.SelectedItem = "Scanner"
            Assert.Equal(pty.A, cp.ComboBox22.Text)
            Assert.Equal(13, CInt(cp.NumericUpDown17.Value))
            Assert.Equal("Code", cp.BarcodeTag.Text)
            ' As AnaSayfa_Load leaves it without a dongle.
            ana.Professional = True
            StartRuntimeOnMain()
            Using scanner As New IO.FileStream(pty.B, IO.FileMode.Open, IO.FileAccess.Write)
                Dim scan() As Byte = Text.Encoding.ASCII.GetBytes("ABC123" & vbCr & "X")
                scanner.Write(scan, 0, scan.Length)
            End Using
            PtyLine.WaitFor(Function() CStr(tc.DataGridView1.Rows(0).Cells(3).Value) = "ABC123", 5000)
            Assert.Equal("ABC123", CStr(tc.DataGridView1.Rows(0).Cells(3).Value))
        Finally
            CloseRuntime(Forms.RuntimeScreen)
            ' Each runtime start adds a reader box to the panel and BarcodeReader_Close disposes the
            ' first: one left by an earlier start would keep its reader ticking on a closed line.
            Do While cp.GroupBox21.Controls.ContainsKey("BarcodeGroupbox")
                cp.BarcodeReader_Close()
            Loop
            ana.Professional = professional
            pty.Dispose()
        End Try
    End Sub

    ' The report wizard lists the report database's tables, builds the query of the chosen column
    ' and start row, puts the start tag's value in its place and runs it there.
    <Fact>
    Public Sub ReportWizardBuildsItsQueryFromColumnsAndBoundTagsAndRunsIt()
        NewDatabase()
        Dim cp As ControlPanel = Forms.ControlPanel
        Assert.True(cp.CreateTable("Table1"))
        Scalar("ALTER TABLE [Table1] ADD [Level] float")
        For Each v As String In {"1.5", "2.5", "4"}
            Scalar("INSERT INTO [Table1]([Level]) VALUES(" & v & ")")
        Next
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "From", "Floatpoint", "2", "Not Historical", "", "", "")
        tc.tag_say()
        cp.doldur(True)
        cp.Report_ServerName.Text = cp.TextBox6.Text
        cp.Report_Accunt.Text = "sa"
        cp.Report_Password.Text = cp.TextBox7.Text
        Press(cp, "Report_ListingDatabase_Click")
        cp.Report_Databaselistesi.SelectedItem = cp.ComboBox10.Text
        Assert.Equal(cp.ComboBox10.Text, cp.Report_Databaselistesi.Text)
        Press(cp, "Button28_Click")
        Assert.Contains("Table1", cp.SelectTableCombo.Items.Cast(Of Object).Select(Function(o) CStr(o)))
        cp.SelectTableCombo.Text = "Table1"
        Press(cp, "ButtonNext_Click")
        Dim level As DataGridViewRow = cp.Report_Taglist.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "Level")
        cp.Report_Taglist.ClearSelection()
        level.Selected = True
        cp.ReportQueryTypeCombo.SelectedIndex = 1
        cp.Report_StartTag.SelectedItem = "Level"
        cp.Report_comp_start.SelectedItem = "From"
        Press(cp, "ButtonNext_Click")
        Assert.Equal("SELECT Sum([Level]) Level FROM Table1 WHERE [Level] >= 'From'", cp.Report_Query.Text)
        Press(cp, "Button18_Click")
        Press(cp, "Button19_Click")
        Assert.Equal(1, cp.Report_Result.RowCount)
        Assert.Equal(6.5, CDbl(cp.Report_Result(0, 0).Value))
        cp.ButtonNewReport.PerformClick()
    End Sub

    ' SMS by script: the SMS sender script, opened in the script editor as the SMS setup's script
    ' button opens it (here the default one the program ships), test-runs with the panel's test
    ' number and text; once saved in the project, the runtime's Sms function sends through it. The
    ' default sender writes a line per message to its outbox.
    <Fact>
    Public Sub SmsScriptSendsThePanelsTestMessageAndTheRuntimesSms()
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim tc As Tag_Creator = Forms.Tag_Creator
        Dim outbox As String = IO.Path.Combine(Environment.CurrentDirectory, "SmsOutbox.txt")
        IO.File.Delete(outbox)
        Dim professional As Boolean = ana.Professional
        Dim sw As New ScriptWriter
        Try
            Dim proje As String = NewProjectWithDatabase()
            tc.DataGridView1.Rows.Clear()
            tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "42", "Not Historical", "", "", "")
            tc.tag_say()
            ana.NewScreen("Main")
            Assert.True(ana.profil_kaydet(proje))
            Dim script As String = IO.Path.Combine(AnaSayfa.project_folder, "SmsSenderScript.vbs")
            IO.File.Copy(IO.Path.Combine(RepoRoot(), "005_DralaLio", "src", "SmsDefault.vbs"), script, True)
            cp.TextBox11.Text = "+905551112233"
            cp.TextBox10.Text = "Level high"
            sw.StartTip = 1
            sw.OpenFileDialog1.FileName = script
            sw.Show()
            GetType(ScriptWriter).GetMethod("script_test", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(sw, New Object() {True, ""})
            Assert.Equal("+905551112233" & vbTab & "Level high" & vbCrLf, IO.File.ReadAllText(outbox))
            Assert.Equal("Sms sending result:True", cp.TextBox5.Text)
            sw.ScriptKaydet(script)
            cp.GsmScriptRadio.Checked = True
            ' The runtime asks for the modem settings of the SMS setup whichever way it sends.
            cp.ComboBox13.Text = "/dev/null" : cp.ComboBox12.Text = "9600" : cp.ComboBox11.Text = "None" : cp.ComboBox9.Text = "None"
            cp.CheckBox4.Checked = False
            ' As AnaSayfa_Load leaves it without a dongle.
            ana.Professional = True
            StartRuntimeOnMain()
            ' An alarm's Sms function: the text gets Level, the message goes to the number.
            Dim rs As RuntimeScreen = Forms.RuntimeScreen
            GetType(RuntimeScreen_Client).GetMethod("fare_up", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rs, New Object() {rs, "Sms/0\+905551112244:0" & Chr(2)})
            PtyLine.WaitFor(Function() IO.File.ReadAllLines(outbox).Length >= 2, 5000)
            Dim lines() As String = IO.File.ReadAllLines(outbox)
            Assert.Equal(2, lines.Length)
            Assert.StartsWith("+905551112244" & vbTab, lines(1))
            Assert.EndsWith(" Level: 42 ", lines(1))
        Finally
            CloseRuntime(Forms.RuntimeScreen)
            cp.GsmRadio.Checked = True
            ana.Professional = professional
            ana.kayıt_profil = False
            sw.Close()
            IO.File.Delete(outbox)
        End Try
    End Sub

    ' Runs open, which shows a dialog modally, and once find gives it shown: answer and its OK.
    Private Shared Sub Answer(ByVal find As Func(Of Form), ByVal answer As Action(Of Form), ByVal open As Action)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = find()
                               If dialog Is Nothing OrElse Not dialog.Visible Then Return
                               t.Stop()
                               answer(dialog)
                               dialog.AcceptButton.PerformClick()
                           End Sub
        t.Start()
        Try
            open()
        Finally
            t.Dispose()
        End Try
    End Sub

    ' A schedule line's time and date are edited in their dialogs, each opened on the cell's pattern.
    <Fact>
    Public Sub ScheduleTimeAndDateAreEditedInTheirDialogs()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim g As DataGridView = cp.ScheduleGrid
        g.Rows.Clear()
        g.Rows.Add("", "", "XX:30:5", "DayOfWeek:Friday", "")
        For Each c As Integer In {0, 1, 4}
            g.Rows(0).Cells(c).Tag = ""
        Next
        Dim click = Sub(col As Integer)
                        g.CurrentCell = g.Rows(0).Cells(col)
                        Dim e As New DataGridViewCellMouseEventArgs(col, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                        GetType(ControlPanel).GetMethod("ScheduleGrid_CellMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cp, New Object() {g, e})
                    End Sub
        Dim shown As String = ""
        Dim td As ScheduleTimeDialog = Forms.ScheduleTimeDialog
        Answer(Function() td, Sub(f)
                       shown = td.RadioButton3.Checked & " " & td.NumericUpDown2.Value & " " & td.NumericUpDown3.Value
                       td.NumericUpDown3.Value = 7
                   End Sub, Sub() click(2))
        Assert.Equal("True 30 5", shown)
        Assert.Equal("XX:30:7", CStr(g(2, 0).Value))
        Dim dd As ScheduleDateDialog = Forms.ScheduleDateDialog
        Answer(Function() dd, Sub(f)
                       shown = dd.RadioButton7.Checked & " " & CStr(dd.ComboBox1.SelectedItem)
                       dd.RadioButton3.Checked = True
                       dd.NumericUpDown1.Value = 15
                       dd.NumericUpDown2.Value = 6
                   End Sub, Sub() click(3))
        Assert.Equal("True Friday", shown)
        Assert.Equal("15.6.XXXX", CStr(g(3, 0).Value))
    End Sub

    ' The DralaLio tag server answers only the clients of the panel's permit list, once the list
    ' has the client's address and the server is restarted from the panel.
    <Fact>
    Public Sub TagServerAnswersOnlyPermittedClients()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Tag_1", "Usigned int16", "3", "Not Historical", "", "", "")
        tc.tag_say()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim port As Integer = FreePort()
        Dim ask = Function() As String
                      Try
                          Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                              Dim st As Net.Sockets.NetworkStream = c.GetStream()
                              st.ReadTimeout = 5000
                              Dim q() As Byte = Text.Encoding.Default.GetBytes("Tag List" & Chr(2))
                              st.Write(q, 0, q.Length)
                              Dim buf(4095) As Byte
                              Return Text.Encoding.Default.GetString(buf, 0, st.Read(buf, 0, buf.Length))
                          End Using
                      Catch ex As IO.IOException
                          Return ""
                      End Try
                  End Function
        cp.NumericUpDown1.Value = port
        cp.CheckBox3.Checked = False
        cp.IpComboBox.Items.Clear()
        ' Add New asks for the address.
        Dim add = Sub(ip As String) Answer(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Ip Address"),
                                           Sub(f) f.Controls.OfType(Of TextBox).First().Text = ip, Sub() Press(cp, "Button30_Click"))
        add("10.0.0.9")
        cp.EnableClient()
        Try
            Assert.Equal("", ask())
            add("127.0.0.1")
            Assert.Equal({"10.0.0.9", "127.0.0.1"}, cp.IpComboBox.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
            Press(cp, "Button4_Click")
            Assert.StartsWith("Tag List Answer", ask())
        Finally
            ControlPanel.Disableden = True
            DralaLioSession.tcpListener.Stop()
            cp.CheckBox3.Checked = True
        End Try
    End Sub

    ' A barcode template made in the barcode wizard is saved beside the project and, chosen with a
    ' tag for a print template's barcode, is kept with the project and is the one the print panel
    ' draws with the tag's value.
    <Fact>
    Public Sub WizardBarcodeTemplateIsDrawnForThePrintTemplatesBarcode()
        NewDatabase()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Lot", "Floatpoint", "4711", "Not Historical", "", "", "")
        tc.tag_say()
        Dim d As String = TempDir("bct")
        Forms.AnaSayfa.OpenFileDialog1.FileName = d & ".spr"
        Using f As New IO.FileStream(IO.Path.Combine(d, "Default.Dat"), IO.FileMode.Create)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(f, New Neodynamic.SDK.BarcodeProfessional With {.Symbology = Neodynamic.SDK.Symbology.Code128, .Code = "0"})
        End Using
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.doldur(True)
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.TemplateCombo.Items.Clear()
        cp.TemplateCombo.Items.Add("Lots")
        cp.TemplateCombo.SelectedItem = "Lots"
        cp.BarcodeAdd.PerformClick()
        Dim bw As BarcodeWizard = Forms.BarcodeWizard
        Answer(Function() bw, Sub(f)
                                  bw.TextBox1.Text = "Qr"
                                  bw.BarcodeBuilderUI1.Barcode.Symbology = Neodynamic.SDK.Symbology.QRCode
                              End Sub, Sub() Press(cp, "AddTemplate_Click"))
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "Qr.Dat")))
        cp.ValueTagSec.SelectedItem = "Lot"
        cp.SaveTemplate.PerformClick()
        Assert.Equal({"Qr.Dat", "Lot"}, {cp.DataGridView5(2, 0).Value, cp.DataGridView5(3, 0).Value})
        ' Kept with the project.
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Assert.True(ana.profil_kaydet(d & ".spr"))
        ana.new_()
        Assert.Equal(0, cp.DataGridView5.RowCount)
        ana.OpenFileDialog1.FileName = d & ".spr"
        GetType(AnaSayfa).GetMethod("profil_getir", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ana, New Object() {d & ".spr"})
        Dim pp As PrintPanel = Forms.PrintPanel
        pp.GetType().GetMethod("PanelYap", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pp, New Object() {"Lots"})
        Dim pic As PictureBox = CType(pp.Controls.Find(CStr(cp.DataGridView5(1, 0).Value), True)(0), PictureBox)
        Dim result = New ZXing.BarcodeReader().Decode(CType(pic.Image, System.Drawing.Bitmap))
        Assert.Equal(ZXing.BarcodeFormat.QR_CODE, result.BarcodeFormat)
        Assert.Equal("4711", result.Text)
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
    End Sub

    ' The user list keeps the Administrator first (level 10, name and level fixed), gives a user
    ' without a level the level 10 and marks a name that is there twice.
    <Fact>
    Public Sub UserListKeepsTheAdministratorAndMarksATwiceUsedName()
        Dim g As DataGridView = Forms.ControlPanel.DataGridView1
        g.Rows.Clear()
        g.Rows.Add("Operator", "1234", "")
        g.Rows.Add("Operator", "abcd", "5")
        Press(Forms.ControlPanel, "Timer1_Tick")
        Assert.Equal({"Administrator", "10"}, {CStr(g(0, 0).Value), CStr(g(2, 0).Value)})
        Assert.True(g(0, 0).ReadOnly And g(2, 0).ReadOnly)
        Assert.Equal("10", CStr(g(2, 1).Value))
        Assert.Equal("User Tag name not possible!", g(0, 1).ErrorText)
        g.Rows.Clear()
    End Sub

    ' Closes the program's message boxes as their OK (or Yes) would and keeps their texts.
    Private Shared Function CloseBoxes(ByVal texts As List(Of String)) As Timer
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms
                                   If box.GetType().Name = "MessageBoxForm" Then
                                       texts.Add(CStr(box.GetType().GetField("msgbox_text", f).GetValue(box)))
                                       box.DialogResult = If(CType(box.GetType().GetField("msgbox_buttons", f).GetValue(box), MessageBoxButtons) = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' Bit-in-tag: one OK adds a Boolean tag for each ticked bit of the chosen tag.
    <Fact>
    Public Sub BitInTagAddsATagForEachTickedBit()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Word", "Usigned int16", "0", "Not Historical", "", "", "")
        tc.tag_say()
        tc.DataGridView1.CurrentCell = tc.DataGridView1.Rows(0).Cells(1)
        Dim dlg As BitInTagDialog = Forms.BitInTagDialog
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If Not dlg.Visible Then Return
                               t.Stop()
                               dlg.Bit0.Checked = True
                               dlg.Bit3.Checked = True
                               Try
                                   dlg.OK_Button.PerformClick()
                               Finally
                                   If dlg.Visible Then dlg.DialogResult = DialogResult.Cancel
                               End Try
                           End Sub
        t.Start()
        Try
            tc.AddBitInTag.PerformClick()
        Finally
            t.Dispose()
        End Try
        Assert.Equal({"Bit\Word\0", "Bit\Word\3"}, {CStr(tc.DataGridView1(0, 1).Value), CStr(tc.DataGridView1(0, 2).Value)})
        Assert.Equal("Boolean", CStr(tc.DataGridView1(2, 2).Value))
    End Sub

    ' A tag name that another tag has, or an empty one, is marked by the edit that makes it.
    <Fact>
    Public Sub TagNameIsJudgedOnTheEditThatMakesItTwiceUsedOrEmpty()
        InternalTags(2)
        Dim tc As Tag_Creator = Forms.Tag_Creator
        Dim endEdit = Sub() GetType(Tag_Creator).GetMethod("DataGridView1_CellEndEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tc, New Object() {Nothing, New DataGridViewCellEventArgs(1, 1)})
        tc.DataGridView1(1, 1).Value = "Tag_1"
        endEdit()
        Assert.Equal("Same Tag name not possible!", tc.DataGridView1(1, 1).ErrorText)
        tc.DataGridView1(1, 1).Value = ""
        endEdit()
        Assert.Equal("Tag name empty not possible!", tc.DataGridView1(1, 1).ErrorText)
        Assert.Equal("", tc.DataGridView1(1, 0).ErrorText)
    End Sub

    ' SQL Tag Building adds the SQL input tags' columns to Table1 that the SQL tab made, also after
    ' the panel was closed.
    <Fact>
    Public Sub SqlTagBuildingAddsSqlInputTagsToAnExistingTable()
        Dim name As String = NewDatabase()
        Dim cp As ControlPanel = Forms.ControlPanel
        Assert.True(cp.CreateTable("Table1"))
        ' Closed by its close box (the window the panel has in the main window).
        Assert.NotEqual(IntPtr.Zero, cp.Handle)
        cp.Close()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.SQLInpTagAd.PerformClick()
        tc.DataGridView1(1, 0).Value = "SqlIn0"
        Dim texts As New List(Of String)
        Dim closer As Timer = CloseBoxes(texts)
        Try
            tc.SQLTagBuilding.PerformClick()
        Finally
            closer.Dispose()
        End Try
        Assert.Empty(texts)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM [" & name & "].INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'Table1' AND COLUMN_NAME = 'SqlIn0'")))
    End Sub

    ' A project saved after its panel was closed opens on its database and tables, without making
    ' its AlarmTable again.
    <Fact>
    Public Sub SavedProjectOpensWithoutMakingItsAlarmTableAgain()
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Dim proje As String = NewProjectWithDatabase()
        Assert.NotEqual(IntPtr.Zero, Forms.ControlPanel.Handle)
        Forms.ControlPanel.Close()
        InternalTags(2)
        Assert.True(ana.profil_kaydet(proje))
        ana.new_()
        Dim texts As New List(Of String)
        Dim closer As Timer = CloseBoxes(texts)
        Try
            ana.OpenFileDialog1.FileName = proje
            GetType(AnaSayfa).GetMethod("profil_getir", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ana, New Object() {proje})
        Finally
            closer.Dispose()
        End Try
        Assert.Empty(texts)
        Assert.Equal(IO.Path.GetFileNameWithoutExtension(proje), Forms.ControlPanel.ComboBox10.Text)
        Assert.Contains("AlarmTable", Forms.ControlPanel.SqlTableDataGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
    End Sub
    ' A type that a barcode or property file is not meant to hold; Made counts the objects of it
    ' that a read has made.
    <Serializable>
    Private Class OtherType
        Friend Shared Made As Integer
        <Runtime.Serialization.OnDeserialized>
        Private Sub Yapildi(ByVal c As Runtime.Serialization.StreamingContext)
            Made += 1
        End Sub
    End Class

    ' A barcode file of the project that holds another type than a barcode is refused before an
    ' object of it is made, by every reader of the file: the runtime's print (panel made and
    ' again), the template's panel, the designer's print, Add Barcode, Properties and the
    ' template choice of a barcode.
    <Fact>
    Public Sub BarcodeFileHoldingAnotherTypeIsRefusedByEveryReader()
        Dim d As String = TempDir("bcx"), folder As String = TempDir("bcxprinted")
        Dim ana As AnaSayfa = Forms.AnaSayfa
        ana.OpenFileDialog1.FileName = d & ".spr"
        Dim dat As String = IO.Path.Combine(d, "Default.Dat")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Default.Dat"), dat)
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim pp As PrintPanel = Forms.PrintPanel
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.DataGridView4.Rows.Add("Bcx", "Print Image File", "", "200", "400", folder, "96", "Portrait")
        cp.DataGridView5.Rows.Add("Bcx", "Barcode_0", "Default.Dat", "NotSet", "NotSet", "10;10")
        Dim texts As New List(Of String)
        Using t As Timer = CloseBoxes(texts)
            ' The runtime's print panel made while the file held the barcode.
            pp.PanelYazdır("Bcx")
            Assert.Empty(texts)
            Using f As New IO.FileStream(dat, IO.FileMode.Create)
                Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(f, New OtherType)
            End Using
            OtherType.Made = 0
            pp.PanelYazdır("Bcx")
            pp.Controls("Bcx").Dispose()
            pp.PanelYazdır("Bcx")
            cp.TemplateCombo.Items.Clear()
            cp.TemplateCombo.Items.Add("Bcx")
            cp.TemplateCombo.SelectedItem = "Bcx"
            cp.panel2refresh()
            cp.PrinterCombo.Items.Add("Print Image File")
            cp.PrinterCombo.SelectedItem = "Print Image File"
            cp.Print.PerformClick()
            cp.BarcodeAdd.PerformClick()
            cp.SelectTemplate.SelectedIndex = -1
            GetType(ControlPanel).GetField("obje", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(cp, cp.Panel2.Controls("Barcode_0"))
            Press(cp, "PropertiesToolStripMenuItem_Click")
            Press(cp, "BarkodAyari")
        End Using
        For Each c As Control In pp.Controls.Find("Bcx", False)
            c.Dispose()
        Next
        cp.PrinterCombo.Items.Remove("Print Image File")
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.TemplateCombo.Items.Clear()
        cp.panel2refresh()
        Assert.Equal(0, OtherType.Made)
    End Sub

    ' The property files of a runtime ActiveX (.Net) object, each named as the property it sets,
    ' give it their values: a Color, a Font and an Image (a Bitmap). A file that holds another type
    ' than its property's is refused before an object of it is made and leaves its property as it
    ' was, whichever file was read before it.
    <Fact>
    Public Sub ActiveXPropertyFilesSetTheirPropertiesAndRefuseAnotherType()
        Dim ana As AnaSayfa = Forms.AnaSayfa
        Dim ultimate As Boolean = ana.Ultimate
        InternalTags(1)
        Dim row As Integer = NewScreenInNewProject("axtest_")
        Dim folder As String = TempDir("axprops")
        Dim values As New Dictionary(Of String, Object) From {
            {"BackColor", Drawing.Color.Red}, {"Font", New Drawing.Font(Drawing.FontFamily.GenericSansSerif, 14)},
            {"BackgroundImage", New Drawing.Bitmap(7, 5)}, {"ForeColor", New OtherType}, {"Tag", New OtherType}}
        ' The SOAP formatter, as the program references it.
        Dim soap As Runtime.Serialization.IFormatter = Activator.CreateInstance(Type.GetType("System.Runtime.Serialization.Formatters.Soap.SoapFormatter, System.Runtime.Serialization.Formatters.Soap, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", True))
        For Each v As KeyValuePair(Of String, Object) In values
            Using f As New IO.FileStream(IO.Path.Combine(folder, v.Key), IO.FileMode.Create)
                soap.Serialize(f, v.Value)
            End Using
        Next
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        ' The row the designer's Add gives an ActiveX object, on a .Net control picked from its file.
        s.AddObject("Label", 10, 10)
        With s.DataGridView1.Rows(s.obje_satır)
            .Cells(0).Value = "ActiveX_1"
            .Cells(1).Value = folder
            .Cells(2).Value = "System.Windows.Forms.Button&" & GetType(Button).Assembly.Location & "&System.Windows.Forms"
            .Cells(4).Value = 100
        End With
        s.Close()
        NewDatabase()
        OtherType.Made = 0
        ana.Ultimate = True
        Dim rs As RuntimeScreen = Nothing
        Try
            rs = ShowInRuntime(row)
            Dim ax As Button = rs.Controls.Find("ActiveX_1", True)(0)
            Assert.Equal(Drawing.Color.Red.ToArgb(), ax.BackColor.ToArgb())
            Assert.Equal(14.0F, ax.Font.Size)
            Assert.Equal(New Drawing.Size(7, 5), ax.BackgroundImage.Size)
            Assert.Equal(ax.Parent.ForeColor, ax.ForeColor)
            Assert.Null(ax.Tag)
            Assert.Equal(0, OtherType.Made)
        Finally
            If rs IsNot Nothing Then CloseRuntime(rs)
            ana.Ultimate = ultimate
        End Try
    End Sub
End Class
