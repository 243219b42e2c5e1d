Imports System.Text.RegularExpressions
Imports Xunit
Imports DralaLio

' The user scripts (samples 004, 006, 007, 008, 010, 017) compiled and run by the program's own
' script code: ScriptWriter's test run, and the runtime's refresh script saved by ScriptWriter.
Public Class ScriptsTests

    Private Shared Function Sample(ByVal no As String) As String
        Return IO.File.ReadAllText(IO.Path.Combine(RepoRoot(), no & "_DralaLio", "src", "MainClass.vb"))
    End Function

    ' One internal tag for each public field of the script, named as the field, of the tag type
    ' that holds the field's type; start is "Name=value;…" (others 0).
    Private Shared Sub TagsOf(ByVal source As String, ByVal start As String)
        Dim tipler As New Dictionary(Of String, String) From {{"UInt16", "Usigned int16"}, {"Boolean", "Boolean"}, {"Integer", "Signed int32"}, {"Single", "Floatpoint"}, {"UInteger", "Usigned int32"}}
        Dim degerler As Dictionary(Of String, String) = Split(start, ";").Where(Function(s) s <> "").ToDictionary(Function(s) Split(s, "=")(0), Function(s) Split(s, "=")(1))
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        g.Rows.Clear()
        For Each m As Match In Regex.Matches(source, "^\s*Public (\w+) As (\w+)", RegexOptions.Multiline)
            Dim ad As String = m.Groups(1).Value
            g.Rows.Add("Internal", ad, tipler(m.Groups(2).Value), If(degerler.ContainsKey(ad), degerler(ad), "0"), "Not Historical", "", "", "")
        Next
        Forms.Tag_Creator.tag_say()
    End Sub

    Private Shared Function TagValue(ByVal ad As String) As String
        Return CStr(Forms.Tag_Creator.DataGridView1.Rows(Array.IndexOf(Tag_Creator.TagTableTagName, ad)).Cells(3).Value)
    End Function

    ' expect: "Tag=v1,v2,…;…", the tag's value after each test run (as many runs as values).
    <Theory>
    <InlineData("006", "Tag_6=1;Tag_1=90", "Tag_1=100,0;Tag_2=5,10")>
    <InlineData("004", "Enable=1;Tag_1=716", "Tag_1=6,6;Tag_2=441,436;Tag_9=1,1;Tag_5=1,0;Tag_6=0,1")>
    <InlineData("007", "Tag_1=1;Tag_9=1;Tag_2=55", "Tag_7=1,2;Tag_2=30,143;Tag_3=0,350;Tag_6=0,1")>
    <InlineData("010", "Tag_1=100", "Tag_1=101,1;Tag_2=102,2;Tag_8=1,0;Tag_3=1.2,1.2")>
    <InlineData("017", "Enable=1;Tag_10=42;Tag_33=1", "Tag_10=0,1;Tag_33=1,1;Tag_27=0,485;Tag_32=0,479")>
    <InlineData("008", "", "Chart_1_XAxis=3")>
    Public Sub ScriptWriterTestRunMovesTheSampleTagsAsItsLoadSays(ByVal no As String, ByVal start As String, ByVal expect As String)
        Dim source As String = Sample(no)
        TagsOf(source, start)
        Dim beklenen As Dictionary(Of String, String()) = Split(expect, ";").ToDictionary(Function(s) Split(s, "=")(0), Function(s) Split(Split(s, "=")(1), ","))
        Dim sw As New ScriptWriter
        Try
            ' 008 counts the rows of Table1 in ChartExample, on the instance its own login names.
            If no = "008" Then
                Sql("master", "CREATE DATABASE ChartExample", True)
                Sql("ChartExample", "DROP TABLE Table1", True)
                Sql("ChartExample", "CREATE TABLE Table1 (X INT)")
                Sql("ChartExample", "INSERT INTO Table1 (X) VALUES (1), (2), (3)")
            End If
            sw.txtSourceCode.Text = source
            sw.script_tip = "vbs"
            For k As Integer = 0 To beklenen.Values.First.Length - 1
                GetType(ScriptWriter).GetMethod("script_test", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sw, New Object() {True, ""})
                Assert.Equal(0, sw.lvwErrors.Items.Count)
                For Each t As KeyValuePair(Of String, String()) In beklenen
                    Assert.True(t.Value(k) = TagValue(t.Key), "run " & (k + 1) & ": " & t.Key & " = " & TagValue(t.Key) & ", expected " & t.Value(k))
                Next
            Next
        Finally
            sw.Dispose()
        End Try
    End Sub

    ' ScriptWriter's other language: C# chosen in ToolStripComboBox1 compiles through
    ' CSharpCodeProvider (Mono's mcs); the fields laid out as AddTag_CSharp writes them, in the
    ' namespace CreateInstance looks in. The runtime loads the saved DLL the same way for both.
    <Fact>
    Public Sub ScriptWriterTestRunsACSharpScript()
        TagsOf("Public Tag_6 As Boolean" & vbLf & "Public Tag_1 As UInt16", "Tag_6=1;Tag_1=90")
        Using sw As New ScriptWriter
            sw.ToolStripComboBox1.SelectedIndex = 1
            Assert.Equal("css", sw.script_tip)
            sw.txtSourceCode.Text = String.Join(vbLf, "using System;", "namespace DralaLio", "{", "class MainClass", "{",
                "    public Boolean Tag_6;", "    public UInt16 Tag_1;", "    public void Load()", "    {",
                "        if (Tag_6) Tag_1 += 10;", "    }", "}", "}")
            GetType(ScriptWriter).GetMethod("script_test", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(sw, New Object() {True, ""})
            Assert.Equal(0, sw.lvwErrors.Items.Count)
            Assert.Equal("100", TagValue("Tag_1"))
        End Using
    End Sub

    ' A statement on the SQL Server stand-in; mayFail: the database or table may already be there (or not).
    Private Shared Sub Sql(ByVal db As String, ByVal komut As String, Optional ByVal mayFail As Boolean = False)
        Dim server As String = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
        Using cn As New SqlClient.SqlConnection("Server=" & server & ";uid=sa;pwd=<sa-password>;database=" & db & ";Connection Timeout=5")
            cn.Open()
            Using c As New SqlClient.SqlCommand(komut, cn)
                Try
                    c.ExecuteNonQuery()
                Catch ex As SqlClient.SqlException When mayFail
                End Try
            End Using
        End Using
    End Sub

    ' Sample 006 saved in ScriptWriter (with either run type) and chosen in the screen's editor as
    ' its refresh script: the runtime runs it on every refresh, Tag_1 climbing by 10 each time.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub RuntimeRunsTheSavedRefreshScriptOnEveryRefresh(ByVal background As Boolean)
        Dim ana = Forms.AnaSayfa
        Dim proje As String = NewProjectWithDatabase()
        TagsOf(Sample("006"), "Tag_6=1")
        ana.NewScreen("Main")
        Assert.True(ana.profil_kaydet(proje))
        Using sw As New ScriptWriter
            sw.txtSourceCode.Text = Sample("006")
            sw.RadioButton2.Checked = background
            sw.ScriptKaydet(IO.Path.Combine(ana.project_folder, "Pump.vbs"))
        End Using
        Assert.Equal(background, ana.ScriptRunTypeGet("Pump"))
        Dim s As New DralaLio.Screen
        s.screen_satır_no = 0
        s.Show()
        s.ScreenRefreshScriptSeç.SelectedItem = "Pump"
        s.RefreshTimeSeç.Text = "100"
        s.Close()
        StartRuntimeOnMain()
        Try
            ' Both read in one go: a background run may be between its two writes.
            Dim t1 As Integer, t2 As String = ""
            PtyLine.WaitFor(Function()
                                t1 = Val(TagValue("Tag_1")) : t2 = TagValue("Tag_2")
                                Return t1 >= 30 AndAlso t2 = CStr(t1 \ 2)
                            End Function, 10000)
            Assert.True(t1 >= 30, "Tag_1 = " & t1 & " after 10 s")
            Assert.Equal(CStr(t1 \ 2), t2)
        Finally
            ' (The runtime leaves the project as edited; the next new_ would ask to save it.)
            ana.kayıt_profil = False
            CloseRuntime(Forms.RuntimeScreen)
            Forms.ControlPanel.BarcodeReader_Close()
        End Try
    End Sub

    ' A button's mouse-up function list edited in Fonsiyon from the designer's Function page
    ' (ConsToTag: 7 into Tag_2): the runtime carries it out when the button is clicked.
    <Fact>
    Public Sub FunctionListEditedInFonsiyonIsCarriedOutByTheRuntime()
        Dim ana = Forms.AnaSayfa
        TagsOf(Sample("006"), "")
        NewDatabase()
        NewScreenInNewProject("scripttest_")
        Dim sd As ScreenDesigner = Forms.ScreenDesigner
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        ' Fonsiyon is modal: a timer on this thread fills it in once it shows (and cancels it at the deadline).
        Dim son As Date = Now.AddSeconds(10)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f As Fonsiyon = Forms.Fonsiyon
                               If Now > son Then t.Stop() : f.Cancel_Button.PerformClick() : Exit Sub
                               If Not f.Visible Then Exit Sub
                               t.Stop()
                               f.ConstantTagSeç.SelectedItem = "Tag_2"
                               f.ConstantSeç.Text = "7"
                               f.Button1.PerformClick()
                               f.OK_Button.PerformClick()
                           End Sub
        Try
            sd.Show()
            sd.NewButton.PerformClick()
            Dim s As DralaLio.Screen = sd.ActiveMdiChild
            Dim row As Integer = s.screen_satır_no
            s.Obje_Sec(s.AddObject("Button", 30, 40))
            sd.FuncTreeView.SelectedNode = sd.FuncTreeView.Nodes(1)
            t.Start()
            sd.FuncOpnButton.PerformClick()
            sd.Close()
            ShowInRuntime(row)
            Dim bt As Button = rs.Controls.Find("Button_1", True)(0)
            GetType(RuntimeScreen_Client).GetMethod("obje_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rs, New Object() {bt, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.Equal("7", TagValue("Tag_2"))
        Finally
            t.Dispose()
            ana.kayıt_profil = False
            CloseRuntime(rs)
        End Try
    End Sub
End Class
