Imports System.Reflection
Imports Xunit
Imports DralaLio

' The views the runtime places on a screen (alarm, event and recipe views) and the barcode reader
' that the runtime start creates, through the program's own forms against the SQL Server stand-in
' that .ci/run starts (DRALALIO_TEST_SQL overrides its address) and a socat pseudo-terminal.
<Collection("DralaLio forms")>
Public Class ViewsTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.AnaSayfa.kayıt_profil = False
    End Sub

    Private Shared Function Forms() As DralaLio.My.MyProject.MyForms
        Return DralaLio.My.MyProject.Forms
    End Function

    ' A view's control, as its own toolbar button or grid (Friend in the view's library).
    Private Shared Function Part(ByVal view As Object, ByVal name As String) As Object
        Return view.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(view)
    End Function

    Private Shared Eski As Threading.SynchronizationContext

    ' Tag_1 .. Tag_3 and a project with one screen holding a text box on Tag_1 and the given view,
    ' drawn in the designer and opened by the runtime on a new database. The views' background
    ' workers report back on this thread, as on the program's own.
    Private Shared Function OpenRuntime(ByVal view As String) As RuntimeScreen
        Eski = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        g.Rows.Clear()
        For i As Integer = 1 To 3
            g.Rows.Add("Internal", "Tag_" & i, "Usigned int16", "0", "Not Historical", "", "", "")
        Next
        Forms.Tag_Creator.tag_say()
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "viewstest_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(d)
        Forms.AnaSayfa.OpenFileDialog1.FileName = IO.Path.Combine(d, "Plant.prj")
        Forms.AnaSayfa.DataGridView1.Rows.Clear()
        Forms.AnaSayfa.DataGridView2.Rows.Clear()
        Forms.AnaSayfa.NewScreen("")
        Dim row As Integer = Forms.AnaSayfa.DataGridView1.RowCount - 1
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        s.AddObject("Text Box", 10, 10)
        s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_1"
        s.AddObject(view, 10, 50)
        s.Close()
        Forms.Tag_Creator.Connected = True
        Forms.AnaSayfa.RuntimeAcik = True
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.TextBox6.Text = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
        cp.TextBox8.Text = "sa"
        cp.TextBox7.Text = "<sa-password>"
        cp.ComboBox10.Text = "views" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        Threading.SynchronizationContext.SetSynchronizationContext(Eski)
    End Sub

    Private Shared Function Scalar(ByVal rs As RuntimeScreen, ByVal sql As String) As Object
        Using cn As New SqlClient.SqlConnection(rs.SQL_Connection_Script)
            cn.Open()
            Return New SqlClient.SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ' Types into the runtime's text box as the operator does (the value is taken on Validated).
    Private Shared Sub Type(ByVal rs As RuntimeScreen, ByVal value As String)
        Dim tb As TextBox = rs.Controls.Find("TextBox_1", True)(0)
        tb.Text = value
        GetType(RuntimeScreen_Client).GetMethod("obje_Validated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rs, New Object() {tb, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TagOverItsLimitRaisesAnAlarmThatTheAlarmViewShowsAndAcknowledges()
        ' Tag_1 > 80, as the alarm manager stores a row.
        Dim a As DataGridView = Forms.Alarm.AlarmGrid
        a.Rows.Clear()
        a.Rows.Add()
        Dim cells() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 13, 14, 15}
        Dim values() As Object = {"Tag_1", "Analog", 0, "80", ">", "", "Tag_1 high", "0", 2, 1, "False/"}
        For i As Integer = 0 To cells.Length - 1
            a(cells(i), 0).Value = values(i)
        Next
        a(5, 0).Tag = ""
        Dim rs As RuntimeScreen = OpenRuntime("Alarm View")
        Try
            Dim av As AlarmView.AlarmView = rs.Controls.Find("AlarmView_1", True)(0)
            Dim grid As DataGridView = Part(av, "DataGridView1")
            Type(rs, "90")
            Assert.True(PtyLine.WaitFor(Function() grid.RowCount = 1, 10000))
            Assert.Equal("Tag_1 high", CStr(grid(1, 0).Value))
            Assert.Equal(2, CInt(Scalar(rs, "SELECT [GroupNo] FROM AlarmTable WHERE [AlarmNo]=0 AND [EndTime] IS NULL")))
            grid.ClearSelection()
            grid.Rows(0).Selected = True
            CType(Part(av, "Acknowledge"), ToolStripItem).PerformClick()
            Assert.Equal(1, CInt(Scalar(rs, "SELECT COUNT(*) FROM AlarmTable WHERE [AlarmNo]=0 AND [Acknowledge] IS NOT NULL")))
        Finally
            CloseRuntime(rs)
            a.Rows.Clear()
        End Try
    End Sub

    <Fact>
    Public Sub UserEventOfTheRuntimeAppearsInTheEventView()
        Dim ultimate As Boolean = Forms.AnaSayfa.Ultimate
        Forms.AnaSayfa.Ultimate = True
        Dim rs As RuntimeScreen = OpenRuntime("Event View")
        Try
            Dim grid As DataGridView = Part(rs.Controls.Find("EventView_1", True)(0), "DataGridView1")
            Type(rs, "42")
            Assert.True(PtyLine.WaitFor(Function() grid.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(4).Value) = "TextBox_1" And CStr(r.Cells(6).Value) = "42"), 10000))
        Finally
            CloseRuntime(rs)
            Forms.AnaSayfa.Ultimate = ultimate
        End Try
    End Sub

    <Fact>
    Public Sub RecipeSavedFromTheTagsIsLoadedBackIntoThem()
        Dim basic As Boolean = Forms.AnaSayfa.Basic
        Forms.AnaSayfa.Basic = True
        Dim rs As RuntimeScreen = Nothing
        Try
            rs = OpenRuntime("Recipe View")
            Dim rv As RecipeView.RecipeView = rs.Controls.Find("RecipeView_1", True)(0)
            ' A new category of Tag_1 and Tag_2, made in the view.
            CType(Part(rv, "AddKategori"), ToolStripTextBox).Text = "Mix"
            GetType(RecipeView.RecipeView).GetMethod("AddKategori_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rv, New Object() {rv, New KeyEventArgs(Keys.Enter)})
            CType(Part(rv, "Kategori"), ToolStripComboBox).SelectedItem = "Mix"
            CType(Part(rv, "AddTagSeç"), ToolStripComboBox).SelectedItem = "Tag_1"
            CType(Part(rv, "AddTagSeç"), ToolStripComboBox).SelectedItem = "Tag_2"
            rs.val_gir(0, "5", "")
            rs.val_gir(1, "7", "")
            rs.refresh_sub()
            CType(Part(rv, "Upload"), ToolStripItem).PerformClick()
            ' Save As asks for the recipe's name.
            Dim ask As New Timer With {.Interval = 100}
            AddHandler ask.Tick, Sub()
                                     For Each f As Form In Application.OpenForms
                                         If f.GetType().Name = "RecipeName" Then
                                             ask.Stop()
                                             f.Controls.Find("TextBox1", False)(0).Text = "Day"
                                             f.DialogResult = DialogResult.OK
                                             Exit Sub
                                         End If
                                     Next
                                 End Sub
            ask.Start()
            CType(Part(rv, "SaveAs"), ToolStripItem).PerformClick()
            ask.Dispose()
            Assert.True(IO.File.Exists(rv.proje_klasor & "Mix@Day.rcp"))
            rs.val_gir(0, "0", "")
            rs.val_gir(1, "0", "")
            CType(Part(rv, "RecipeSelect"), ToolStripComboBox).SelectedItem = "Day"
            CType(Part(rv, "Load"), ToolStripItem).PerformClick()
            Assert.Equal({"5", "7"}, {Forms.Tag_Creator.TagTableTagValue(0), Forms.Tag_Creator.TagTableTagValue(1)})
        Finally
            If rs IsNot Nothing Then CloseRuntime(rs)
            Forms.AnaSayfa.Basic = basic
        End Try
    End Sub

    <Fact>
    Public Sub BarcodeLineReachesItsTagThroughTheReaderTheRuntimeStarts()
        Dim ana = Forms.AnaSayfa
        Dim professional As Boolean = ana.Professional
        Dim cp As ControlPanel = Forms.ControlPanel
        Using pty As New PtyLine
            Try
                ana.new_()
                Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
                g.Rows.Clear()
                g.Rows.Add("Internal", "Code", "Usigned int16", "0", "Not Historical", "", "", "")
                Forms.Tag_Creator.tag_say()
                cp.TextBox6.Text = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
                cp.TextBox8.Text = "sa"
                cp.TextBox7.Text = "<sa-password>"
                Dim ad As String = "views" & Guid.NewGuid.ToString("N").Substring(0, 8)
                Assert.True(cp.CreateDataBase(ad))
                ana.NewScreen("Main")
                ' The barcode tab: port, 9600 8N1, no handshake, ASCII, a line ends with CR (13).
                cp.ComboBox22.Text = pty.A
                cp.ComboBox21.SelectedItem = "9600"
                cp.ComboBox20.SelectedItem = "None"
                cp.ComboBox19.SelectedItem = "None"
                cp.ComboBox23.SelectedItem = "ASCII"
                cp.NumericUpDown17.Value = 13
                cp.CheckBox10.Checked = False
                cp.BarcodeTag.Text = "Code"
                cp.BarcodeReaderTempSave("Scanner")
                Assert.Equal(1, cp.BarcodeReaderGrid.RowCount)
                Assert.True(ana.profil_kaydet(IO.Path.Combine(IO.Path.GetTempPath(), ad & ".spr")))
                cp.doldur(True)
                cp.ComboBox7.SelectedItem = "Main"
                ana.Professional = True
                ana.Development.PerformClick()
                Assert.True(ana.RuntimeAcik)
                Using f As New IO.FileStream(pty.B, IO.FileMode.Open, IO.FileAccess.Write)
                    f.Write(Text.Encoding.ASCII.GetBytes("4711" & vbCr), 0, 5)
                End Using
                Assert.True(PtyLine.WaitFor(Function() Forms.Tag_Creator.TagTableTagValue(0) = "4711", 5000))
            Finally
                ' Each runtime start adds a reader box to the panel and BarcodeReader_Close disposes the
                ' first: one left by an earlier start in this process would keep this reader ticking on
                ' the closed line (and its error box would wait in the next test).
                Do While cp.GroupBox21.Controls.ContainsKey("BarcodeGroupbox")
                    cp.BarcodeReader_Close()
                Loop
                ana.Professional = professional
                ana.RuntimeAcik = False
                Forms.Tag_Creator.Connected = False
                Forms.RuntimeScreen.Close()
                cp.BarcodeReaderGrid.Rows.Clear()
            End Try
        End Using
    End Sub
End Class
