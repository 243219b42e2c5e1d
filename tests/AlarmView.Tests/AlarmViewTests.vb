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

    ' On a runtime screen: the view reads its settings (with the alarm database's connection),
    ' lists the active alarms of AlarmTable on the host's refresh, and Acknowledge All writes the
    ' acknowledgement into AlarmTable.
    <Fact>
    Public Sub ActiveAlarmsAreListedAndAcknowledgedIntoAlarmTable()
        Dim db As String = "alarmview" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar("master", "CREATE DATABASE " & db)
        Scalar(db, "CREATE TABLE AlarmTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint, [AlarmNo] int, [Message] varchar(256), [Value] float, [SetValue] float, [EndTime] datetime, [Acknowledge] datetime, [GroupNo] smallint, [PriorityNo] smallint, [OperatorMessage] varchar(256), [AckUserName] varchar(256))")
        Scalar(db, "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message],[Value],[SetValue],[GroupNo],[PriorityNo]) VALUES (GETDATE(), 0, 'Tank high', 95, 90, 1, 1)")
        Scalar(db, "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message],[Value],[SetValue],[GroupNo],[PriorityNo]) VALUES (GETDATE(), 1, 'Pump fault', 1, 1, 1, 1)")

        ' The settings file as the designer writes it, with the alarm database's connection.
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
        End With
        designed.ayar_gotur(settings)

        Dim view As New Global.AlarmView.AlarmView() With {.UserName = "op1"}
        view.property_mode = False
        view.ayar_getir(settings)
        view.RefreshFromScada()
        Dim grid As DataGridView = view.Controls.Find("DataGridView1", True)(0)
        Dim until As Date = Now.AddSeconds(10)
        While grid.RowCount < 2 And Now < until
            Application.DoEvents()
        End While
        Assert.Equal({"Pump fault", "Tank high"}, {grid.Rows(0).Cells(1).Value, grid.Rows(1).Cells(1).Value})

        CType(view.Controls("ToolStrip1"), ToolStrip).Items("AcknowledgeAll").PerformClick()
        until = Now.AddSeconds(10)
        While CInt(Scalar(db, "SELECT COUNT(*) FROM AlarmTable WHERE [Acknowledge] IS NULL")) > 0 And Now < until
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal(2, CInt(Scalar(db, "SELECT COUNT(*) FROM AlarmTable WHERE [AckUserName] = 'op1'")))
    End Sub
End Class
