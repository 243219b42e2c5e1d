Imports Xunit
Imports DralaLio

' The screen designer and the runtime, through the program's own forms: a screen is drawn in
' Screen, saved into AnaSayfa's grids, reopened, and run by RuntimeScreen against the tags and the
' SQL Server stand-in that .ci/run starts (DRALALIO_TEST_SQL overrides its address).
<Collection("DralaLio forms")>
Public Class DesignerRuntimeTests

    Private Shared Function Forms() As DralaLio.My.MyProject.MyForms
        Return DralaLio.My.MyProject.Forms
    End Function

    ' Tag_1 .. Tag_3, internal Usigned int16 tags, and an empty project with one new screen.
    Private Shared Function NewProjectScreen() As Integer
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        g.Rows.Clear()
        For i As Integer = 1 To 3
            g.Rows.Add("Internal", "Tag_" & i, "Usigned int16", "0", "Not Historical", "", "", "")
        Next
        Forms.Tag_Creator.tag_say()
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "designertest_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(d)
        Forms.AnaSayfa.OpenFileDialog1.FileName = IO.Path.Combine(d, "Plant.prj")
        Forms.AnaSayfa.DataGridView1.Rows.Clear()
        Forms.AnaSayfa.DataGridView2.Rows.Clear()
        Forms.AnaSayfa.NewScreen("")
        Return Forms.AnaSayfa.DataGridView1.RowCount - 1
    End Function

    ' A label and a text box on Tag_1, a button that opens Screen_2 on mouse up, an alarm view.
    Private Shared Sub DrawScreen(ByVal row As Integer)
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        s.AddObject("Label", 10, 10)
        s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_1"
        s.AddObject("Text Box", 10, 50)
        s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_1"
        s.obje_ciz(30, 125, 17, 57)
        s.AddObject("Button", 10, 90)
        s.DataGridView1.Rows(s.obje_satır).Cells(19).Value = "MouseUp" & Chr(2) & "OpenScreen/Screen_2" & Chr(2)
        s.AddObject("Alarm View", 200, 10)
        s.Close()
    End Sub

    <Fact>
    Public Sub DesignedScreenIsSavedAndReopenedAsItWasDrawn()
        Dim row As Integer = NewProjectScreen()
        DrawScreen(row)
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        Try
            Assert.Equal(4, s.DataGridView1.RowCount)
            Dim tb As Control = s.Controls.Find("TextBox_1", False)(0)
            Assert.IsType(Of TextBox)(tb)
            Assert.Equal(New Drawing.Point(20, 60), tb.Location)
            Assert.Equal({"25", "120"}, {CStr(s.DataGridView1.Rows(1).Cells(4).Value), CStr(s.DataGridView1.Rows(1).Cells(5).Value)})
            Assert.Equal("Tag_1", s.DataGridView1.Rows(1).Cells(20).Value)
            Assert.IsType(Of Label)(s.Controls.Find("Label_1", False)(0))
            Assert.IsType(Of AlarmView.AlarmView)(s.Controls.Find("AlarmView_1", False)(0))
            Assert.True(IO.File.Exists(s.DataGridView1.Rows(3).Cells(1).Value))
        Finally
            s.Close()
        End Try
    End Sub

    ' The drawn screen opened by the runtime, with a new database on the SQL Server stand-in.
    Private Shared Function OpenRuntime() As RuntimeScreen
        Dim row As Integer = NewProjectScreen()
        DrawScreen(row)
        Forms.AnaSayfa.NewScreen("")
        Forms.Tag_Creator.Connected = True
        Forms.AnaSayfa.RuntimeAcik = True
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.TextBox6.Text = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
        cp.TextBox8.Text = "sa"
        cp.TextBox7.Text = "<sa-password>"
        cp.ComboBox10.Text = "screens" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Assert.True(cp.CreateDataBase(cp.ComboBox10.Text))
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        rs.screen_satır_no = row
        rs.Show()
        Return rs
    End Function

    Private Shared Sub CloseRuntime(ByVal rs As RuntimeScreen)
        Forms.AnaSayfa.RuntimeAcik = False
        Forms.Tag_Creator.Connected = False
        rs.Close()
    End Sub

    Private Shared Function Scalar(ByVal rs As RuntimeScreen, ByVal sql As String) As Object
        Using cn As New SqlClient.SqlConnection(rs.SQL_Connection_Script)
            cn.Open()
            Return New SqlClient.SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub RuntimeShowsTheScreenTypingWritesTheTagAndLogsItAndTheButtonOpensScreen2()
        Dim rs As RuntimeScreen = OpenRuntime()
        Try
            Dim tb As TextBox = rs.Controls.Find("TextBox_1", True)(0)
            tb.Text = "42"
            GetType(RuntimeScreen_Client).GetMethod("obje_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {tb, EventArgs.Empty})
            Assert.Equal("42", CStr(Forms.Tag_Creator.DataGridView1.Rows(0).Cells(3).Value))
            Assert.Equal("42", rs.Controls.Find("Label_1", True)(0).Text)
            Assert.Equal("TextBox_1¶42", CStr(Scalar(rs, "SELECT [Child] + '¶' + [Value] FROM EventTable")))
            Dim bt As Button = rs.Controls.Find("Button_1", True)(0)
            GetType(RuntimeScreen_Client).GetMethod("obje_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {bt, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.Equal("Screen_2", rs.Text)
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    <Fact>
    Public Sub AcknowledgeAllOfTheRuntimeAlarmViewStampsTheOpenAlarms()
        Dim rs As RuntimeScreen = OpenRuntime()
        Try
            Scalar(rs, "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message]) VALUES(GETDATE(), 1, 'High')")
            Dim av As AlarmView.AlarmView = rs.Controls.Find("AlarmView_1", True)(0)
            Dim ackAll As ToolStripItem = GetType(AlarmView.AlarmView).GetProperty("AcknowledgeAll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(av)
            ackAll.PerformClick()
            Assert.Equal(0, CInt(Scalar(rs, "SELECT COUNT(*) FROM AlarmTable WHERE [Acknowledge] IS NULL")))
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    <Fact>
    Public Sub MultipleDesignerMakesANewScreenAndSavesItAsACopy()
        Dim row As Integer = NewProjectScreen()
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.TextBox6.Text = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
        cp.TextBox8.Text = "sa"
        cp.TextBox7.Text = "<sa-password>"
        cp.ComboBox10.Text = "master"
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        sd.Show()
        Try
            sd.NewButton.PerformClick()
            Dim s As DralaLio.Screen = sd.ActiveMdiChild
            Assert.Equal("Screen_2", s.Text)
            s.AddObject("Button", 30, 40)
            sd.SaveAsButton.PerformClick()
            Assert.Equal("Screen_3", s.Text)
            Dim copies As Integer = 0
            For Each r As DataGridViewRow In Forms.AnaSayfa.DataGridView2.Rows
                If r.Cells(0).Value = "Screen_3" AndAlso r.Cells(1).Value = "Button_1" Then copies += 1
            Next
            Assert.Equal(1, copies)
        Finally
            sd.Close()
        End Try
    End Sub
End Class
