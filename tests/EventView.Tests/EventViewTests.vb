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

    Private Shared Sub UserEvent(ByVal db As String, ByVal user As String, ByVal value As String)
        Execute(db, "INSERT INTO EventTable([DateTime],[User],[Parent],[Child],[Info],[Value]) VALUES(@p0,@p1,@p2,@p3,@p4,@p5)", Now, user, "Main", "Setpoint", "Value changed", value)
    End Sub

    ' On a runtime screen the view lists EventTable when it loads its settings, and a user event
    ' written later appears at the top on its remote refresh.
    <Fact>
    Public Sub UserEventsAppearInTheList()
        Dim db As String = "eventview" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Execute("master", "CREATE DATABASE " & db)
        Execute(db, "CREATE TABLE EventTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint,[User] varchar(256), [Parent] varchar(256), [Child] varchar(256), [Info] varchar(256), [Value] varchar(4096), [OperatorMessage] varchar(256))")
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
        Dim db As String = "eventview" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Execute("master", "CREATE DATABASE " & db)
        Execute(db, "CREATE TABLE EventTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint,[User] varchar(256), [Parent] varchar(256), [Child] varchar(256), [Info] varchar(256), [Value] varchar(4096), [OperatorMessage] varchar(256))")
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
End Class
