Imports System.Reflection
Imports Xunit
Imports DralaLio

' The views the runtime places on a screen (alarm, event and recipe views), through the program's
' own forms against the SQL Server stand-in that .ci/run starts (DRALALIO_TEST_SQL overrides its
' address). The barcode reader the runtime start creates: TagsControlPanelTests.
<Collection("DralaLio forms")>
Public Class ViewsTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.AnaSayfa.kayıt_profil = False
    End Sub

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
        InternalTags(3)
        Dim row As Integer = NewScreenInNewProject("viewstest_")
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        s.AddObject("Text Box", 10, 10)
        s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_1"
        s.AddObject(view, 10, 50)
        s.Close()
        NewDatabase()
        Return ShowInRuntime(row)
    End Function

    Private Shared Sub CloseRuntime(ByVal rs As RuntimeScreen)
        TestProgram.CloseRuntime(rs)
        Threading.SynchronizationContext.SetSynchronizationContext(Eski)
    End Sub

    ' Types into the runtime's text box as the operator does (the value is taken on Validated).
    Private Shared Sub Type(ByVal rs As RuntimeScreen, ByVal value As String)
        Dim tb As TextBox = rs.Controls.Find("TextBox_1", True)(0)
        tb.Text = value
        GetType(RuntimeScreen_Client).GetMethod("obje_Validated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rs, New Object() {tb, EventArgs.Empty})
    End Sub

    ' The one alarm Tag_1 > 80, as the alarm manager stores a row.
    Private Shared Function AlarmOverEighty() As DataGridView
        Dim a As DataGridView = Forms.Alarm.AlarmGrid
        a.Rows.Clear()
        a.Rows.Add()
        Dim cells() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 13, 14, 15}
        Dim values() As Object = {"Tag_1", "Analog", 0, "80", ">", "", "Tag_1 high", "0", 2, 1, "False/"}
        For i As Integer = 0 To cells.Length - 1
            a(cells(i), 0).Value = values(i)
        Next
        a(5, 0).Tag = ""
        Return a
    End Function

    <Fact>
    Public Sub TagOverItsLimitRaisesAnAlarmThatTheAlarmViewShowsAndAcknowledges()
        Dim a As DataGridView = AlarmOverEighty()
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

    ' The Activated list (as Fonsiyon stores it: Tag_2 = 1, Tag_1 copied to Tag_3) runs when the
    ' alarm starts, the Deactivated one (Tag_2 = 7) when it ends, each logged as an alarm's function.
    <Fact>
    Public Sub AlarmRunsItsActivatedListWhenItStartsAndItsDeactivatedListWhenItEnds()
        Dim a As DataGridView = AlarmOverEighty()
        a(10, 0).Value = "ConsToTag/1\Tag_2" & Chr(2) & "TagToTag/Tag_1\Tag_3" & Chr(2)
        a(12, 0).Value = "ConsToTag/7\Tag_2" & Chr(2)
        Dim rs As RuntimeScreen = OpenRuntime("Alarm View")
        Dim tc As Tag_Creator = Forms.Tag_Creator
        Try
            Type(rs, "90")
            Assert.True(PtyLine.WaitFor(Function() tc.TagTableTagValue(2) = "90", 10000))
            Assert.Equal("1", tc.TagTableTagValue(1))
            Type(rs, "60")
            Assert.True(PtyLine.WaitFor(Function() tc.TagTableTagValue(1) = "7", 10000))
            Assert.Equal(3, CInt(Scalar(rs, "SELECT COUNT(*) FROM EventTable WHERE [Child]='AlarmView' AND [Info]='Function'")))
        Finally
            CloseRuntime(rs)
            a.Rows.Clear()
        End Try
    End Sub

    ' An alarm with Beep On beeps while it holds: the beep reaches the sound device, here ALSA's
    ' default device pointed at a file.
    <Fact>
    Public Sub AlarmWithBeepOnBeeps()
        Dim d As String = TempDir("beep_")
        Dim conf As String = IO.Path.Combine(d, "asound.conf")
        IO.File.WriteAllText(conf, "pcm.!default { type file; slave { pcm { type null } } file """ & IO.Path.Combine(d, "beep.raw") & """ format ""raw"" }")
        Dim alsa As String = Environment.GetEnvironmentVariable("ALSA_CONFIG_PATH")
        Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", conf)
        Dim a As DataGridView = AlarmOverEighty()
        a(8, 0).Value = True
        Dim rs As RuntimeScreen = OpenRuntime("Alarm View")
        Try
            Type(rs, "90")
            Assert.True(PtyLine.WaitFor(Function() IO.File.Exists(IO.Path.Combine(d, "beep.raw")), 10000))
        Finally
            CloseRuntime(rs)
            a.Rows.Clear()
            Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", alsa)
        End Try
    End Sub

    ' The Displayed Value Tag (Tag_2) gives the alarm's logged value; with no Displayed Set Tag
    ' the set value is the compare value.
    <Fact>
    Public Sub AlarmLogsItsDisplayedValueTag()
        Dim a As DataGridView = AlarmOverEighty()
        a(20, 0).Value = "Tag_2"
        a(21, 0).Value = ""
        Dim rs As RuntimeScreen = OpenRuntime("Alarm View")
        Try
            rs.val_gir(1, "33", "")
            Type(rs, "90")
            Assert.True(PtyLine.WaitFor(Function() CInt(Scalar(rs, "SELECT COUNT(*) FROM AlarmTable")) = 1, 10000))
            Assert.Equal({33.0, 80.0}, {CDbl(Scalar(rs, "SELECT [Value] FROM AlarmTable")), CDbl(Scalar(rs, "SELECT [SetValue] FROM AlarmTable"))})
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
End Class
