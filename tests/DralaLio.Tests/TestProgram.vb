Imports Xunit
Imports DralaLio

' What the test classes share: the program's forms and tags, the SQL Server stand-in that .ci/run
' starts (DRALALIO_TEST_SQL overrides its address), a new project and its runtime.
Friend Module TestProgram

    ' The program's default form instances (My.Forms of the program, one set per thread).
    Friend Function Forms() As DralaLio.My.MyProject.MyForms
        Return DralaLio.My.MyProject.Forms
    End Function

    ' Tag_1 .. Tag_count, internal Usigned int16 tags as the tag editor holds them, all 0 but
    ' Tag_tagNumber = value.
    Friend Sub InternalTags(ByVal count As Integer, Optional ByVal tagNumber As Integer = 0, Optional ByVal value As String = "0")
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        g.Rows.Clear()
        For i As Integer = 1 To count
            g.Rows.Add("Internal", "Tag_" & i, "Usigned int16", If(i = tagNumber, value, "0"), "Not Historical", "", "", "")
        Next
        Forms.Tag_Creator.tag_say()
    End Sub

    Friend Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim p As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    ' A new folder in the temporary folder, named prefix and a new part.
    Friend Function TempDir(ByVal prefix As String) As String
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), prefix & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

    ' The repository's root, two folders above the calling source file.
    Friend Function RepoRoot(<Runtime.CompilerServices.CallerFilePath> Optional ByVal here As String = "") As String
        Return IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(here), "..", ".."))
    End Function

    ' The SQL settings of ControlPanel pointed at the stand-in.
    Friend Sub PointSqlSettingsAtStandIn()
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.TextBox6.Text = If(Environment.GetEnvironmentVariable("DRALALIO_TEST_SQL"), "127.0.0.1,1433")
        cp.TextBox8.Text = "sa"
        cp.TextBox7.Text = "<sa-password>"
    End Sub

    ' The SQL settings pointed at the stand-in and the project's new database made there (the one
    ' ComboBox10 names), as Save As makes it; returns its name.
    Friend Function NewDatabase() As String
        PointSqlSettingsAtStandIn()
        Dim cp As ControlPanel = Forms.ControlPanel
        ' Fails at once when no server answers, instead of waiting on the program's error box.
        Using cn As New Data.SqlClient.SqlConnection("Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";Connection Timeout=5")
            cn.Open()
        End Using
        Dim name As String = "test" & Guid.NewGuid.ToString("N").Substring(0, 8)
        cp.ComboBox10.Text = name
        Assert.True(cp.CreateDataBase(name))
        Return name
    End Function

    ' A new project, as the main window's New makes it (as after a save: New asks nothing), with a
    ' new database; returns the project's file, in the temporary folder, named as the database.
    Friend Function NewProjectWithDatabase() As String
        Forms.AnaSayfa.kayıt_profil = False
        Forms.AnaSayfa.new_()
        Return IO.Path.Combine(IO.Path.GetTempPath(), NewDatabase() & ".spr")
    End Function

    ' An empty project in a new folder (TempDir(prefix)) with one new screen; returns its row.
    Friend Function NewScreenInNewProject(ByVal prefix As String) As Integer
        Forms.AnaSayfa.OpenFileDialog1.FileName = IO.Path.Combine(TempDir(prefix), "Plant.prj")
        Forms.AnaSayfa.DataGridView1.Rows.Clear()
        Forms.AnaSayfa.DataGridView2.Rows.Clear()
        Forms.AnaSayfa.NewScreen("")
        Return Forms.AnaSayfa.DataGridView1.RowCount - 1
    End Function

    ' The screen of the given row opened by the runtime, the tags connected.
    Friend Function ShowInRuntime(ByVal row As Integer) As RuntimeScreen
        Forms.Tag_Creator.Connected = True
        Forms.AnaSayfa.RuntimeAcik = True
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        rs.screen_satır_no = row
        rs.Show()
        Return rs
    End Function

    ' The runtime started by the main window's Development button, on the start-up screen Main.
    Friend Sub StartRuntimeOnMain()
        Forms.ControlPanel.doldur(True)
        Forms.ControlPanel.ComboBox7.SelectedItem = "Main"
        Forms.AnaSayfa.Development.PerformClick()
    End Sub

    Friend Sub CloseRuntime(ByVal rs As RuntimeScreen)
        Forms.AnaSayfa.RuntimeAcik = False
        Forms.Tag_Creator.Connected = False
        rs.Close()
    End Sub

    Friend Function Scalar(ByVal rs As RuntimeScreen, ByVal sql As String) As Object
        Using cn As New Data.SqlClient.SqlConnection(rs.SQL_Connection_Script)
            cn.Open()
            Return New Data.SqlClient.SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ' A timer that answers the program's boxes, one a tick, as a user who turns a save down: Yes to a
    ' message that starts with yesTo, OK to any other message, Cancel to a file dialog and to the
    ' shortcut dialog. What it answers goes into seen. Dispose it when done.
    Friend Function SaveCancellingAnswerer(ByVal seen As List(Of String), ByVal yesTo As String) As Windows.Forms.Timer
        Dim f As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim t As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms
                                   If box.GetType().Name = "MessageBoxForm" Then
                                       seen.Add(CStr(box.GetType().GetField("msgbox_text", f).GetValue(box)))
                                       box.DialogResult = If(seen.Last.StartsWith(yesTo), DialogResult.Yes, DialogResult.OK)
                                   ElseIf box.GetType().Name = "DialogForm" Then
                                       seen.Add("(file dialog)")
                                       CType(GetType(FileDialog).GetField("cancelButton", f).GetValue(box.GetType().GetField("owner", f).GetValue(box)), Button).PerformClick()
                                   ElseIf TypeOf box Is CreateShortcutDialog Then
                                       seen.Add("(shortcut dialog)")
                                       CType(box, CreateShortcutDialog).Cancel_Button.PerformClick()
                                   Else
                                       Continue For
                                   End If
                                   Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

End Module
