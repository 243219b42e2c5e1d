Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

Public Class AlarmViewTests
    ' The SQL Server stand-in that .ci/run starts, with the program's default login.
    Private Const Server As String = "Server=127.0.0.1,1433;uid=sa;pwd=<sa-password>;Connection Timeout=5"

    Private Shared Function Scalar(ByVal db As String, ByVal sql As String) As Object
        Using cn As New SqlConnection(Server & ";database=" & db)
            cn.Open()
            Return New SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A database with two active alarms, and a runtime view loaded from the settings file that
    ''' the designer writes with that database's connection.
    ''' </summary>
    Private Shared Function RuntimeView(ByRef db As String, Optional ByVal professional As Boolean = False) As Global.AlarmView.AlarmView
        db = "alarmview" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar("master", "CREATE DATABASE " & db)
        Scalar(db, "CREATE TABLE AlarmTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint, [AlarmNo] int, [Message] varchar(256), [Value] float, [SetValue] float, [EndTime] datetime, [Acknowledge] datetime, [GroupNo] smallint, [PriorityNo] smallint, [OperatorMessage] varchar(256), [AckUserName] varchar(256))")
        Scalar(db, "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message],[Value],[SetValue],[GroupNo],[PriorityNo]) VALUES (DATEADD(second, -1, GETDATE()), 0, 'Tank high', 95, 90, 1, 1)")
        Scalar(db, "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message],[Value],[SetValue],[GroupNo],[PriorityNo]) VALUES (GETDATE(), 1, 'Pump fault', 1, 1, 1, 1)")

        Dim settings As String = Path.GetTempFileName()
        Dim designed As New Global.AlarmView.AlarmView()
        ' What the designer chooses in property mode: all groups and priorities, 100 rows.
        designed.ayar_getir(settings)
        Dim bar As ToolStrip = designed.Controls("ToolStrip1")
        CType(bar.Items("GroupCombo"), ToolStripComboBox).SelectedItem = "All Group"
        CType(bar.Items("PriorityCombo"), ToolStripComboBox).SelectedItem = "All Priority"
        Dim maxRows As ToolStripComboBox = designed.GetType().GetProperty("MaxRowCntCombo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(designed)
        maxRows.SelectedItem = "100"
        With designed
            .RemoteAckEnb = True : .ServerName = "127.0.0.1,1433" : .User = "sa" : .Password = "<sa-password>" : .TimeOut = "5" : .DbName = db
            ' Per alarm number: help text, who may acknowledge (alarm 0 only user op2) and colours.
            .RemoteAck = {"False/User Name:op2/", "True"} : .AlarmHelpText = {"", ""}
            .AlarmFColor = {Drawing.Color.Red, Drawing.Color.Red} : .AlarmBColor = .AlarmFColor : .AckFColor = .AlarmFColor
            .AckBColor = .AlarmFColor : .NormalFColor = .AlarmFColor : .NormalBColor = .AlarmFColor
        End With
        designed.ayar_gotur(settings)

        ' The host sets ExportLicense from the Professional licence before loading the settings.
        Dim view As New Global.AlarmView.AlarmView() With {.UserName = "op1", .ExportLicense = professional}
        view.property_mode = False
        view.ayar_getir(settings)
        Return view
    End Function

    Private Shared Function WaitForRows(ByVal view As Global.AlarmView.AlarmView, ByVal count As Integer) As DataGridView
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount <> count And Now < until
            Application.DoEvents()
        End While
        Return grid
    End Function

    ' On a runtime screen the view lists the active alarms of AlarmTable on the host's refresh,
    ' and Acknowledge All writes the acknowledgement into AlarmTable.
    <Fact>
    Public Sub ActiveAlarmsAreListedAndAcknowledgedIntoAlarmTable()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        view.RefreshFromScada()
        Dim grid As DataGridView = WaitForRows(view, 2)
        Assert.Equal({"Pump fault", "Tank high"}, {grid.Rows(0).Cells(1).Value, grid.Rows(1).Cells(1).Value})

        CType(view.Controls("ToolStrip1"), ToolStrip).Items("AcknowledgeAll").PerformClick()
        Dim until As Date = Now.AddSeconds(10)
        While CInt(Scalar(db, "SELECT COUNT(*) FROM AlarmTable WHERE [Acknowledge] IS NULL")) > 0 And Now < until
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal(2, CInt(Scalar(db, "SELECT COUNT(*) FROM AlarmTable WHERE [AckUserName] = 'op1'")))
    End Sub

    ' Zoom: an alarm-number row of the Filter dialog limits the list to that alarm.
    <Fact>
    Public Sub ZoomListsTheFilteredAlarm()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim filter As Form = Application.OpenForms("Filter")
                                          If filter Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          filter.Controls("TextBox1").Text = "1"
                                          CType(filter.Controls("Button10"), Button).PerformClick()
                                          CType(filter.Controls("OK_Button"), Button).PerformClick()
                                      End Sub
        operatorHand.Start()
        CType(view.Controls("ToolStrip1"), ToolStrip).Items("HistoricalOld").PerformClick()
        Dim grid As DataGridView = WaitForRows(view, 1)
        Assert.Equal("Pump fault", grid.Rows(0).Cells(1).Value)
    End Sub
    ' Zoom: a group range from 1 to 255 leaves out the alarms of group 0.
    <Fact>
    Public Sub ZoomGroupRangeFromOneLeavesOutGroupZero()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        Scalar(db, "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message],[Value],[SetValue],[GroupNo],[PriorityNo]) VALUES (GETDATE(), 1, 'Door open', 1, 1, 0, 1)")
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim filter As Form = Application.OpenForms("Filter")
                                          If filter Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          ' The dialog keeps its conditions between uses: only the group range stays.
                                          CType(filter.Controls("DataGridView5"), DataGridView).Rows.Clear()
                                          CType(filter.Controls("NumericUpDown5"), NumericUpDown).Value = 1
                                          CType(filter.Controls("OK_Button"), Button).PerformClick()
                                      End Sub
        operatorHand.Start()
        CType(view.Controls("ToolStrip1"), ToolStrip).Items("HistoricalOld").PerformClick()
        Dim grid As DataGridView = WaitForRows(view, 2)
        Assert.Equal(New Object() {"Pump fault", "Tank high"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value).OrderBy(Function(m) m).ToArray())
    End Sub
    ''' <summary>Answers the next save dialog (Mono's "Save As" form) with the given file.</summary>
    Private Shared Sub SaveAsOnceOpen(ByVal file As String)
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Save As")
                                          If dialog Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          dialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) And c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                          dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                      End Sub
        operatorHand.Start()
    End Sub

    ' Export writes the listed alarms into an Excel workbook, headers in row 1.
    <Fact>
    Public Sub ExportWritesTheAlarmsToExcel()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db, True)
        view.RefreshFromScada()
        WaitForRows(view, 2)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        SaveAsOnceOpen(file)
        Dim export As ToolStripItem = CType(view.Controls("ToolStrip1"), ToolStrip).Items("Export")
        export.PerformClick()
        Dim until As Date = Now.AddSeconds(10)
        While Not export.Enabled And Now < until
            Application.DoEvents()
        End While
        Using book As New OfficeOpenXml.ExcelPackage(New FileInfo(file))
            Dim sheet = book.Workbook.Worksheets(1)
            Assert.Equal({"Message", "Pump fault", "Tank high"}, {sheet.Cells(1, 2).Value, sheet.Cells(2, 2).Value, sheet.Cells(3, 2).Value})
        End Using
    End Sub

    ' The text button writes the listed alarms as ";"-separated lines after a header line; it
    ' needs no licence, while Excel export stays off without the Professional one.
    <Fact>
    Public Sub TextButtonWritesTheAlarmsAsCsv()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        view.RefreshFromScada()
        WaitForRows(view, 2)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        SaveAsOnceOpen(file)
        Dim bar As ToolStrip = view.Controls("ToolStrip1")
        Assert.False(bar.Items("Export").Enabled)
        bar.Items("ToolStripButton1").PerformClick()
        Dim lines() As String = IO.File.ReadAllLines(file)
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("Alarm No;Message;", lines(0))
        Assert.StartsWith("1;Pump fault;1;1;", lines(1))
    End Sub
    ' Acknowledge takes the selected alarms that the user may acknowledge: op1 selects both, and
    ' alarm 0, reserved for op2, stays unacknowledged.
    <Fact>
    Public Sub AcknowledgeWritesTheSelectedAlarmsTheUserMayAcknowledge()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        view.RefreshFromScada()
        Dim grid As DataGridView = WaitForRows(view, 2)
        grid.Rows(0).Selected = True
        grid.Rows(1).Selected = True
        CType(view.Controls("ToolStrip1"), ToolStrip).Items("Acknowledge").PerformClick()
        Dim until As Date = Now.AddSeconds(10)
        While Scalar(db, "SELECT [AckUserName] FROM AlarmTable WHERE [AlarmNo] = 1") Is DBNull.Value And Now < until
            Threading.Thread.Sleep(50)
        End While
        Threading.Thread.Sleep(500)
        Assert.Equal("op1", Scalar(db, "SELECT [AckUserName] FROM AlarmTable WHERE [AlarmNo] = 1"))
        Assert.Equal(DBNull.Value, Scalar(db, "SELECT [Acknowledge] FROM AlarmTable WHERE [AlarmNo] = 0"))
    End Sub

    ' Historical lists only the alarms that have ended.
    <Fact>
    Public Sub HistoricalListsEndedAlarms()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        Scalar(db, "UPDATE AlarmTable SET [EndTime] = GETDATE() WHERE [AlarmNo] = 0")
        CType(view.Controls("ToolStrip1"), ToolStrip).Items("Historical").PerformClick()
        Dim grid As DataGridView = WaitForRows(view, 1)
        Assert.Equal("Tank high", grid.Rows(0).Cells(1).Value)
    End Sub
    ' A click on the operator-message cell asks for the text, stores it in AlarmTable and hands it
    ' on for the redundant partner.
    <Fact>
    Public Sub OperatorMessageIsStoredForTheClickedAlarm()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        view.RefreshFromScada()
        Dim grid As DataGridView = WaitForRows(view, 2)
        Dim forPartner As String = Nothing
        AddHandler view.OpMsgForRedundant, Sub(s, msg, no, start) forPartner = no & ":" & msg
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim ask As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Alarm information:")
                                          If ask Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          ask.Controls.OfType(Of TextBox).First().Text = "valve replaced"
                                          ask.AcceptButton.PerformClick()
                                      End Sub
        operatorHand.Start()
        ' The user's click on row 0 (alarm 1), column 9.
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellMouseEventArgs(9, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
        Assert.Equal("valve replaced", Scalar(db, "SELECT [OperatorMessage] FROM AlarmTable WHERE [AlarmNo] = 1"))
        Assert.Equal("1:valve replaced", forPartner)
    End Sub
    ' Shown on a screen, an active alarm's row takes the alarm colours of its number and an
    ' acknowledged one the acknowledge colours.
    <Fact>
    Public Sub RowsShowTheAlarmAndAcknowledgeColours()
        Dim db As String = Nothing
        Dim view As Global.AlarmView.AlarmView = RuntimeView(db)
        view.AlarmBColor = {Drawing.Color.Salmon, Drawing.Color.Salmon}
        view.AckBColor = {Drawing.Color.LightGreen, Drawing.Color.LightGreen}
        Scalar(db, "UPDATE AlarmTable SET [Acknowledge] = GETDATE(), [AckUserName] = 'op1' WHERE [AlarmNo] = 1")
        Using screen As New Form With {.Width = 800, .Height = 400}
            view.Dock = DockStyle.Fill
            screen.Controls.Add(view)
            screen.Show()
            view.RefreshFromScada()
            Dim grid As DataGridView = WaitForRows(view, 2)
            Dim colours = Function() {grid.Rows(0).Cells(1).Value, grid.Rows(0).Cells(5).Style.BackColor, grid.Rows(1).Cells(1).Value, grid.Rows(1).Cells(5).Style.BackColor}
            Dim until As Date = Now.AddSeconds(10)
            While grid.Rows(1).Cells(5).Style.BackColor <> Drawing.Color.Salmon And Now < until
                Application.DoEvents()
            End While
            Assert.Equal(New Object() {"Pump fault", Drawing.Color.LightGreen, "Tank high", Drawing.Color.Salmon}, colours())
        End Using
    End Sub
End Class
