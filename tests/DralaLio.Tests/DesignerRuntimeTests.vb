Imports Xunit
Imports DralaLio

' The screen designer and the runtime, through the program's own forms: a screen is drawn in
' Screen, saved into AnaSayfa's grids, reopened, and run by RuntimeScreen against the tags and the
' SQL Server stand-in that .ci/run starts (DRALALIO_TEST_SQL overrides its address).
<Collection("DralaLio forms")>
Public Class DesignerRuntimeTests
    Implements IDisposable

    ' Closing a drawn screen marks the project unsaved; the next test starts from a saved project
    ' (AnaSayfa.new_ would otherwise wait on its "Project not saved!" box).
    Public Sub Dispose() Implements IDisposable.Dispose
        Forms.AnaSayfa.kayıt_profil = False
    End Sub

    ' Tag_1 .. Tag_3, internal Usigned int16 tags, and an empty project with one new screen.
    Private Shared Function NewProjectScreen(Optional ByVal tags As Integer = 3) As Integer
        InternalTags(tags)
        Return NewScreenInNewProject("designertest_")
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
    Private Shared Function OpenRuntime(Optional ByVal Gauge As Boolean = False, Optional ByVal tags As Integer = 3) As RuntimeScreen
        Dim row As Integer = NewProjectScreen(tags)
        DrawScreen(row)
        If Gauge Then DrawGauge(row)
        Forms.AnaSayfa.NewScreen("")
        NewDatabase()
        Return ShowInRuntime(row)
    End Function

    ' A circular gauge whose pointer P1 shows Tag_2 (layout file in the stand-in's XML), and a rectangle.
    Private Shared Sub DrawGauge(ByVal row As Integer)
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        s.AddObject("Gauge", 300, 200)
        Dim xml As String = IO.Path.Combine(IO.Path.GetDirectoryName(Forms.AnaSayfa.OpenFileDialog1.FileName), "Gauge_1.xml")
        IO.File.WriteAllText(xml, "<GaugeContainer><CircularGauge Name=""G1"" X=""0"" Y=""0"" Width=""100"" Height=""100"" Minimum=""0"" Maximum=""100""><Pointer Name=""P1""/></CircularGauge></GaugeContainer>")
        With s.DataGridView1.Rows(s.obje_satır)
            .Cells(1).Value = xml
            .Cells(2).Value = "Circular" & Chr(2)
            .Cells(9).Value = "G1" & Chr(2)
            .Cells(10).Value = "P1" & Chr(2)
            .Cells(20).Value = "Tag_2" & Chr(2)
        End With
        s.AddObject("Rectangle", 10, 300)
        s.Close()
    End Sub

    <Fact>
    Public Sub RuntimeGaugePointerShowsItsTagsValueAndDrawingsAreDrawn()
        Dim rs As RuntimeScreen = OpenRuntime(True)
        Try
            rs.val_gir(1, "37", "")
            rs.refresh_sub()
            Dim g As Dundas.Gauges.WinControl.GaugeContainer = rs.Controls.Find("Gauge_1", True)(0)
            Assert.Equal(37.0, CDbl(g.CircularGauges("G1").Pointers("P1").Value))
            Dim r As PanelTransparent = rs.Controls.Find("Drawing_Rectangle_1", True)(0)
            Assert.Equal(Drawing.Color.Black.ToArgb, CType(r.mimg, Drawing.Bitmap).GetPixel(0, 0).ToArgb)
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' The web server lets a logged-in user see a runtime window only if the Control Panel's web
    ' page list names the user for that screen.
    <Fact>
    Public Sub RuntimeWindowKnowsTheWebUsersListedForItsScreen()
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim kullanicilar As List(Of Object()) = cp.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray).ToList
        cp.DataGridView1.Rows.Clear()
        cp.DataGridView1.Rows.Add("op1", "pw1")
        cp.DataGridView1.Rows.Add("op2", "pw2")
        cp.DataGridView9.Rows.Clear()
        cp.DataGridView9.Rows.Add("Screen_1", "Home & Each Page", "op2,")
        cp.CheckBox14.Checked = True
        Dim rs As RuntimeScreen = OpenRuntime()
        Try
            Assert.Equal({"op2"}, rs.MyUsersListForWeb.Cast(Of String).ToArray)
            Assert.True(RuntimeScreen.PasswordProtection)
            Assert.Equal("pw2", RuntimeScreen.WebPassword(RuntimeScreen.WebUser.IndexOf("op2")))
        Finally
            CloseRuntime(rs)
            cp.DataGridView9.Rows.Clear()
            cp.DataGridView1.Rows.Clear()
            For Each k As Object() In kullanicilar
                cp.DataGridView1.Rows.Add(k)
            Next
            cp.CheckBox14.Checked = False
        End Try
    End Sub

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

    ' The designer's new-screen command reads the screen list from the SQL Server stand-in.
    Private Shared Sub SqlMaster()
        PointSqlSettingsAtStandIn()
        Forms.ControlPanel.ComboBox10.Text = "master"
    End Sub

    <Fact>
    Public Sub MultipleDesignerMakesANewScreenAndSavesItAsACopy()
        Dim row As Integer = NewProjectScreen()
        SqlMaster()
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

    Private Shared Sub Kapandi(ByVal f As Form, ByVal ad As String)
        f.GetType().GetMethod(ad, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f, EventArgs.Empty})
    End Sub

    ' A choice made in ScreenDesigner's property panel reaches the object's cell through the
    ' screen's own editor, in the numbering the runtime casts to the control's enum.
    <Fact>
    Public Sub PropertyPanelChoicesAreStoredInTheObjectsCells()
        Dim row As Integer = NewProjectScreen()
        SqlMaster()
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        sd.Show()
        Try
            sd.NewButton.PerformClick()
            Dim s As DralaLio.Screen = sd.ActiveMdiChild
            s.Obje_Sec(s.AddObject("Button", 30, 40))
            sd.TextGetir(s)
            sd.TextAlign.SelectedItem = "TopRight"
            Kapandi(sd, "TextAlign_DropDownClosed")
            sd.StyleGetir(s)
            sd.StyleCombo.SelectedItem = "Popup"
            Kapandi(sd, "StyleCombo_DropDownClosed")
            Assert.Equal(CInt(Drawing.ContentAlignment.TopRight), CInt(s.DataGridView1.Rows(s.obje_satır).Cells(9).Value))
            Assert.Equal(CInt(FlatStyle.Popup), CInt(s.DataGridView1.Rows(s.obje_satır).Cells(3).Value))
            s.Obje_Sec(s.AddObject("Text Box", 30, 90))
            sd.TextGetir(s)
            sd.TextAlign.SelectedItem = "Center"
            Kapandi(sd, "TextAlign_DropDownClosed")
            sd.ValueDecPlace.SelectedIndex = 2
            Kapandi(sd, "ValueDecPlace_DropDownClosed")
            Assert.Equal(CInt(HorizontalAlignment.Center), CInt(s.DataGridView1.Rows(s.obje_satır).Cells(9).Value))
            Assert.StartsWith("2;", CStr(s.DataGridView1.Rows(s.obje_satır).Cells(16).Value))
            s.Obje_Sec(s.AddObject("Chart", 200, 90))
            sd.ChartStyleGetir(s)
            sd.ChartStyleConType.SelectedItem = "Remote"
            Kapandi(sd, "ChartStyleConType_DropDownClosed")
            sd.ChartStyleSrvAddress.Text = "127.0.0.1,1433"
            sd.GetType().GetMethod("ChartStyleSrvAddress_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sd, New Object() {sd, New KeyEventArgs(Keys.Enter)})
            Assert.Equal({"Remote", "127.0.0.1,1433"}, Split(CStr(s.DataGridView1.Rows(s.obje_satır).Cells(2).Value), Chr(2)).Take(2).ToArray)
        Finally
            sd.Close()
        End Try
    End Sub

    ' Objects gathered with Ctrl+click are aligned, spaced and cut together from the designer's toolbar.
    <Fact>
    Public Sub GroupedObjectsAreAlignedSpacedAndCutTogether()
        Dim row As Integer = NewProjectScreen()
        SqlMaster()
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        sd.Show()
        Try
            sd.NewButton.PerformClick()
            Dim s As DralaLio.Screen = sd.ActiveMdiChild
            Dim a As Control = s.AddObject("Button", 20, 10)
            Dim b As Control = s.AddObject("Label", 50, 60)
            Dim c As Control = s.AddObject("Text Box", 300, 200)
            s.Obje_Sec(a)
            s.GrupEkle(b)
            s.GrupEkle(c)
            Assert.True(sd.LeftButton.Enabled)
            sd.LeftButton.PerformClick()
            sd.SpaceObjectVerticalEqual.PerformClick()
            For Each ad As String In {"Button_1", "Label_1", "TextBox_1"}
                Assert.Equal(20, CInt(s.DataGridView1.Rows(s.ObjeSatirBul(ad)).Cells(6).Value))
            Next
            Dim y As Integer = CInt(s.DataGridView1.Rows(s.ObjeSatirBul("Label_1")).Cells(7).Value)
            Assert.Equal(y - (10 + 25), 200 - (y + 25))
            sd.CutButton.PerformClick()
            Assert.Equal(0, s.DataGridView1.RowCount)
            s.Paste(False)
            Assert.Equal(3, s.DataGridView1.RowCount)
        Finally
            sd.Close()
        End Try
    End Sub

    ' Enter in a runtime text box writes the tag, as leaving the field does.
    <Fact>
    Public Sub EnterInARuntimeTextBoxWritesTheTag()
        Dim rs As RuntimeScreen = OpenRuntime()
        Try
            Dim tb As TextBox = rs.Controls.Find("TextBox_1", True)(0)
            tb.Text = "42"
            GetType(RuntimeScreen_Client).GetMethod("obje_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {tb, New KeyEventArgs(Keys.Enter)})
            Assert.Equal("42", CStr(Forms.Tag_Creator.DataGridView1.Rows(0).Cells(3).Value))
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' The tag grid has no new-row line: its last row is a tag that a text box writes like any other.
    <Fact>
    Public Sub RuntimeTextBoxWritesTheLastTag()
        Dim rs As RuntimeScreen = OpenRuntime(tags:=1)
        Try
            Dim tb As TextBox = rs.Controls.Find("TextBox_1", True)(0)
            tb.Text = "7"
            GetType(RuntimeScreen_Client).GetMethod("obje_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {tb, EventArgs.Empty})
            Assert.Equal("7", CStr(Forms.Tag_Creator.DataGridView1.Rows(0).Cells(3).Value))
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' The drawn screen and one more object, tool toolText on Tag_tagNumber (whose value is value),
    ' opened by the runtime.
    Private Shared Function OpenRuntimeWith(ByVal toolText As String, ByVal tagNumber As Integer, Optional ByVal value As String = "0") As RuntimeScreen
        Dim row As Integer = NewProjectScreen()
        Forms.Tag_Creator.DataGridView1.Rows(tagNumber - 1).Cells(3).Value = value
        DrawScreen(row)
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        s.AddObject(toolText, 300, 10)
        s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_" & tagNumber
        s.Close()
        Forms.AnaSayfa.NewScreen("")
        NewDatabase()
        Return ShowInRuntime(row)
    End Function

    ' With the on-screen keypad on, a value entered for a numeric up-down goes to its own tag only.
    <Fact>
    Public Sub KeypadEntryOfANumericUpDownWritesItsOwnTag()
        Dim rs As RuntimeScreen = OpenRuntimeWith("Numeric Up Down", 3)
        Dim keypad As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler keypad.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        If TypeOf f Is OnScreenKey Then
                                            CType(f, OnScreenKey).TextBox1.Text = "5"
                                            CType(f, OnScreenKey).Button13.PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Dim klavye As Boolean = Forms.ControlPanel.CheckBox2.Checked
        Forms.ControlPanel.CheckBox2.Checked = True
        keypad.Start()
        Try
            Dim nud As NumericUpDown = rs.Controls.Find("NumericUpDown_1", True)(0)
            GetType(RuntimeScreen_Client).GetMethod("obje_Text_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {nud, EventArgs.Empty})
            Assert.Equal({"0", "0", "5"}, Enumerable.Range(0, 3).Select(Function(i) CStr(Forms.Tag_Creator.DataGridView1.Rows(i).Cells(3).Value)).ToArray)
        Finally
            keypad.Dispose()
            Forms.ControlPanel.CheckBox2.Checked = klavye
            CloseRuntime(rs)
        End Try
    End Sub

    ' A new scroll bar maps its tag reversed (0 at Maximum - LargeChange + 1 = 100, 100 at 0): a
    ' value above the range puts it at 0, at the screen's start and on a change alike.
    <Fact>
    Public Sub ReversedScrollBarShowsATagAboveItsRangeAtItsEnd()
        Dim rs As RuntimeScreen = OpenRuntimeWith("Ver.Scroll Bar", 2, "150")
        Try
            Dim bar As VScrollBar = rs.Controls.Find("VScrollBar_1", True)(0)
            Assert.Equal(0, bar.Value)
            rs.val_gir(1, "20", "")
            rs.refresh_sub()
            Assert.Equal(80, bar.Value)
            rs.val_gir(1, "150", "")
            rs.refresh_sub()
            Assert.Equal(0, bar.Value)
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' The multiple designer's Open list opens the chosen screen as its child.
    <Fact>
    Public Sub MultipleDesignerOpensAScreenFromItsOpenList()
        NewProjectScreen()
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        sd.Show()
        Try
            sd.OpenCombo.SelectedItem = "Screen_1"
            Kapandi(sd, "OpenCombo_DropDownClosed")
            Assert.Equal({"Screen_1"}, sd.MdiChildren.Select(Function(f) f.Text).ToArray)
        Finally
            sd.Close()
        End Try
    End Sub

    ' Save As copies a gauge's and a symbol's settings files; the copy reopens with its objects.
    <Fact>
    Public Sub SaveAsOfAScreenWithAGaugeKeepsItsObjects()
        NewProjectScreen()
        SqlMaster()
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        sd.Show()
        Try
            sd.NewButton.PerformClick()
            Dim s As DralaLio.Screen = sd.ActiveMdiChild
            s.AddObject("Gauge", 30, 40)
            s.AddObject("Symbol Factory", 200, 40)
            sd.SaveAsButton.PerformClick()
            s.Close()
            Dim kopya As New DralaLio.Screen
            kopya.screen_satır_no = Forms.AnaSayfa.DataGridView1.RowCount - 1
            kopya.Show()
            Assert.Equal("Screen_3", kopya.Text)
            Assert.Equal({"Gauge_1", "SymbolFactory_1"}, kopya.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray)
            Assert.True(IO.File.Exists(kopya.DataGridView1.Rows(0).Cells(1).Value))
            kopya.Close()
        Finally
            sd.Close()
        End Try
    End Sub

    ' A script of the project folder is listed in the designer's refresh script list, and the
    ' choice is kept in the screen's row.
    <Fact>
    Public Sub RefreshScriptChosenInTheDesignerIsKeptForTheScreen()
        Dim row As Integer = NewProjectScreen()
        Dim klasor As String = AnaSayfa.project_folder
        AnaSayfa.project_folder = IO.Path.GetDirectoryName(Forms.AnaSayfa.OpenFileDialog1.FileName)
        IO.File.WriteAllText(IO.Path.Combine(AnaSayfa.project_folder, "Tazele.vbs"), "")
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        sd.Show()
        Try
            sd.OpenCombo.SelectedItem = "Screen_1"
            Kapandi(sd, "OpenCombo_DropDownClosed")
            Kapandi(sd, "Timer2_Tick")
            Assert.Contains("Tazele", sd.RefreshScriptComboBox.Items.Cast(Of String))
            sd.RefreshScriptComboBox.SelectedItem = "Tazele"
            Kapandi(sd, "RefreshScriptComboBox_DropDownClosed")
            sd.ActiveMdiChild.Close()
            Assert.Equal("Tazele", Forms.AnaSayfa.DataGridView1.Rows(row).Cells(12).Value)
        Finally
            sd.Close()
            AnaSayfa.project_folder = klasor
        End Try
    End Sub

    ' A set from the web page (queued by the web server as its request handler does, run by the
    ' runtime's web control timer) for the object of that name, from user op1.
    Private Shared Sub SetFromWeb(ByVal rs As RuntimeScreen, ByVal name As String, ByVal val As String)
        rs.WebControlCommand.Add("WebSet¶" & name & "¶127.0.0.1:50000¶op1¶" & val)
        GetType(RuntimeScreen_Client).GetMethod("WebControlTimer_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {rs, EventArgs.Empty})
    End Sub

    ' A web set of a numeric up-down whose range is 0 to 500 takes a value above 100 and writes
    ' its tag.
    <Fact>
    Public Sub WebSetOfANumericUpDownTakesAValueInItsOwnRange()
        Dim rs As RuntimeScreen = OpenRuntimeWith("Numeric Up Down", 3)
        Try
            Dim nud As NumericUpDown = rs.Controls.Find("NumericUpDown_1", True)(0)
            nud.Maximum = 500
            SetFromWeb(rs, "NumericUpDown_1", "250")
            Assert.Equal(250D, nud.Value)
            Assert.Equal("250", CStr(Forms.Tag_Creator.DataGridView1.Rows(2).Cells(3).Value))
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' A web set of a vertical scroll bar (one that shows its tag as it is: cell 11 0) moves it,
    ' as one of a horizontal scroll bar does, and its tag takes the value.
    <Fact>
    Public Sub WebSetOfAVerticalScrollBarMovesItAndWritesItsTag()
        Dim rs As RuntimeScreen = OpenRuntimeWith("Ver.Scroll Bar", 2)
        Try
            rs.DataGridView1.Rows(rs.obje_satır_bul("VScrollBar_1")).Cells(11).Value = 0
            Dim bar As VScrollBar = rs.Controls.Find("VScrollBar_1", True)(0)
            SetFromWeb(rs, "VScrollBar_1", "30")
            Assert.Equal(30, bar.Value)
            Assert.Equal("30", CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value))
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' A web set of op1 that the scroll bar refuses (a value above its range) leaves no trace of
    ' op1: the operator's next entry at the runtime is logged under the operator's own name.
    <Fact>
    Public Sub RefusedWebSetLeavesTheNextLocalEntryToTheOperator()
        Dim rs As RuntimeScreen = OpenRuntimeWith("Hor.Scroll Bar", 2)
        Try
            SetFromWeb(rs, "HScrollBar_1", "500")
            Dim tb As TextBox = rs.Controls.Find("TextBox_1", True)(0)
            tb.Text = "42"
            GetType(RuntimeScreen_Client).GetMethod("obje_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {tb, EventArgs.Empty})
            Assert.Equal(Forms.AnaSayfa.account_name, CStr(Scalar(rs, "SELECT [User] FROM EventTable WHERE [Child] = 'TextBox_1'")))
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' A reversed scroll bar (a new one: 0 at 100, 100 at 0) writes the tag that shows it where it
    ' is: opening it on tag 0 leaves the tag 0, a web set to 30 writes 70, and a tag of 20 from
    ' outside puts it at 80 and stays 20; the bar and the tag do not feed each other.
    <Fact>
    Public Sub ReversedScrollBarWritesTheTagThatShowsItWhereItIs()
        Dim rs As RuntimeScreen = OpenRuntimeWith("Ver.Scroll Bar", 2)
        Try
            Dim bar As VScrollBar = rs.Controls.Find("VScrollBar_1", True)(0)
            Dim tag As Func(Of String) = Function() CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value)
            Assert.Equal({"100", "0"}, {CStr(bar.Value), tag()})
            SetFromWeb(rs, "VScrollBar_1", "30")
            Assert.Equal({"30", "70"}, {CStr(bar.Value), tag()})
            rs.val_gir(1, "20", "")
            Assert.Equal({"80", "20"}, {CStr(bar.Value), tag()})
        Finally
            CloseRuntime(rs)
        End Try
    End Sub

    ' A reversed scroll bar drawn with the range 10 to 100 turns the whole range over (10 at 100,
    ' 100 at 10): opened on tag 90 it is at 20 and the tag stays, a drag to 95 writes 15 and the
    ' bar stays, and a tag of 50 from outside puts it at 60.
    <Fact>
    Public Sub ReversedScrollBarFrom10TurnsItsWholeRangeOver()
        Dim row As Integer = NewProjectScreen()
        Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value = "90"
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        s.AddObject("Ver.Scroll Bar", 300, 10)
        s.DataGridView1.Rows(s.obje_satır).Cells(1).Value = 10
        s.DataGridView1.Rows(s.obje_satır).Cells(20).Value = "Tag_2"
        s.Close()
        Forms.AnaSayfa.NewScreen("")
        NewDatabase()
        Dim rs As RuntimeScreen = ShowInRuntime(row)
        Try
            Dim bar As VScrollBar = rs.Controls.Find("VScrollBar_1", True)(0)
            Dim tag As Func(Of String) = Function() CStr(Forms.Tag_Creator.DataGridView1.Rows(1).Cells(3).Value)
            Assert.Equal({"20", "90"}, {CStr(bar.Value), tag()})
            bar.Value = 95
            Assert.Equal({"95", "15"}, {CStr(bar.Value), tag()})
            rs.val_gir(1, "50", "")
            Assert.Equal({"60", "50"}, {CStr(bar.Value), tag()})
        Finally
            CloseRuntime(rs)
        End Try
    End Sub
End Class
