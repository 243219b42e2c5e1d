Imports System.Threading

Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the main form's one-time start-up and decides whether the program opens in development
    ''' mode or goes straight into running a project. The Load handler works in stages: it checks
    ''' the OS version, reads the first command-line argument into fast_runtime and
    ''' fast_runtime_type, and stops if the SQL check dialog is not accepted. It then fills the port
    ''' and printer lists and reads dongle memory cells into the tag limit and the
    ''' Basic/Professional/Ultimate flags. Finally it restores the "¶"-separated "Ayarlar" settings
    ''' and opens the saved or given project. RuntimeTimer defers the hidden fast-runtime start to a
    ''' later tick, and Path_Revision rebases file paths onto the project folder, or onto its
    ''' RemoteRuntime subfolder in fast-runtime type 0.
    ''' </summary>
    Const SWP_HIDEWINDOW As Integer = &H80


    Private Sub AnaSayfa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again each time the window's handle is made anew (ShowInTaskbar and Visible
        ' in Runtime_Click): the start-up runs once.
        Static basladi As Boolean
        If basladi Then Exit Sub
        basladi = True
        SplashForm.Show()

        Try
            ' Create instance of WMI management class (Mono has no WMI: there it throws)
            Dim Mgmt_Class As New System.Management.ManagementClass
            Dim Mgmt_Instance As New System.Management.ManagementObject

            ' Get win32_operatingsystem information from WMI (Windows Management Instrumentation)
            Mgmt_Class.Path.RelativePath = "win32_operatingsystem"
        Catch ex As Exception
        End Try

        OsBits = False

        Try
            ' Raises the pool's minimum to 1000 worker and 100 completion-port threads, so the
            ' pool can add threads up to those counts without its usual growth delay.
            ThreadPool.SetMinThreads(1000, 100)
            ' get major version info
            Dim version_info As Integer = My.Computer.Info.OSVersion.Substring(0, 1)


            If version_info > 6 Then
                MsgBox("Operation system not support. Please contact info@vendor.example")
                End
            End If
        Catch ex As Exception

        End Try

        Try
            DecimalSeperator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.ToString

            ' 3 means "no fast runtime"; it stays 3 when there are no arguments.
            fast_runtime_type = 3


            ' Only the first argument is examined, because both exits leave the loop on the first
            ' pass.
            For Each a As String In My.Application.CommandLineArgs
                Dim inp_c() As Object = Split(a.ToString, "*")

                ' The count of "*"-separated pieces picks the mode: "p*x" gives 2 pieces and type
                ' 0, "p*a*b" gives type 1, and four pieces give type 2. A plain argument with no
                ' "*" gives -1 and falls to type 3 without setting fast_runtime, as do five or
                ' more pieces.
                Select Case inp_c.Length - 2
                    Case 0
                        fast_runtime_type = 0
                    Case 1
                        fast_runtime_type = 1
                    Case 2
                        fast_runtime_type = 2
                    Case Else
                        fast_runtime_type = 3
                        Exit For
                End Select

                fast_runtime = inp_c(0)

                ' An empty first piece, as in "*x", still forces type 0.
                If fast_runtime = "" Then
                    fast_runtime_type = 0
                End If

                Exit For
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
            Application.Exit()
        End Try

        Dim project_klasor As String
        project_klasor = System.Windows.Forms.Application.ExecutablePath

        project_klasor = Mid(project_klasor, 1, project_klasor.Length - 10)

        ' Lisanslama parçası
        Try
            ' A failure to register the barcode license is only shown; start-up continues.
            Neodynamic.SDK.BarcodeProfessional.LicenseOwner = "YOUR_LICENSE_OWNER"
            Neodynamic.SDK.BarcodeProfessional.LicenseKey = "YOUR_LICENSE_KEY"
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try


        '-----------sql inf

        ControlPanel.SQL_Conn_Param_get()

        ' Everything below needs the database, so start-up stops here unless the SQL check dialog
        ' returns OK.
        If CheckSqlServer.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Close()
            Exit Sub
        End If


        Tag_Creator.standart_tag_doldur()
        Dim adr As String
        Dim s(10) As String

        Try
            ControlPanel.ComboBox13.Items.Clear()
            ControlPanel.ComboBox22.Items.Clear()
            For Each port As String In IO.Ports.SerialPort.GetPortNames()
                adr = port.ToString

                ' Drops one trailing non-digit character from the port name, so "COM12x" becomes
                ' "COM12"; both combo boxes get the same list.
                If Not (IsNumeric(Mid(adr, adr.Length, 1))) Then
                    adr = Mid(adr, 1, adr.Length - 1)
                End If
                ControlPanel.ComboBox13.Items.Add(adr)
                ControlPanel.ComboBox22.Items.Add(adr)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Try
            ControlPanel.PrinterCombo.Items.Clear()
            For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                ControlPanel.PrinterCombo.Items.Add(printer)
            Next
            ' Always added after the real printers, so it is the last entry.
            ControlPanel.PrinterCombo.Items.Add("Print Image File")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        '----------------------------dongle control
        adr = ""
        Dim kod_engelle As String
        Dim sayac, asama As Integer
        Try
            Try
                ' If this call throws, kod_engelle stays Nothing, Mid returns an empty string, and
                ' the check below sends control to devamet.
                kod_engelle = PraimFaya.OD_Init_d("YOUR_DONGLE_KEY", "1")
            Catch ex As Exception
                MessageBox.Show(ex.ToString(), ex.Message)
            End Try

            ' The Then branch is empty, so a failed init falls straight to devamet, which grants
            ' recipe_special 0 and all three feature flags.
            If Mid(kod_engelle, 1, 5) <> "OD_OK" Then
            Else
                session_id = PraimFaya.OD_Login_d()
                If Mid(session_id, 1, 8) = "OD_ERROR" Then GoTo devamet

                kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "0")

                ' Cell 0 selects the layout. A value of 0 means cell 1 is the owner, cell 2 the
                ' tag count and cell 3 the edition; any other number is itself the tag count, with
                ' cells 2–5 acting as separate switches. Because a string is compared with 0 here,
                ' a non-numeric value throws and the outer catch grants all flags.
                If kod_engelle = 0 Then

                    ControlPanel.TextBox4.Text = "Owner: " & PraimFaya.OD_ReadMemory_d(session_id, "1") & ", "

                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "2")
                    ' A non-numeric cell becomes 123 tags; -1 and 0 are read as the two unlimited
                    ' cases below.
                    If IsNumeric(kod_engelle) Then recipe_special = Val(kod_engelle) Else recipe_special = 123
                    If recipe_special = -1 Then
                        ControlPanel.TextBox4.Text &= " Unlimited Tag "
                    ElseIf recipe_special = 0 Then
                        ControlPanel.TextBox4.Text &= " Unlimited Tag (Only Development) "
                    Else
                        ControlPanel.TextBox4.Text &= " " & recipe_special & " Tag. "
                    End If

                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "3")

                    ' Editions are cumulative: 1 also sets Basic, 2 sets all three, and any other
                    ' value shows "Starter" and sets no flag.
                    Select Case kod_engelle
                        Case 0
                            ControlPanel.TextBox4.Text &= "Basic"
                            Basic = True
                        Case 1
                            ControlPanel.TextBox4.Text &= "Professional"
                            Basic = True
                            Professional = True
                        Case 2
                            ControlPanel.TextBox4.Text &= "Ultimate"
                            Basic = True
                            Professional = True
                            Ultimate = True
                        Case Else
                            ControlPanel.TextBox4.Text &= "Starter"
                    End Select
                Else

                    If IsNumeric(kod_engelle) Then recipe_special = Val(kod_engelle) Else recipe_special = 123
                    ' In this layout any value of 0 or below counts as unlimited.
                    If recipe_special <= 0 Then
                        ControlPanel.TextBox4.Text = "Unlimited Tag, " & PraimFaya.OD_ReadMemory_d(session_id, "1")
                    Else
                        ControlPanel.TextBox4.Text = recipe_special & " Tag, " & PraimFaya.OD_ReadMemory_d(session_id, "1")
                    End If


                    ' Unlike the edition code above, each cell here sets its own flag
                    ' independently, so Ultimate can be set without Professional.
                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "2")
                    If kod_engelle <> "0" Then Basic = True

                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "3")
                    If kod_engelle = "1" Then Basic = True
                    If Basic Then ControlPanel.TextBox4.Text &= ", Plc Driver"


                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "4")
                    If kod_engelle = "1" Then
                        Ultimate = True
                        ControlPanel.TextBox4.Text &= ", DralaLio Server"
                    End If

                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "5")
                    If kod_engelle = "1" Then
                        Professional = True
                        ControlPanel.TextBox4.Text &= ", Reporting Tools, Sms, E-mail Server, Print Server"
                    End If

                End If

                Dim dongle_kod, dongle_free_update As String
                Dim yenikod() As String
                Dim upgrade_date As Date

                Try

                    ' Cell 10 holds the upgrade month and year as "m-yyyy".
                    kod_engelle = PraimFaya.OD_ReadMemory_d(session_id, "10")
                    If kod_engelle.ToString.StartsWith("OD_ERROR") Then
                        ControlPanel.TextBox4.Text &= "." & vbCrLf & "Free upgrade end of time: 1/1/2014 (d/m/y)"
                        ' Starting from Date's default of 1 Jan 0001, these three steps give 2 Feb
                        ' 2015.
                        upgrade_date = upgrade_date.AddYears(2014)
                        upgrade_date = upgrade_date.AddDays(1)
                        upgrade_date = upgrade_date.AddMonths(1)
                    Else


                        ' The end date is one month after the stored month, plus two years. For
                        ' example, "5-2013" becomes month 6 of 2016, and upgrade_date is 1 Jun
                        ' 2016; "12-2013" rolls over to month 1 of 2017.
                        yenikod = Split(kod_engelle, "-")
                        If yenikod.Length < 2 Then yenikod = Split("1-2011", "-")
                        If yenikod(0) = "12" Then
                            yenikod(0) = "1"
                            yenikod(1) = yenikod(1) + 4
                        Else
                            yenikod(0) = yenikod(0) + 1
                            yenikod(1) = yenikod(1) + 3
                        End If
                        VerUpdateTime = yenikod(0) & "/" & yenikod(1)
                        ControlPanel.TextBox4.Text &= "." & vbCrLf & "Free upgrade end of time: 1/" & yenikod(0) & "/" & yenikod(1) & " (d/m/y)"
                        upgrade_date = upgrade_date.AddMonths(yenikod(0) - 1)
                        upgrade_date = upgrade_date.AddYears(yenikod(1) - 1)
                    End If

                Catch ex As Exception
                    ' On a parse error only the text is added; upgrade_date keeps whatever value
                    ' the steps above reached.
                    ControlPanel.TextBox4.Text &= "." & vbCrLf & "Free upgrade end of time: 1/1/2014 (d/m/y)"
                End Try
                dongle_kod = PraimFaya.OD_ReadSerial_d(session_id)
                ControlPanel.TextBox4.Text &= " Dongle Serial No: " & dongle_kod

                ' If the upgrade period does not reach past DerlemeZaman, the user is told and
                ' control goes to devamet instead of keeping the dongle's limits.
                If upgrade_date <= DerlemeZaman Then
                    MsgBox("Your Licence's free upgrade period is out of date (" & upgrade_date & "). This version can not run with this dongle. Please contact your supplier.")
                    GoTo devamet
                End If

                dongle_free_update = PraimFaya.OD_ReadMemory_d(session_id, "9")
                ' Year and month are tested separately, so 1 Jan 2017 skips the Barcode2 check
                ' while 1 Mar 2016 runs it; a False result exits the application.
                If upgrade_date.Year >= 2016 Then
                    If upgrade_date.Month >= 3 Then
                        If ControlPanel.Barcode2(dongle_kod, dongle_free_update) = False Then
                            Application.Exit()
                        End If
                    End If

                End If

                Try
                    ' Settings field 8 holds the last dongle serial. When it differs, DongleMail
                    ' runs and the field is replaced by LastSendedSerialNo, then the fields are
                    ' rejoined with "¶"; after the loop, sayac indexes the last field. Any error
                    ' here is ignored.
                    s = Split(GetMySettings("Ayarlar"), "¶")
                    If s.Length > 8 Then
                        If s(8) <> dongle_kod Then
                            ControlPanel.DongleMail(dongle_kod)
                            s(8) = LastSendedSerialNo

                            adr = ""
                            For sayac = 0 To s.Length - 2
                                adr &= s(sayac) & "¶"
                            Next
                            adr &= s(sayac)
                            MySettingsSave("Ayarlar", adr)
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' Only a fully read dongle reaches this line, and it skips the flag grant at
                ' devamet.
                SymbolAvailable = True
                GoTo devamer
            End If
' Reached on init or login failure, an expired upgrade period, or any exception, and gives
' development use with no tag limit and every feature.
devamet:
            recipe_special = 0
            Basic = True
            Ultimate = True
            Professional = True
        Catch ex As Exception
            Try
                recipe_special = 0
                Basic = True
                Ultimate = True
                Professional = True
            Catch ex1 As Exception
                MessageBox.Show(ex1.ToString(), ex1.Message)
            End Try
        End Try
devamer:
        asama = 1

        Dim komut_yolu, proje_yolu As String

        If fast_runtime <> "" Then
            komut_yolu = fast_runtime
        Else
            Try
                ' Outside fast runtime, komut_yolu ends up as the whole last argument, unsplit.
                For Each a As String In My.Application.CommandLineArgs
                    komut_yolu = a.ToString
                Next

                Me.BringToFront()

                Development.Visible = True
                DevelopmentRemote.Visible = True
                Runtime.Visible = False
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            sayac = 0
        End If

        Dim belki_olmayan_proje_acalim As Boolean
        Dim belki_olmayan_proje_ac As Boolean

        'proje açma
        Try

            adr = GetMySettings("Ayarlar")
            s = Split(adr, "¶")
            ' Field 9 stores the program version. A different version, or fewer than 10 fields,
            ' marks that Teaching should be shown at the end; field 8 seeds LastSendedSerialNo
            ' when it is still empty.
            If s.Length > 9 Then
                If LastSendedSerialNo = "" Then LastSendedSerialNo = s(8)
                If s(9) <> Versiyon Then belki_olmayan_proje_ac = True
            Else
                belki_olmayan_proje_ac = True
            End If


            If s.Length >= 5 Then
                proje_yolu = s(0)
                ' Runtime mode is chosen when field 2 is "True" or a path was given on the command
                ' line, but only if fast_runtime_type is below 3.
                If (s(2) = "True" Or komut_yolu <> "") And fast_runtime_type < 3 Then
                    belki_olmayan_proje_acalim = True
                    Runtime.Visible = True
                    Development.Visible = False
                    DevelopmentRemote.Visible = False
                Else
                    Runtime.Visible = False
                    Development.Visible = True
                    DevelopmentRemote.Visible = True
                End If
                If IsNumeric(s(3)) Then HelpLanguages = s(3)
                ' Help language must be 0–2; values above 2 fall back to 0.
                If HelpLanguages > 2 Then HelpLanguages = 0
                If HelpLanguages = 1 Then ControlPanel.RadioButton7.Checked = True
                If HelpLanguages = 2 Then ControlPanel.RadioButton8.Checked = True
                ScriptZooom = 1

                ' The zoom in field 4 is read only when there are at least six fields, and it is
                ' kept only within 0.5–2, otherwise 1.
                If s.Length > 5 Then
                    If IsNumeric(s(4)) Then
                        If s(4) >= 0.5 And s(4) <= 2 Then ScriptZooom = s(4)
                    End If
                End If
            Else
                Runtime.Visible = False
                Development.Visible = True
                DevelopmentRemote.Visible = True
            End If

            ' A command-line path overrides the saved project path.
            If komut_yolu <> "" Then 'like a shortcut
                If proje_yolu <> komut_yolu Then
                    proje_yolu = komut_yolu
                End If
            End If

            If My.Computer.FileSystem.FileExists(proje_yolu) Then
                OpenFileDialog1.FileName = proje_yolu
                ' Cleared before profil_getir so the runtime check below sees only what that load
                ' reports.
                VersiyonHatali = False

                profil_getir(proje_yolu)

                If OpenFileDialog1.FileName <> "" Then
                    ' The project starts running only if runtime mode was chosen and
                    ' VersiyonHatali is still False; otherwise it stays open in development mode.
                    If belki_olmayan_proje_acalim And Not VersiyonHatali Then

                        ' These toolbar buttons are disabled while the project runs in runtime
                        ' mode.
                        ToolStripButton7.Enabled = False
                        ToolStripButton1.Enabled = False
                        ToolStripButtonBackup.Enabled = False
                        CreateShortcut.Enabled = False
                        ToolStripButton2.Enabled = False
                        ToolStripButton3.Enabled = False
                        ToolStripButton4.Enabled = False
                        ToolStripButton9.Enabled = False
                        ToolStripButton6.Enabled = False
                        ToolStripButton8.Enabled = False
                        ToolStripDropDownButton2.Enabled = False
                        ToolStripButton5.Enabled = False

                        ' For fast runtime the form is fully hidden, and developmentclick is run
                        ' from RuntimeTimer after 100 ms rather than directly from Load.
                        If fast_runtime <> "" Then
                            Me.Visible = False
                            Me.Opacity = 0
                            Me.ShowInTaskbar = False
                            RuntimeTimer.Interval = 100
                            RuntimeTimer.Enabled = True

                            ' Type 2 also hides the Windows taskbar window ("Shell_traywnd") with
                            ' SWP_HIDEWINDOW; the SetWindowPos result goes only to debug output.
                            If fast_runtime_type = 2 Then
                                Try
                                    taskBar = FindWindow("Shell_traywnd", "")


                                    Debug.Write(SetWindowPos(taskBar, 0, 0, 0, 0, 0, SWP_HIDEWINDOW))
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                            End If
                        Else
                            RuntimeStartBackWork.RunWorkerAsync()
                            RuntimeStartUp.Show()
                        End If

                    End If

                End If

            Else
                ' With no project file found, an empty name and new_() start a blank project; the
                ' catch does the same after an error.
                OpenFileDialog1.FileName = ""
                new_()
            End If
        Catch ex As Exception
            OpenFileDialog1.FileName = ""
            new_()
            MsgBox(ex.Message)
        End Try

        SplashForm.Close()
        Me.WindowState = FormWindowState.Maximized
        ' Shown only after the splash closes and the window is maximized.
        If belki_olmayan_proje_ac Then Teaching.Show()

    End Sub



    Private Sub RuntimeTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RuntimeTimer.Tick 'MG delay the runtime,to wait until teaching aborted
        ' Disabled first so the tick fires only once.
        RuntimeTimer.Enabled = False

        developmentclick()
    End Sub


    ''' <summary>
    ''' Returns "" for an empty path, and returns paths already under the base folder unchanged. Any
    ''' other path keeps only its file name, joined directly to the base, so project_klasor is
    ''' expected to end with "\". For example, with base "C:\P\", the path "D:\x\a.png" becomes
    ''' "C:\P\a.png", or "C:\P\RemoteRuntime\a.png" in fast-runtime type 0.
    ''' </summary>
    Public Function Path_Revision(ByVal project_klasor As String, ByVal File_path As String)
        Dim file_yolu_duzelt As String
        Dim b() As String

        If File_path = "" Then Return ""

        If fast_runtime = "" Or fast_runtime_type > 0 Then
            ' StartsWith with one string argument is case-sensitive, so a path that differs from
            ' the base only in letter case is rebased.
            If Not (File_path.StartsWith(project_klasor)) Then
                b = Split(File_path, "\")
                file_yolu_duzelt = project_klasor + b(b.Length - 1)
            Else
                Return File_path
            End If
        Else
            project_klasor += "RemoteRuntime\"
            If Not (File_path.StartsWith(project_klasor)) Then
                b = Split(File_path, "\")
                file_yolu_duzelt = project_klasor + b(b.Length - 1)
            Else
                Return File_path
            End If
        End If
        Return file_yolu_duzelt

    End Function


End Class
