Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    Public Function dosya_taşı(ByVal alınan As String, ByVal klasor_alınan As String, ByVal slient As Boolean) 'belege değişken 2 var bu "" olmaması durumunu gösteriyor.
        Dim dosya_ismi As String
        Dim i As Integer
        Dim yol As String
        ' The project folder is the saved project path minus its last 4 characters (the extension
        ' with its dot), e.g. "C:\Proj\Line1.abc" gives "C:\Proj\Line1".
        yol = Mid(SaveFileDialog1.FileName, 1, SaveFileDialog1.FileName.Length - 4)
        ' This scans backwards for the last "\" and takes what follows as the file name, e.g.
        ' "C:\a\b.wav" gives "b.wav". Because i starts at 3, the name must be at least 3
        ' characters long.
        For i = 3 To alınan.Length
            If Mid(alınan, alınan.Length - i, 1) = "\" Then
                dosya_ismi = Mid(alınan, alınan.Length - i + 1, i)
                Exit For
            End If
        Next
        alınan = klasor_alınan + dosya_ismi 'copyalayacağı dosyanın ismiyle birleştiriliyor.
        If My.Computer.FileSystem.FileExists(alınan) = True Then
            ' A file whose source is already the project copy is not copied onto itself. The
            ' project path is returned whether or not a copy was made.
            If alınan <> yol + "\" + dosya_ismi Then 'Proje dosyasını ben seçerek açmadım ise ve yine aynı adda bir dosya seçiminden belgenin yoluyla açacağım dosya farklı ise kopyalamaya başla; bunun nedene kod mantığından kaynaklanan projeyi kaydettikten sonra şayet ekran açıksa bilgirgeçler siliniyor ve bu bölümü çalıştırınca tekrar oluşturuyor. FAkat bilgeyi kaydettikten sonra ekran kapatırsak ekran içerisinde kayıtlı olan şerifleri tekrar yazmayacaktır. Bu nedenle mecburen bu koşulu oluşturdum.
                FileCopy(alınan, yol + "\" + dosya_ismi) 'seçilen klasörden belgeye kopyalanıyor.
            End If
            Return yol + "\" + dosya_ismi 'yeni dosya ismi verilen yol ile birlikte gönderiliyor. ; Yeni eklenen bir güncelleme de eğer taşınacak dosyalar projeme eklenmemiş ise projeye eklenmesini sağlamak için yapıldı.
        Else
            Dim file_not_found As String
            file_not_found = alınan + " File not found!" 'File Not Found = Dosya Bulunamadı
            ' The missing-file message is shown only when slient is True. Otherwise the source
            ' path is returned without notice.
            If slient = True Then MsgBox(file_not_found)
            Return alınan
        End If
    End Function
    Public Function sound_taşı(ByVal alınan As String, ByVal klasor_alınan As String)
        Dim yol As String
        yol = Mid(SaveFileDialog1.FileName, 1, SaveFileDialog1.FileName.Length - 4) ' Seçilen dosyanın yolunu alıyoruz
        ' Sound files carry the ".sfl" suffix in both places. The caller gets back the bare name,
        ' unchanged, in every case.
        Dim yeni_dosya_ismi As String = yol + "\" + alınan & ".sfl"
        yol = klasor_alınan + alınan + ".sfl" 'copyalayacağı dosyanın ismiyle birleştiriliyor.
        If My.Computer.FileSystem.FileExists(yol) = True Then
            If yol <> yeni_dosya_ismi Then
                FileCopy(yol, yeni_dosya_ismi)
            End If 'seçilen klasörden belgeye kopyalanıyor.
            Return alınan
        Else
            Dim file_not_found As String
            file_not_found = yol + " File not found!" 'File Not Found = Dosya Bulunamadı
            MsgBox(file_not_found)
            Return alınan
        End If
    End Function

    Public Sub scriptleri_taşı(ByVal alınan As String)
        Dim file_not_found As String
        Dim dosya_ismi As String 'kopyalanırken will geçecek olan dosyanın yolu ve ismi alınıyor.
        Dim yol As String
        Dim i As Integer
        ' A ".vbs" source is used when it exists; otherwise the ".css" file is assumed.
        Dim vbs_uzantısı_durumu As String = alınan & ".vbs" 'parametre vbs taşıyorsa ina vbs durumu olacak.
        If My.Computer.FileSystem.FileExists(vbs_uzantısı_durumu) Then
            alınan &= ".vbs"
        Else
            alınan &= ".css"

        End If

        yol = Mid(SaveFileDialog1.FileName, 1, SaveFileDialog1.FileName.Length - 4) 'Projenin yolu alınıyor.
        dosya_ismi = ""
        For i = 3 To alınan.Length
            If Mid(alınan, alınan.Length - i, 1) = "\" Then
                dosya_ismi = Mid(alınan, alınan.Length - i + 1, i)
                Exit For
            End If
        Next
        dosya_ismi = yol + "\" + dosya_ismi
        If My.Computer.FileSystem.FileExists(alınan) = True Then
            ' An existing copy in the project folder is never overwritten here, so a script
            ' already in the project keeps its current content.
            If My.Computer.FileSystem.FileExists(dosya_ismi) = False Then
                If alınan <> dosya_ismi Then FileCopy(alınan, dosya_ismi)
            End If
        Else
            file_not_found = Mid(alınan, 1, alınan.Length - 4) + " Script Cannot found!" 'File Not Found = Dosya Bulunamadı
            MsgBox(file_not_found)
        End If
        ' Script_Maks_Bul receives the source path with its 4-character extension removed.
        alınan = Script_Maks_Bul(Mid(alınan, 1, alınan.Length - 4))

        ' The destination's last 3 characters are swapped for "dll", e.g. "...\Pump.vbs" becomes
        ' "...\Pump.dll".
        dosya_ismi = Mid(dosya_ismi, 1, dosya_ismi.Length - 3) + "dll"

        If My.Computer.FileSystem.FileExists(alınan) = True Then
            If My.Computer.FileSystem.FileExists(dosya_ismi) = False Then
                If alınan <> dosya_ismi Then FileCopy(alınan, dosya_ismi)
            End If
        Else
            file_not_found = alınan + " Script Cannot found!" 'File Not Found = Dosya Bulunamadı
            MsgBox(file_not_found)
        End If
    End Sub
    Public Sub scriptleri_kopyala(ByVal alınan As String)
        Dim file_not_found As String
        Dim dosya_ismi As String 'kopyalanırken will geçecek olan dosyanın yolu ve ismi alınıyor.
        Dim yol As String
        Dim i As Integer
        Dim vbs_uzantısı_durumu As String = alınan & ".vbs"
        If My.Computer.FileSystem.FileExists(vbs_uzantısı_durumu) Then
            alınan &= ".vbs"
        Else
            alınan &= ".css"
        End If

        ' Unlike scriptleri_taşı, this takes the project folder from the opened project
        ' (OpenFileDialog1), not from the save dialog.
        yol = Mid(OpenFileDialog1.FileName, 1, OpenFileDialog1.FileName.Length - 4) 'Projenin yolu alınıyor.
        dosya_ismi = ""
        For i = 3 To alınan.Length
            If Mid(alınan, alınan.Length - i, 1) = "\" Then
                dosya_ismi = Mid(alınan, alınan.Length - i + 1, i)
                Exit For
            End If
        Next
        dosya_ismi = yol + "\" + dosya_ismi
        If My.Computer.FileSystem.FileExists(alınan) = True Then
            If My.Computer.FileSystem.FileExists(dosya_ismi) = False Then
                If alınan <> dosya_ismi Then FileCopy(alınan, dosya_ismi)
            End If
        Else
            file_not_found = alınan + " Script Cannot found!" 'File Not Found = Dosya Bulunamadı
            MsgBox(file_not_found)
        End If
        alınan = Script_Maks_Bul(Mid(alınan, 1, alınan.Length - 4))
        dosya_ismi = Mid(dosya_ismi, 1, dosya_ismi.Length - 3) + "Dll"
        If My.Computer.FileSystem.FileExists(alınan) = True Then
            If My.Computer.FileSystem.FileExists(dosya_ismi) = False Then
                If alınan <> dosya_ismi Then FileCopy(alınan, dosya_ismi)
            End If
        Else
            file_not_found = alınan + " Script Cannot found!" 'File Not Found = Dosya Bulunamadı
            MsgBox(file_not_found)
        End If
    End Sub

    Public Function ayar_kopyala(ByVal path_giriş As String, ByVal name As String)
        Dim index As Integer
        Dim path_çıkış As String = OpenFileDialog1.FileName
        ' With no project open, nothing is copied and "" is returned.
        If path_çıkış = "" Then Return ""
        Dim yeni_yol_ismi As String
        Dim yol As String
        Dim son_yol As String
        yol = Mid(path_çıkış, 1, path_çıkış.Length - 4)
        yeni_yol_ismi = yol + "\" + name
        index = 1
        ' The first unused numbered name is taken, e.g. for name "Set" with Set1.Xml present,
        ' Set2.Xml is written. Existing files are never overwritten, so each call adds a new file.
        Do
            son_yol = yeni_yol_ismi & index & ".Xml"
            If My.Computer.FileSystem.FileExists(son_yol) = False Then
                If Not path_giriş = son_yol Then FileCopy(path_giriş, son_yol)
                Exit Do
            End If
            index += 1
        Loop
        Return son_yol
    End Function
    Public Function picture_kopyala(ByVal path_giriş As String)
        Dim index As Integer
        Dim path_çıkış As String = OpenFileDialog1.FileName 'Kopyalanan yerin bir picture klasörü, verinin gönderilen yolundakini koplayacağım.
        If path_çıkış = "" Then Return ""


        Dim yeni_yol_ismi As String
        Dim yol As String
        Dim son_yol As String

        ' Pictures are numbered Picture_1.Pic, Picture_2.Pic and so on in the project folder, the
        ' same way as settings.
        yol = Mid(path_çıkış, 1, path_çıkış.Length - 4) 'söz konusu yol databaza bulunan proje yolu proje dosyasının ta kendisidir. yoksa picturlerin nerde olduğuna zarar verir.
        yeni_yol_ismi = yol + "\" + "Picture_"
        index = 1
        Do
            son_yol = yeni_yol_ismi & index & ".Pic"
            If My.Computer.FileSystem.FileExists(son_yol) = False Then
                If Not path_giriş = son_yol Then FileCopy(path_giriş, son_yol)
                Exit Do
            End If
            index += 1
        Loop
        Return son_yol
    End Function

    Public Function icon_kopyala(ByVal path_giriş As String)
        Dim index As Integer
        Dim path_çıkış As String = OpenFileDialog1.FileName 'Kopyalanan yerin bir picture klasörü, verinin gönderilen yolundakini koplayacağım.
        If path_çıkış = "" Then Return ""


        Dim yeni_yol_ismi As String
        Dim yol As String
        Dim son_yol As String

        yol = Mid(path_çıkış, 1, path_çıkış.Length - 4)
        yeni_yol_ismi = yol + "\" + "Icon_"
        index = 1
        Do
            son_yol = yeni_yol_ismi & index & ".Ico"
            If My.Computer.FileSystem.FileExists(son_yol) = False Then
                If Not path_giriş = son_yol Then FileCopy(path_giriş, son_yol)
                Exit Do
            End If
            index += 1
        Loop
        Return son_yol
    End Function


    Friend Function RemoteRuntimeIsRun()
        ' Any error, e.g. asking a process that was never started, ends in False.
        On Error GoTo err
        ' The started process itself is asked: under Mono another program's process is named after
        ' the runtime, not "DralaLio".
        Return Not oProcess.HasExited
err:
        Return False
    End Function

    Public Function GetStreamReaderWithVer(ByVal ver As Integer, ByVal path As String)
        ' Versions above 150 are read with the default UTF-8 reader; older ones use the system
        ' ANSI code page.
        If ver > 150 Then
            Return My.Computer.FileSystem.OpenTextFileReader(path)
        Else
            Return My.Computer.FileSystem.OpenTextFileReader(path, System.Text.Encoding.Default)
        End If
    End Function

    Public Function GetStreamReader(ByVal path As String)
        On Error GoTo FarkliSürümde
        Dim rd As IO.StreamReader
        rd = My.Computer.FileSystem.OpenTextFileReader(path)
        Dim Oku As String
        Oku = rd.ReadLine
        Dim Boy() As String
        ' Reading "¶" in the first line with the UTF-8 reader marks a file written in that
        ' encoding. Otherwise, and on any error, execution falls through to the ANSI reader below.
        ' The caller must close the returned reader.
        Boy = Split(Oku, "¶")
        rd.Close()
        If Boy.Length > 1 Then
            Return My.Computer.FileSystem.OpenTextFileReader(path)
        End If
FarkliSürümde:
        Return My.Computer.FileSystem.OpenTextFileReader(path, System.Text.Encoding.Default)
    End Function

    Private Sub Development_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Development.Click
        Try
            ' Only the "already running" check needs the process of "Runtime (Development Continue)";
            ' what follows runs at every runtime start.
            If RemoteRuntimeIsRun() Then
                If MsgBox("This project already runing! Are you want to continue", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    oProcess.CloseMainWindow()
                    ' Closing the main window asks the running runtime to quit, and the
                    ' wait is bounded at 20 seconds.
                    oProcess.WaitForExit(20000)
                Else
                    Exit Sub
                End If
            End If

                Dim sira, index As Integer
                If My.Computer.FileSystem.FileExists(project_folder & "\" & "Communication.rnt") Then
                    Dim Line As String = ""
                    Dim SceName As New ArrayList
                    Dim VariableName As New ArrayList
                    Dim rd As System.IO.StreamReader
                    Dim Bol() As String
                    rd = My.Computer.FileSystem.OpenTextFileReader(project_folder & "\" & "Communication.rnt")
                    ' A record ends only when a line ends with "¶"; lines without it are joined
                    ' with a newline. Field 0 is the scenario name, and a variable name is added
                    ' only when there are more than 2 fields.
                    Do While (rd.Peek() >= 0)
                        Line &= rd.ReadLine
                        If Line.EndsWith("¶") Then
                            Bol = Split(Line, "¶")
                            Line = ""
                            SceName.Add(Bol(0))
                            If Bol.Length > 2 Then
                                VariableName.Add(Bol(1))
                            End If
                        Else
                            Line &= vbNewLine
                        End If
                    Loop
                    rd.Close()

                    For sira = 0 To SceName.Count - 1
                        index = Array.IndexOf(Tag_Creator.TagTableTagName, VariableName(sira))
                        If index > -1 Then
                            If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(index).Cells(2).Value, SceName(sira)) Then
                                Tag_Creator.DataGridView1.Rows(index).Cells(3).Value = Tag_Creator.Ret_Sayi
                            End If


                        End If
                    Next

                End If

                If ControlPanel.RadioButton2.Checked Or ControlPanel.RadioButton4.Checked Then
                    If Ultimate = True Then ControlPanel.EnableClient()
                End If
                If ControlPanel.EnbRedCheckBox.Checked = True Then
                    If Ultimate = True Then ControlPanel.EnableRedundant()
                End If

                ' This releases the handle only; it does not stop the process.
                oProcess.Close()
        Catch ex As Exception

        End Try

        If SQL_Connection() = False Then Exit Sub

        Recete_Temizle()

        ' Tags that are used but missing open the tag editor and stop the switch before runtime
        ' begins.
        If Tag_Creator.TagNotFoundTest() = True Then

            Tag_Creator.UsedButCannotFoundTagToolStripMenuItem.PerformClick()
            TagCreatorToolStripMenuItem.PerformClick()
            Exit Sub
        End If
        If Tag_Creator.SQL_Tag_bul() = False Then Exit Sub
        developmentclick()
        ChartSeriNameBudama()
    End Sub
    Public Sub ChartSeriNameBudama()
        On Error Resume Next
        Dim i As Integer
        Dim ChartTagSilinecek As New ArrayList

        ' Indexes are gathered first and removed from the end, so earlier removals don't shift
        ' later ones. For example, indexes 1 and 3 are removed as 3, then 1, which keeps
        ' ChartTagName and ChartSeriName aligned.
        For i = 0 To ChartTagName.Count - 1
            If Array.IndexOf(Tag_Creator.TagTableTagName, ChartTagName(i)) = -1 Then ChartTagSilinecek.Add(i)
        Next

        For i = 0 To ChartTagSilinecek.Count - 1
            ChartTagName.RemoveAt(ChartTagSilinecek(ChartTagSilinecek.Count - i - 1))
            ChartSeriName.RemoveAt(ChartTagSilinecek(ChartTagSilinecek.Count - i - 1))
        Next
    End Sub
    Private Sub developmentclick()
        On Error Resume Next


        ' The serial ports are closed here so the runtime can open them.
        If ControlPanel.SerialPort1.IsOpen = True Then ControlPanel.SerialPort1.Close()
        If ControlPanel.SerialPort2.IsOpen = True Then ControlPanel.SerialPort2.Close()
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            GoTo err
        End If
        If ControlPanel.EnbRedCheckBox.Checked Then
            If Ultimate = False Then
                MsgBox("You have not ultimate license! You can not using Redundant feature.")
                Exit Sub
            End If

        End If
        last_mode_runtime = True
        Dim toplamtagsayisi As Integer = 0
        Dim say, e As Integer
        Dim processlist As New ArrayList
        For Each para In Process.GetProcessesByName("DralaLio")

            processlist.Add(para.MainWindowHandle.ToString)
        Next

        ' With other DralaLio processes running, their tag counts are summed from the "TagCount"
        ' setting, stored as "handle:count¶" entries. For example, "1234:50¶5678:20¶" with only
        ' handle 1234 running gives 50. Length - 2 skips the empty piece after the last "¶".
        If processlist.Count > 1 Then
            Dim bol() As String

            Dim files() As String = Split(GetMySettings("TagCount"), "¶")
            For say = 0 To files.Length - 2
                For e = 0 To processlist.Count - 1
                    If files(say).StartsWith(processlist(e)) Then
                        bol = Split(files(say), ":")
                        toplamtagsayisi += bol(1)
                        Exit For
                    End If
                Next
            Next
            processlist.Clear()
            processlist.TrimToSize()
        Else
            ' When this is the only DralaLio process, the stored counts are cleared.
            MySettingsSave("TagCount", "")
        End If
        ' Errors before this line are ignored; from here on, they restore the main window at err.
        On Error GoTo err

        ' The limit is checked only when recipe_special is above 0. ExRecCnt is added to the other
        ' runtimes' tags for the comparison.
        If recipe_special < ExRecCnt + toplamtagsayisi And recipe_special > 0 Then
            toplamtagsayisi += ExRecCnt
            MsgBox(calcul_coz("Uijt!mjdfodf!ubh!dpvou;!") & recipe_special & calcul_coz("!Uijt!qspkfdu!vtjoh!ubh!dpvou;!") & toplamtagsayisi & "")
            ' In fast runtime mode, exceeding the limit exits the application instead of showing
            ' the designer.
            If Not fast_runtime = "" Then
                Application.Exit()
            Else
                Me.Visible() = True
                Me.Opacity = 100
                Me.ShowInTaskbar = True
            End If
            Exit Sub
        End If

        If ControlPanel.Button26.Enabled Then ControlPanel.Button26.PerformClick()
        If Not Screen.Visible = True Then
        Else
            Screen.Close()
        End If
        If Not ScreenDesigner.Visible = True Then
        Else
            ScreenDesigner.Close()
        End If
        Login.Close()
        ' A False result from either call stops the switch with the designer windows already
        ' closed.
        If ScriptWriterClose() = False Then Exit Sub
        If ControlPanel.LastValueDoldur(True) = False Then Exit Sub
        Alarm.Visible = False
        Tag_Creator.Visible = False
        ControlPanel.Visible = False
        Development.Visible = False
        DevelopmentRemote.Visible = False
        Runtime.Visible = True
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


        If Alarm.AlarmGrid.RowCount > 0 Then
            SilinmisAlarmTemizle()
        End If
tekrar:
        ' The start-up screen is the row whose column 1 equals the ComboBox7 selection.
        For say = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(say).Cells(1).Value = ControlPanel.ComboBox7.SelectedItem Then
                ' When the required level is above password, the login dialog is shown. The switch
                ' continues only if the required level is then not above password.
                If ControlPanel.RunTimeOpenNuUpDown.Value > password Then
                    Login.ShowDialog()
                    If ControlPanel.RunTimeOpenNuUpDown.Value <= password Then GoTo x
                    Exit Sub
                End If
x:
                ServerErrorCancel = False
                Tag_Creator.connection_ac(True)
                ' A cancelled server connection triggers Runtime.PerformClick, and the main window
                ' is restored at err.
                If ServerErrorCancel Then Runtime.PerformClick() : GoTo err
                Connection_Off.Visible = False
                Connection_On.Visible = False
                ScriptList_Yap()
                If ControlPanel.EnbRedCheckBox.Checked = True Then
                    If ControlPanel.RedSpDtRdBt.Checked = True Then
                        ControlPanel.VerifyDatabase(2)
                        ControlPanel.LastValueDoldur(True)
                    End If

                End If

                RuntimeScreen.screen_satır_no = say
                ' Column 8 codes 0 to 6 select the border style; any other value leaves the
                ' current style.
                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 0 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.None
                End If
                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 1 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.FixedSingle
                End If
                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 2 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.Fixed3D
                End If
                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 3 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.FixedDialog
                End If
                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 4 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.Sizable
                End If

                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 5 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.FixedToolWindow
                End If
                If DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(8).Value = 6 Then
                    RuntimeScreen.FormBorderStyle = FormBorderStyle.SizableToolWindow
                End If
                If ControlPanel.CheckBox1.Checked = False Then
                    RuntimeScreen.WindowState = FormWindowState.Normal
                    ' Column 3 is height and column 4 is width, used only when the window is not
                    ' maximized.
                    RuntimeScreen.Height = DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(3).Value
                    RuntimeScreen.Width = DataGridView1.Rows(RuntimeScreen.screen_satır_no).Cells(4).Value
                Else
                    RuntimeScreen.WindowState = FormWindowState.Normal
                    RuntimeScreen.WindowState = FormWindowState.Maximized
                End If
                ControlPanel.BarcodeReader_Runtime()
                RuntimeAcik = True
                RuntimeScreen.Show()
                RuntimeScreen.BringToFront()
                ' The main window is hidden, not closed. err reverses these same three settings. Hidden
                ' last: under Mono ShowInTaskbar makes the window anew, which shows it again.
                Me.Opacity = 0
                Me.ShowInTaskbar = False
                Me.Visible = False
                Exit Sub
            End If
        Next
        If ControlPanel.ComboBox7.Items.Count > 1 Then
            ControlPanel.doldur(True)
            ' This offers the item at index 1, then rescans from tekrar with the new selection.
            If MsgBox("StartUp Screen Cannot found! If you want to set " + ControlPanel.ComboBox7.Items(1).ToString + " press Ok button.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ControlPanel.ComboBox7.SelectedItem = ControlPanel.ComboBox7.Items(1)
                GoTo tekrar
            Else
                Exit Sub
            End If
        Else
            MsgBox("StartUp Screen Cannot found!")
        End If

        Exit Sub

err:
        Me.Visible = True
        Me.Opacity = 100
        Me.ShowInTaskbar = True
        ' A message appears only when Err holds a description.
        If Err.Description.ToString <> "" Then MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' "Runtime" button, shown while the runtime runs: back to development. Reverses developmentclick.
    ''' </summary>
    Private Sub Runtime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Runtime.Click
        On Error Resume Next
        last_mode_runtime = False
        RuntimeAcik = False
        RuntimeScreen.Close()
        Tag_Creator.DisconnectAllServers()
        Tag_Creator.MpiDisconnect()
        Tag_Creator.RtuDisconnect()
        Tag_Creator.PpiDisconnect()
        Tag_Creator.RtuSlvDisconnect()
        Tag_Creator.ProfinetDisconnect()
        Tag_Creator.HostlinkDisconnect()
        Tag_Creator.MewtocolDisconnect()
        Tag_Creator.Cycle.Enabled = False
        ControlPanel.BarcodeReader_Close()
        Runtime.Visible = False
        Development.Visible = True
        DevelopmentRemote.Visible = True
        ToolStripButton7.Enabled = True
        ToolStripButton1.Enabled = True
        ToolStripButtonBackup.Enabled = True
        CreateShortcut.Enabled = True
        ToolStripButton2.Enabled = True
        ToolStripButton3.Enabled = True
        ToolStripButton4.Enabled = True
        ToolStripButton9.Enabled = True
        ToolStripButton6.Enabled = True
        ToolStripButton8.Enabled = True
        ToolStripDropDownButton2.Enabled = True
        ToolStripButton5.Enabled = True
        Me.Visible = True
        Me.Opacity = 100
        Me.ShowInTaskbar = True
    End Sub

    ''' <summary>
    ''' "Runtime (Development Continue)": saves the project, copies it to RemoteRuntime\ and starts a
    ''' second DralaLio on it ("path*": fast runtime type 0, which reads RemoteRuntime\), so the
    ''' design can go on here.
    ''' </summary>
    Private Sub DevelopmentRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DevelopmentRemote.Click
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Exit Sub
        End If
        If RemoteRuntimeIsRun() Then
            MsgBox("This project already runing!")
            Exit Sub
        End If
        If ToolStripButton3Click(True) = False Then Exit Sub
        runtime_kaydet()
        Try
            oProcess = New Diagnostics.Process
            oProcess.StartInfo.FileName = Application.ExecutablePath
            oProcess.StartInfo.Arguments = """" & OpenFileDialog1.FileName & "*"""
            oProcess.Start()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Connection_Off is shown while the tag editor is open and not connected: connects the tags to
    ''' their PLCs and servers for live values in development.
    ''' </summary>
    Private Sub Connection_Off_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connection_Off.Click
        ServerErrorCancel = False
        Tag_Creator.connection_ac(False)
        Connection_Off.Visible = False
        Connection_On.Visible = True
    End Sub

    ''' <summary>
    ''' Connection_On (connected): disconnects; Connection_Off comes back enabled when
    ''' Connect_kp_Timer ticks, once the ports are closed.
    ''' </summary>
    Private Sub Connection_On_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connection_On.Click
        On Error Resume Next
        Connection_On.Visible = False
        Connection_Off.Enabled = False
        Connection_Off.Visible = True
        Tag_Creator.DisconnectAllServers()
        Tag_Creator.MpiDisconnect()
        Tag_Creator.RtuDisconnect()
        Tag_Creator.PpiDisconnect()
        Tag_Creator.RtuSlvDisconnect()
        Tag_Creator.ProfinetDisconnect()
        Tag_Creator.HostlinkDisconnect()
        Tag_Creator.MewtocolDisconnect()
        Connect_kp_Timer.Enabled = True
    End Sub

    Private Sub Connect_kp_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect_kp_Timer.Tick
        Connect_kp_Timer.Enabled = False
        Connection_Off.Enabled = True
    End Sub

    ''' <summary>
    ''' Started when the program opens a project whose last mode was runtime: counts 5 seconds while
    ''' RuntimeStartUp is shown, unless its buttons set say (5000 Runtime, 5001 Development).
    ''' </summary>
    Private Sub RuntimeStartBackWork_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles RuntimeStartBackWork.DoWork
        say = 0
        Do While say < 50 And Not RuntimeStartBackWork.CancellationPending
            Threading.Thread.Sleep(100)
            say += 1
        Loop
    End Sub

    Private Sub RuntimeStartBackWork_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles RuntimeStartBackWork.RunWorkerCompleted
        If RuntimeStartUp.Visible Then RuntimeStartUp.Close()
        If say = 5001 Then
            Runtime.PerformClick()
        Else
            developmentclick()
        End If
    End Sub

    ''' <summary>
    ''' Removes the alarms whose tag (column 0) is no longer in the tag table.
    ''' </summary>
    Friend Sub SilinmisAlarmTemizle()
        For i As Integer = Alarm.AlarmGrid.RowCount - 1 To 0 Step -1
            If Array.IndexOf(Tag_Creator.TagTableTagName, Alarm.AlarmGrid.Rows(i).Cells(0).Value) = -1 Then
                Alarm.AlarmGrid.Rows.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists the project's scripts (*.vbs, *.css) as "project folder\name" with the DLL that runs
    ''' each (Script_Name_List / Script_Dll_List, read by RuntimeScreen_Client.script_run).
    ''' </summary>
    Friend Sub ScriptList_Yap()
        Dim klasor As String = Mid(OpenFileDialog1.FileName, 1, OpenFileDialog1.FileName.Length - 4)
        Script_Name_List = New String() {}
        Script_Dll_List = New String() {}
        For Each dosya As String In IO.Directory.GetFiles(klasor)
            If dosya.ToLower.EndsWith(".vbs") Or dosya.ToLower.EndsWith(".css") Then
                ReDim Preserve Script_Name_List(Script_Name_List.Length)
                ReDim Preserve Script_Dll_List(Script_Dll_List.Length)
                Script_Name_List(Script_Name_List.Length - 1) = klasor & "\" & IO.Path.GetFileNameWithoutExtension(dosya)
                Script_Dll_List(Script_Dll_List.Length - 1) = Script_Maks_Bul(Script_Name_List(Script_Name_List.Length - 1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The newest DLL of a script (path without extension): name.dll, or name.N.dll with the highest
    ''' N (ScriptWriter compiles to name.N.dll when name.dll is still loaded). name.dll when none exists.
    ''' </summary>
    Friend Function Script_Maks_Bul(ByVal ad As String) As String
        Dim ayrac As Integer = Math.Max(ad.LastIndexOf("\"), ad.LastIndexOf("/"))
        Dim klasor As String = Mid(ad, 1, ayrac + 1)
        Dim isim As String = ad.Substring(ayrac + 1)
        Dim sonuc As String = ad & ".dll"
        Dim maks As Integer = -1
        Try
            For Each dosya As String In IO.Directory.GetFiles(klasor)
                Dim fn As String = IO.Path.GetFileName(dosya)
                If fn.ToLower.StartsWith(isim.ToLower & ".") And fn.ToLower.EndsWith(".dll") Then
                    Dim n As Integer = -2
                    If fn.Length = isim.Length + 4 Then
                        n = 0
                    ElseIf IsNumeric(fn.Substring(isim.Length + 1, fn.Length - isim.Length - 5)) Then
                        n = CInt(fn.Substring(isim.Length + 1, fn.Length - isim.Length - 5))
                    End If
                    If n > maks Then
                        maks = n
                        sonuc = klasor & fn
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        Return sonuc
    End Function

    ''' <summary>
    ''' Writes Communication.rnt: the value of each tag with its name (value¶name¶ a line), read back
    ''' by profil_getir and Development_Click.
    ''' </summary>
    Friend Sub Communication_rnt_doldur()
        Dim objWriter As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(project_folder & "\Communication.rnt", False)
        For a As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
            objWriter.WriteLine(Tag_Creator.DataGridView1.Rows(a).Cells(3).Value & "¶" & Tag_Creator.DataGridView1.Rows(a).Cells(1).Value & "¶")
        Next
        objWriter.Close()
    End Sub

End Class
