Imports System.Net.Sockets
Imports System.Text
Imports Xunit
Imports DralaLio

' The program keeps its tag tables, servers and settings in Shared fields: the test classes of this
' project run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The main window's project jobs and the program's tag and Modbus servers, through the
' program's own forms (default instances, as the program reaches them).
Public Class ShellTests

    Private Shared Function Ask(ByVal port As Integer, ByVal request As Byte()) As Byte()
        Using c As New TcpClient("127.0.0.1", port)
            Dim s As NetworkStream = c.GetStream()
            s.ReadTimeout = 5000
            s.Write(request, 0, request.Length)
            Dim buf(4095) As Byte
            Dim n As Integer = s.Read(buf, 0, buf.Length)
            ReDim Preserve buf(n - 1)
            Return buf
        End Using
    End Function

    <Fact>
    Public Sub TagServerAnswersTagListReadAllAndWrite()
        InternalTags(6, 6, "7")
        Dim port As Integer = FreePort()
        Forms.ControlPanel.NumericUpDown1.Value = port
        Forms.ControlPanel.CheckBox3.Checked = True
        ControlPanel.Disableden = False
        DralaLioServer.Main()
        Dim list As String = Encoding.Default.GetString(Ask(port, Encoding.Default.GetBytes("Tag List" & Chr(2))))
        Assert.StartsWith("Tag List Answer" & Chr(2) & "Tag_1¶Usigned int16¶0" & Chr(2), list)
        Assert.EndsWith("6" & Chr(2), list)
        ' The last index of the table is answered too.
        Dim read As String = Encoding.Default.GetString(Ask(port, Encoding.Default.GetBytes("Read All" & Chr(2) & "5" & Chr(2))))
        Assert.Equal("Read Answer" & Chr(2) & "5¶7¶Tag_6" & Chr(2), read)
        Assert.Equal("Write Answer", Encoding.Default.GetString(Ask(port, Encoding.Default.GetBytes("Write" & Chr(2) & "Tag_2¶1¶42" & Chr(2)))))
        Assert.Equal("42", ControlPanel.WriteReceived_Value(ControlPanel.WriteReceived_TNM.IndexOf("Tag_2")))
        ' The write is not carried out here: left queued, it would reach a later test's second tag.
        For Each l As ArrayList In {ControlPanel.WriteReceived_TNM, ControlPanel.WriteReceived_Index, ControlPanel.WriteReceived_Value, ControlPanel.WriteReceived_IP}
            l.Clear()
        Next
        ControlPanel.Disableden = True
        DralaLioSession.tcpListener.Stop()
    End Sub

    <Fact>
    Public Sub RedundancyServerAnswersItsPartner()
        InternalTags(6, 6, "4")
        Dim port As Integer = FreePort()
        Forms.ControlPanel.RedLocPortNm.Value = port
        Forms.ControlPanel.RedPartIpTxtB.Text = "127.0.0.1"
        ' The partners' second addresses, as opening a project reads them.
        Forms.AnaSayfa.IpListYap()
        ControlPanel.CommFromRedundant = False
        Forms.ControlPanel.EnableRedundant()
        Assert.Equal("Sendenim", Encoding.Default.GetString(Ask(port, Encoding.Default.GetBytes("Runtime" & Chr(2)))))
        ControlPanel.RedundantWrite.Clear()
        Assert.Equal("OK", Encoding.Default.GetString(Ask(port, Encoding.Default.GetBytes("Redundant" & Chr(2) & "Tag" & Chr(2) & "1" & Chr(2) & "Tag_2" & Chr(2) & "42" & Chr(2)))))
        Assert.Equal("1" & Chr(2) & "42", ControlPanel.RedundantWrite(0))
        ControlPanel.RedundantWrite.Clear()
        ControlPanel.Red_Disableden = True
        RedundantSession.tcpListener.Stop()
    End Sub

    <Fact>
    Public Sub ModbusSlaveReadsCoilsAndRejectsUnmappedAddresses()
        InternalTags(6, 6, "1")
        For a As Integer = 1 To 8
            Tag_Creator.TagTableModbus(a) = 6
        Next
        Tag_Creator.TagTableModbus(9) = 0
        Dim port As Integer = FreePort()
        Forms.ControlPanel.NumericUpDown21.Value = port
        Forms.ControlPanel.CheckBox20.Checked = True
        ControlPanel.ModbusDisableden = False
        ModbusTcpSlave.Main()
        ' FC1, 8 coils from address 0: one data byte, all set (Tag_6 = 1).
        Dim r() As Byte = Ask(port, New Byte() {0, 1, 0, 0, 0, 6, 1, 1, 0, 0, 0, 8})
        Assert.Equal(New Byte() {0, 1, 0, 0, 0, 4, 1, 1, 1, &HFF}, r)
        ' Address 8 (coil 9) is not mapped: exception 2 with its length.
        r = Ask(port, New Byte() {0, 2, 0, 0, 0, 6, 1, 1, 0, 8, 0, 1})
        Assert.Equal(New Byte() {0, 2, 0, 0, 0, 3, 1, &H81, 2}, r)
        ControlPanel.ModbusDisableden = True
        ModbusTcpSession.tcpListener.Stop()
    End Sub

    <Fact>
    Public Sub FonsiyonShowsTheFunctionListItIsGiven()
        InternalTags(6)
        Forms.Fonsiyon.Input = "ConsToTag/5\Tag_1" & Chr(2) & "Sms/Tag_1\Tag_2\Group1:0" & Chr(2) & "Script/Pump" & Chr(2)
        Forms.Fonsiyon.Show()
        Dim g As DataGridView = Forms.Fonsiyon.DataGridView1
        Assert.Equal(3, g.RowCount)
        Assert.Equal({"ConsToTag", "5", "Tag_1"}, {g(0, 0).Value, g(1, 0).Value, g(2, 0).Value})
        Assert.Equal({"Sms", "Tag_1\Tag_2", "Group1:0"}, {g(0, 1).Value, g(1, 1).Value, g(2, 1).Value})
        Assert.Equal({"Script", "Pump", ""}, {g(0, 2).Value, g(1, 2).Value, g(2, 2).Value})
        Forms.Fonsiyon.Close()
    End Sub

    <Fact>
    Public Sub ANewProjectIsSavedClosedAndOpenedAgainWithItsScreens()
        Dim ana = Forms.AnaSayfa
        Dim proje As String = NewProjectWithDatabase()
        InternalTags(6, 6, "3")
        ana.NewScreen("Main")
        Assert.True(ana.profil_kaydet(proje))
        ana.new_()
        Assert.Equal(0, ana.DataGridView1.RowCount)
        GetType(AnaSayfa).GetMethod("profil_getir", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ana, New Object() {proje})
        Assert.Equal("Main", CStr(ana.DataGridView1.Rows(0).Cells(1).Value))
        Assert.Equal(6, Forms.Tag_Creator.DataGridView1.RowCount)
        Assert.Equal("Tag_6", CStr(Forms.Tag_Creator.DataGridView1.Rows(5).Cells(1).Value))
    End Sub

    <Fact>
    Public Sub RuntimeStartsFromDevelopmentOnTheStartUpScreen()
        Dim ana = Forms.AnaSayfa
        Dim proje As String = NewProjectWithDatabase()
        InternalTags(6)
        ana.NewScreen("Main")
        Assert.True(ana.profil_kaydet(proje))
        StartRuntimeOnMain()
        Assert.True(ana.RuntimeAcik)
        Assert.True(Forms.RuntimeScreen.Visible)
        ' (Runtime_Click would show the main window, whose first showing runs the start-up.)
        CloseRuntime(Forms.RuntimeScreen)
        Forms.ControlPanel.BarcodeReader_Close()
    End Sub

    <Fact>
    Public Sub LoginSetsTheLevelOfAUserFromControlPanel()
        Forms.ControlPanel.DataGridView1.Rows.Clear()
        Forms.ControlPanel.DataGridView1.Rows.Add("Operator", "1234", "5")
        Forms.AnaSayfa.password = 0
        Forms.Login.Show()
        Forms.Login.ComboBox1.SelectedItem = "Operator"
        Forms.Login.PasswordTextBox.Text = "1234"
        Forms.Login.OK.PerformClick()
        Assert.Equal(5, Forms.AnaSayfa.password)
        Assert.Equal("Operator", Forms.AnaSayfa.account_name)
    End Sub

    <Fact>
    Public Sub TagEditorOpensInTheMainWindowsWholeClientArea()
        Dim ana = Forms.AnaSayfa
        ana.OpenFileDialog1.FileName = NewProjectWithDatabase()
        ana.TagCreatorToolStripMenuItem.PerformClick()
        Dim mdi As MdiClient = ana.Controls.OfType(Of MdiClient)().Single()
        Assert.Same(ana, Forms.Tag_Creator.MdiParent)
        ' The MDI client area fills the window below the toolbar (an auto-sized container got 1 x 1).
        Assert.Equal(ana.ClientSize.Width, mdi.Width)
        Assert.Equal(ana.ClientSize.Height - ana.ToolStrip1.Height, mdi.Height)
        Forms.Tag_Creator.Hide()
        Forms.Tag_Creator.MdiParent = Nothing
        ana.kayıt_profil = False
    End Sub

    <Fact>
    Public Sub SqlServerSavedAsDefaultOnANewUsersSettingsIsReadBackAtTheNextStart()
        Dim ana = Forms.AnaSayfa
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim before As String = ana.GetMySettings("Ayarlar")
        ' A new user's settings, as the program starts with them; then SQL tab's "save as default" (Button32).
        ana.MySettingsSave("Ayarlar", CStr(DralaLio.My.MySettings.Default.Properties("Ayarlar").DefaultValue))
        cp.TextBox6.Text = "127.0.0.1,1433"
        cp.SetDefaultSettings()
        cp.TextBox6.Text = ""
        DralaLio.My.MySettings.Default.Reload()
        cp.SQL_Conn_Param_get()
        Assert.Equal("127.0.0.1,1433", cp.TextBox6.Text)
        ana.MySettingsSave("Ayarlar", before)
        PointSqlSettingsAtStandIn()
    End Sub

    ' A changed project that was never saved: New, Yes to save it, then its Save As cancelled. The
    ' project stays open and unsaved, as on Cancel; Open, the same way, asks for no file to open.
    <Fact>
    Public Sub NewAndOpenKeepTheProjectWhenTheSaveTheyAskedForIsCancelled()
        Dim ana = Forms.AnaSayfa
        ana.kayıt_profil = False
        ana.new_()
        ana.NewScreen("Main")
        Assert.True(ana.kayıt_profil)
        Dim seen As New List(Of String)
        Using SaveCancellingAnswerer(seen, "Project not saved!")
            Dim saveCancelled As String() = {"Project not saved! If you want to save press yes", "(file dialog)", "Project save failed!"}
            Assert.False(ana.new_())
            Assert.Equal(saveCancelled, seen.ToArray())
            seen.Clear()
            ana.ToolStripButton2.PerformClick()
            Assert.Equal(saveCancelled, seen.ToArray())
        End Using
        Assert.True(ana.kayıt_profil)
        Assert.Equal("Main", CStr(ana.DataGridView1.Rows(0).Cells(1).Value))
        ana.kayıt_profil = False
    End Sub

    ' The version of a project file from a 3.x release whose minor (4) and patch (2) are not listed
    ' ranks last in its block, as 3.4.1 does, and not as an unversioned file (0).
    <Fact>
    Public Sub AnUnlistedThreeMinorVersionRanksBeforeFour()
        Assert.Equal(90, CInt(Forms.AnaSayfa.GetVer({"3", "4", "2"})))
    End Sub
End Class
