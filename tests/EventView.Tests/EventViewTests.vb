Imports System.Data.SqlClient
Imports Xunit

Public Class EventViewTests
    ' The SQL Server stand-in that .ci/run starts, with the program's default login.
    Private Const Server As String = "Server=127.0.0.1,1433;uid=sa;pwd=<sa-password>;Connection Timeout=5"

    Private Shared Sub Execute(ByVal db As String, ByVal sql As String, ParamArray values() As Object)
        Using cn As New SqlConnection(Server & ";database=" & db)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A database with EventTable as ControlPanel creates it.</summary>
    Private Shared Function NewDatabase() As String
        Dim db As String = "eventview" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Execute("master", "CREATE DATABASE " & db)
        Execute(db, "CREATE TABLE EventTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint,[User] varchar(256), [Parent] varchar(256), [Child] varchar(256), [Info] varchar(256), [Value] varchar(4096), [OperatorMessage] varchar(256))")
        Return db
    End Function

    Private Shared Sub UserEvent(ByVal db As String, ByVal user As String, ByVal value As String)
        Execute(db, "INSERT INTO EventTable([DateTime],[User],[Parent],[Child],[Info],[Value]) VALUES(@p0,@p1,@p2,@p3,@p4,@p5)", Now, user, "Main", "Setpoint", "Value changed", value)
    End Sub

    ' On a runtime screen the view lists EventTable when it loads its settings, and a user event
    ' written later appears at the top on its remote refresh.
    <Fact>
    Public Sub UserEventsAppearInTheList()
        Dim db As String = NewDatabase()
        UserEvent(db, "op1", "10")

        Dim view As New Global.EventView.Viewer()
        view.RemoteRefresh = 1000
        view.SQLConnectionScript = Server & ";database=" & db
        view.property_mode = False
        view.AyarGetir("")
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount < 1 And Now < until
            Application.DoEvents()
        End While
        Assert.Equal("op1", grid.Rows(0).Cells(2).Value)

        UserEvent(db, "op2", "20")
        until = Now.AddSeconds(10)
        While grid.RowCount < 2 And Now < until
            Application.DoEvents()
        End While
        Assert.Equal({"op2", "20"}, {grid.Rows(0).Cells(2).Value, grid.Rows(0).Cells(6).Value})
    End Sub
    ' Zoom: the Filter dialog's User row limits the list to that user's events.
    <Fact>
    Public Sub ZoomListsTheEventsOfTheFilteredUser()
        Dim db As String = NewDatabase()
        UserEvent(db, "op1", "10")
        UserEvent(db, "op2", "20")
        UserEvent(db, "op1", "30")

        Dim view As New Global.EventView.Viewer()
        view.SQLConnectionScript = Server & ";database=" & db
        view.property_mode = False
        view.AyarGetir("")
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount < 3 And Now < until
            Application.DoEvents()
        End While

        ' The operator's choices in the dialog, made once it is open.
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim filter As Form = Application.OpenForms("Filter")
                                          If filter Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          filter.Controls.Find("ComboBox1", True)(0).Text = "op2"
                                          CType(filter.Controls.Find("Button10", True)(0), Button).PerformClick()
                                          CType(filter.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                                      End Sub
        operatorHand.Start()
        CType(view.Controls("ToolStrip1"), ToolStrip).Items("Zoom").PerformClick()
        until = Now.AddSeconds(10)
        While grid.RowCount <> 1 And Now < until
            Application.DoEvents()
        End While
        Assert.Equal({"op2", "20"}, {grid.Rows(0).Cells(2).Value, grid.Rows(0).Cells(6).Value})
    End Sub
    ' Export writes the listed events into an Excel workbook, headers in row 1.
    <Fact>
    Public Sub ExportWritesTheEventsToExcel()
        Dim db As String = NewDatabase()
        UserEvent(db, "op1", "10")
        Dim view As New Global.EventView.Viewer()
        view.SQLConnectionScript = Server & ";database=" & db
        view.property_mode = False
        view.AyarGetir("")
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount < 1 And Now < until
            Application.DoEvents()
        End While

        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Save As")
                                          If dialog Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          dialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) And c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                          dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                      End Sub
        operatorHand.Start()
        Dim export As ToolStripItem = CType(view.Controls("ToolStrip1"), ToolStrip).Items("Export")
        export.PerformClick()
        until = Now.AddSeconds(10)
        While Not (export.Enabled And IO.File.Exists(file)) And Now < until
            Application.DoEvents()
        End While
        Using book As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(file))
            Dim sheet = book.Workbook.Worksheets(1)
            Assert.Equal({"User Name", "op1"}, {sheet.Cells(1, 3).Value, sheet.Cells(2, 3).Value})
        End Using
    End Sub
    ' A click on the operator-message cell asks for the text and stores it with that event.
    <Fact>
    Public Sub OperatorMessageIsStoredForTheClickedEvent()
        Dim db As String = NewDatabase()
        UserEvent(db, "op1", "10")
        UserEvent(db, "op2", "20")
        Dim view As New Global.EventView.Viewer()
        view.SQLConnectionScript = Server & ";database=" & db
        view.property_mode = False
        view.AyarGetir("")
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount < 2 And Now < until
            Application.DoEvents()
        End While
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim ask As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Alarm information:")
                                          If ask Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          ask.Controls.OfType(Of TextBox).First().Text = "checked"
                                          ask.AcceptButton.PerformClick()
                                      End Sub
        operatorHand.Start()
        ' The user's click on row 0 (the newest event, op2's), column 7.
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellMouseEventArgs(7, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
        Using cn As New SqlConnection(Server & ";database=" & db)
            cn.Open()
            Assert.Equal("checked", New SqlCommand("SELECT [OperatorMessage] FROM EventTable WHERE [User] = 'op2'", cn).ExecuteScalar())
        End Using
    End Sub
    ' A remote refresh whose query fails while the server is unreachable keeps the listed events.
    <Fact>
    Public Sub FailedRemoteRefreshKeepsTheList()
        Dim db As String = NewDatabase()
        UserEvent(db, "op1", "10")
        Dim view As New Global.EventView.Viewer()
        view.RemoteRefresh = 1000
        view.SQLConnectionScript = Server & ";database=" & db
        view.property_mode = False
        view.AyarGetir("")
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount < 1 And Now < until
            Application.DoEvents()
        End While
        Assert.Equal(1, grid.RowCount)

        ' Nothing listens on port 1: every refresh in these seconds fails to connect.
        view.SQLConnectionScript = "Server=127.0.0.1,1;uid=sa;pwd=<sa-password>;Connection Timeout=1;database=" & db
        until = Now.AddSeconds(5)
        While Now < until
            Application.DoEvents()
        End While
        Assert.Equal(1, grid.RowCount)
        Assert.Equal("op1", grid.Rows(0).Cells(2).Value)

        ' Once the server answers again, the refresh goes on and adds only the new event.
        view.SQLConnectionScript = Server & ";database=" & db
        UserEvent(db, "op2", "20")
        until = Now.AddSeconds(10)
        While grid.RowCount < 2 And Now < until
            Application.DoEvents()
        End While
        Assert.Equal({"op2", "op1"}, {grid.Rows(0).Cells(2).Value, grid.Rows(1).Cells(2).Value})
    End Sub
End Class
