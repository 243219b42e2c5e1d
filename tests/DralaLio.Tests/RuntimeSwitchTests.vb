Imports Xunit
Imports DralaLio

' Runtime and development back and forth, New without saving, the runtime start's servers and
' "Runtime (Development Continue)", through the main window's own buttons.
<Collection("DralaLio forms")>
Public Class RuntimeSwitchTests

    ' Answers every message box that opens while the returned timer runs with the given button (or
    ' its last one where it has none such), and notes its text.
    Private Shared Function Answer(ByVal button As String, ByVal seen As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
                                   seen.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                   Dim b As Button = Nothing
                                   For Each c As Control In f.Controls
                                       If TypeOf c Is Button AndAlso (b Is Nothing OrElse b.Text.Replace("&", "") <> button) Then b = c
                                   Next
                                   b.PerformClick()
                                   Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' The main window shown as the program starts it (its start-up once: the dongle check's
    ' exception answered OK), on an empty settings string; the settings are put back.
    Friend Shared Sub MainWindowShown()
        Dim ana = Forms.AnaSayfa
        Dim ayarlar As String = ana.GetMySettings("Ayarlar")
        ana.MySettingsSave("Ayarlar", "")
        ana.kayıt_profil = False
        Using t As Timer = Answer("OK", New List(Of String))
            ana.Show()
            Forms.Teaching.Close()
        End Using
        ana.MySettingsSave("Ayarlar", ayarlar)
    End Sub

    <Fact>
    Public Sub FiveSwitchesBetweenRuntimeAndDevelopmentAskNothing()
        MainWindowShown()
        Dim ana = Forms.AnaSayfa
        Dim proje As String = NewProjectWithDatabase()
        InternalTags(6)
        ana.NewScreen("Main")
        Assert.True(ana.profil_kaydet(proje))
        Dim seen As New List(Of String)
        Using t As Timer = Answer("Cancel", seen)
            For i As Integer = 1 To 5
                StartRuntimeOnMain()
                Assert.True(ana.RuntimeAcik)
                ' The main window is hidden on the screen while the runtime shows.
                Application.DoEvents()
                Assert.Equal("", Windows("^DralaLio "))
                ana.Runtime.PerformClick()
                Application.DoEvents()
                Assert.False(ana.RuntimeAcik)
            Next
        End Using
        Forms.ControlPanel.BarcodeReader_Close()
        ana.Visible = False
        Assert.Empty(seen)
        Assert.False(ana.kayıt_profil)
    End Sub

    <Fact>
    Public Sub NewAnsweredNoLeavesTheDroppedProjectSaved()
        Dim ana = Forms.AnaSayfa
        Dim row As Integer = NewScreenInNewProject("newno")
        ' The screen opened as the main window's Open does.
        Forms.Screen.screen_satır_no = row
        ana.kayıt_profil = True
        Forms.Screen.Show()
        Dim seen As New List(Of String)
        Using t As Timer = Answer("No", seen)
            ana.new_()
        End Using
        Assert.Single(seen)
        Assert.False(ana.kayıt_profil)
    End Sub

    <Fact>
    Public Sub RuntimeStartOpensTheTagServerWithoutARemoteRuntime()
        Dim ana = Forms.AnaSayfa
        Dim cp As ControlPanel = Forms.ControlPanel
        Dim proje As String = NewProjectWithDatabase()
        InternalTags(6)
        ana.NewScreen("Main")
        Assert.True(ana.profil_kaydet(proje))
        Dim port As Integer = FreePort()
        Dim lisans As Boolean = ana.Ultimate
        ana.Ultimate = True
        cp.NumericUpDown1.Value = port
        cp.RadioButton2.Checked = True
        Try
            StartRuntimeOnMain()
            Assert.True(ana.RuntimeAcik)
            Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
            End Using
        Finally
            CloseRuntime(Forms.RuntimeScreen)
            cp.BarcodeReader_Close()
            ControlPanel.Disableden = True
            DralaLioSession.tcpListener.Stop()
            cp.RadioButton1.Checked = True
            ana.Ultimate = lisans
        End Try
    End Sub

    ' What xdotool answers to a search of the shown windows named like the pattern, and then the rest.
    Private Shared Function Windows(ByVal pattern As String, Optional ByVal rest As String = "") As String
        Dim p As New Diagnostics.ProcessStartInfo("xdotool", "search --onlyvisible --name """ & pattern & """ " & rest) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using x As Diagnostics.Process = Diagnostics.Process.Start(p)
            Dim o As String = x.StandardOutput.ReadToEnd()
            x.WaitForExit()
            Return o.Trim()
        End Using
    End Function

    <Fact>
    Public Sub DevelopmentContinueRunsTheCopyInASecondProcess()
        Dim ana = Forms.AnaSayfa
        Dim proje As String = NewProjectWithDatabase()
        InternalTags(6)
        ana.NewScreen("Main")
        Forms.ControlPanel.doldur(True)
        Forms.ControlPanel.ComboBox7.SelectedItem = "Main"
        Assert.True(ana.profil_kaydet(proje))
        IO.Directory.CreateDirectory(IO.Path.Combine(AnaSayfa.project_folder, "ActiveX_1"))
        IO.File.WriteAllText(IO.Path.Combine(AnaSayfa.project_folder, "ActiveX_1", "a.ocx"), "x")
        ana.DevelopmentRemote.PerformClick()
        ' The copy with its ActiveX folder, and the started process given "<project>*".
        Dim kopya As String = IO.Path.Combine(AnaSayfa.project_folder, "RemoteRuntime")
        Assert.True(IO.File.Exists(IO.Path.Combine(kopya, "Main.syf")))
        Assert.True(IO.File.Exists(IO.Path.Combine(kopya, "ActiveX_1", "a.ocx")))
        Dim args As String = ana.oProcess.StartInfo.Arguments
        Assert.Equal("""" & proje & "*""", args)
        ' Here the program's own path is the test host's: the program is started as it would be,
        ' on a new user whose settings hold their ten fields.
        If Not ana.oProcess.HasExited Then ana.oProcess.Kill()
        Dim exe As String = IO.Path.Combine(RepoRoot(), "005_DralaLio", "src", "bin", "Debug", "net48", "DralaLio.exe")
        Dim home As String = TempDir("home")
        Dim hash As String = BitConverter.ToString(Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(New Uri(exe).AbsoluteUri))).Replace("-", "").ToLower()
        Dim ayar As String = IO.Path.Combine(home, ".local", "share", "DralaLio", "DralaLio.exe_Url_" & hash)
        IO.Directory.CreateDirectory(ayar)
        IO.File.WriteAllText(IO.Path.Combine(ayar, "user.config"), "<?xml version=""1.0"" encoding=""utf-8""?><configuration><configSections><sectionGroup name=""userSettings"" type=""System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089""><section name=""DralaLio.My.MySettings"" type=""System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"" /></sectionGroup></configSections><userSettings><DralaLio.My.MySettings><setting name=""Ayarlar"" serializeAs=""String""><value>" & New String("¶"c, 9) & "</value></setting></DralaLio.My.MySettings></userSettings></configuration>")
        Dim si As New Diagnostics.ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False}
        si.EnvironmentVariables("HOME") = home
        si.EnvironmentVariables("XDG_DATA_HOME") = IO.Path.Combine(home, ".local", "share")
        ana.oProcess = Diagnostics.Process.Start(si)
        Dim ikinci As Diagnostics.Process = Diagnostics.Process.GetProcessById(ana.oProcess.Id)
        Try
            Dim runtime As String = ""
            Dim bitis As Date = Now.AddSeconds(60)
            Do While Now < bitis And runtime = ""
                Threading.Thread.Sleep(1000)
                Dim dongle As String = Windows("OkeyDongle")
                If dongle <> "" Then Diagnostics.Process.Start("xdotool", "windowfocus --sync " & dongle.Split(CChar(vbLf))(0) & " key Return").WaitForExit()
                runtime = Windows("^Main$")
            Loop
            Assert.True(runtime <> "", "no runtime window: " & Windows(".", "getwindowname %@"))
            ' Runtime on the first offers to close the running one.
            Dim seen As New List(Of String)
            Using t As Timer = Answer("OK", seen)
                ana.Development.PerformClick()
            End Using
            Assert.Contains("This project already runing! Are you want to continue", seen)
            Assert.True(ikinci.HasExited)
        Finally
            If Not ikinci.HasExited Then ikinci.Kill()
            If ana.RuntimeAcik Then CloseRuntime(Forms.RuntimeScreen)
            Forms.ControlPanel.BarcodeReader_Close()
            ana.oProcess = New Diagnostics.Process
        End Try
    End Sub
End Class
