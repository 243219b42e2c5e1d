Imports System.Reflection
Imports Xunit
Imports DralaLio

' Jobs that run through the outside libraries' stand-ins in stubs/ (barcode, PDF, chart, Excel),
' through the program's own forms.
<Collection("DralaLio forms")>
Public Class OutsideLibrariesTests

    ' A pie chart on a runtime screen, logging to a table of the local database, shows the values
    ' of its tags when the runtime refreshes it.
    <Fact>
    Public Sub RuntimePieChartShowsItsTagsValues()
        Dim cp As ControlPanel = Forms.ControlPanel
        NewDatabase()
        Assert.True(cp.CreateTable("Table1"))
        Forms.RuntimeScreen.SQL_Connection_Script = "Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";database=" & cp.ComboBox10.Text
        Using cn As New SqlClient.SqlConnection(Forms.RuntimeScreen.SQL_Connection_Script)
            cn.Open()
            Call New SqlClient.SqlCommand("INSERT INTO [Table1]([DateTime]) VALUES ('2026-01-01 10:00:00')", cn).ExecuteNonQuery()
        End Using
        Dim names As String() = AnaSayfa.LastValueTableName, last As Long() = AnaSayfa.LastValue
        AnaSayfa.LastValueTableName = {"Table1"}
        AnaSayfa.LastValue = {1L}
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "30", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Flow", "Floatpoint", "12", "Not Historical", "", "", "")
        tc.tag_say()
        Dim xml As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(xml, "<Chart><ChartArea Name=""Default""/><Series Name=""Level"" Type=""Pie"" ChartArea=""Default""/><Series Name=""Flow"" Type=""Pie"" ChartArea=""Default""/></Chart>")
        Dim chart As New Dundas.Charting.WinControl.Chart With {.Name = "Chart_1", .Tag = ""}
        chart.Serializer.Load(xml)
        Dim rs As New RuntimeScreen_Client
        rs.DataGridView1.Rows.Add()
        rs.DataGridView1.Rows(0).Cells(0).Value = "Chart_1"
        rs.DataGridView1.Rows(0).Cells(2).Value = "Local" & Chr(2) & Chr(2) & Chr(2) & Chr(2) & Chr(2) & "Table1"
        rs.DataGridView1.Rows(0).Cells(3).Value = "0"
        rs.DataGridView1.Rows(0).Cells(20).Value = "Level" & Chr(2) & "Flow"
        rs.DissableGrfIndex = {False}
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The forms RuntimeScreen_Load hands to the screen, and the chart it builds.
        For Each n As String In {"Tag_Creator", "RuntimeScreen", "AnaSayfa", "ControlPanel"}
            GetType(RuntimeScreen_Client).GetField(n, f).SetValue(rs, GetType(DralaLio.My.MyProject.MyForms).GetProperty(n).GetValue(Forms))
        Next
        GetType(RuntimeScreen_Client).GetField("obje", f).SetValue(rs, chart)
        GetType(RuntimeScreen_Client).GetMethod("grafik_yenile", f).Invoke(rs, Nothing)
        rs.Dispose()
        AnaSayfa.LastValueTableName = names
        AnaSayfa.LastValue = last
        Dim pts = chart.Series("Level").Points
        Assert.Equal({30.0, 12.0}, {pts(0).YValues(0), pts(1).YValues(0)})
        Assert.Equal("Flow", pts(1).AxisLabel)
    End Sub
End Class
