' Project lifecycle for the main form: starting a new project, opening, saving, Save As, backup
' zips, copying for remote runtime and removing recipe files. new_ is the reset that the other
' paths go through: it offers a save through the Save button, closes the script writer, listeners,
' drivers and designer windows, and puts every grid and setting back to its default. Open calls
' new_ after the file dialog and then profil_getir. Save checks the name and calls
' ToolStripButton3Click, which closes the designers, calls profil_kaydet and then ziple. Shared
' state: kayıt_profil is the unsaved-changes flag, OpenFileDialog1.FileName holds the current
' project file and project_folder its folder.
Imports DralaLio.Screen
Imports System.IO
Imports OfficeOpenXml
Imports Ionic.Zip

Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without an As clause, so it returns Object; callers compare it with False. It
    ''' returns True once the reset has run.
    ''' </summary>
    Public Function new_()

        If kayıt_profil = True Then

            Select Case MsgBox("Project not saved! If you want to save press yes", MsgBoxStyle.YesNoCancel)

                ' MsgBox results: 6 is Yes (save through the Save button, then reset), 7 is No
                ' (reset without saving). 2 and 3 are Cancel and Abort, which keep the project and
                ' return False, as does a save that fails or is cancelled.
                Case 6

                    ToolStripButton3.PerformClick()
                    ' Only a save that went through clears kayıt_profil.
                    If kayıt_profil = True Then Return False

                Case 7

                Case 2, 3

                    Return False

            End Select

        End If

        ' From here on, a statement that raises an error is skipped and the reset carries on with
        ' the next one.
        On Error Resume Next

        ' Returning False here stops the reset before anything has been cleared.
        If ScriptWriterClose() = False Then


            Cursor.Current = Cursors.Default
            Return False


        End If

        ' Clear empties each list and TrimToSize also drops the capacity it had grown to.
        PlcInfoListArr.Clear()
        PlcInfoListArr.TrimToSize()
        PlcNameListArr.Clear()
        PlcNameListArr.TrimToSize()

        ' Empty arrays take the place of the old ones rather than Nothing, so code that reads
        ' their Length or loops over them sees zero items.
        ScriptRunType = New String() {}
        ScriptRunTypeVal = New Boolean() {}
        WaveList = New String() {}

        UserObjectTreeNode.Clear()
        UserObjectTreeNode.TrimToSize()

        ChartTagName.Clear()
        ChartTagName.TrimToSize()

        ChartSeriName.Clear()
        ChartSeriName.TrimToSize()

        ActiveXFromFileStr.Clear()
        ActiveXFromFileStr.TrimToSize()

        ActiveXFromFile.Clear()
        ActiveXFromFile.TrimToSize()

        ControlPanel.Disableden = True
        ControlPanel.ModbusDisableden = True
        ControlPanel.Red_Disableden = True
        DralaLioSession.tcpListener.Stop()


        ' The flag is set before this listener is stopped.
        HTTPSession.RuntimeKapandı = True
        HTTPSession.tcpListener.Stop()

        ScreenName = "Screen Not Open"

        LastValue = New Long() {}

        LastValueMinimum = New Long() {}

        LastValueTableName = New String() {}


        StTag_Alarm = 0


        ' While it is shown, the connection button is pressed through its own Click handler rather
        ' than repeating that handler's work here.
        If Connection_On.Visible = True Then

            Connection_On.PerformClick()

        End If

        If Connection_Off.Visible = True Then

            Connection_Off.Visible = False

        End If

        If Screen.Visible = True Then

            Screen.Close()

        End If

        If ScreenDesigner.Visible = True Then

            ScreenDesigner.Close()

        End If

        ' Cleared after the designers are closed: their closing writes the screen back and marks the
        ' project unsaved.
        kayıt_profil = False

        Tag_Creator.Visible = False
        ControlPanel.Visible = False
        Alarm.Visible = False

        ' Each protocol driver is disconnected and the Cycle timer switched off before the trees
        ' and grids that list their servers and tags are emptied.
        Tag_Creator.DisconnectAllServers()
        Tag_Creator.MpiDisconnect()
        Tag_Creator.RtuDisconnect()
        Tag_Creator.PpiDisconnect()
        Tag_Creator.RtuSlvDisconnect()
        Tag_Creator.ProfinetDisconnect()
        Tag_Creator.HostlinkDisconnect()
        Tag_Creator.MewtocolDisconnect()
        Tag_Creator.Cycle.Enabled = False


        ' Each SplitContainer's right panel and its matching TreeView are cleared as a pair.
        Tag_Creator.SplitContainer1.Panel2.Controls.Clear()
        Tag_Creator.TreeView4.Nodes.Clear()

        Tag_Creator.SplitContainer5.Panel2.Controls.Clear()
        Tag_Creator.TreeView2.Nodes.Clear()

        Tag_Creator.SplitContainer6.Panel2.Controls.Clear()
        Tag_Creator.TreeView3.Nodes.Clear()

        Tag_Creator.SplitContainer7.Panel2.Controls.Clear()
        Tag_Creator.TreeView5.Nodes.Clear()

        Tag_Creator.SplitContainer8.Panel2.Controls.Clear()
        Tag_Creator.TreeView6.Nodes.Clear()

        Tag_Creator.SplitContainer9.Panel2.Controls.Clear()
        Tag_Creator.TreeView7.Nodes.Clear()

        Tag_Creator.SplitContainer10.Panel2.Controls.Clear()
        Tag_Creator.TreeView8.Nodes.Clear()

        Tag_Creator.DataGridView1.Rows.Clear()

        Tag_Creator.OPC_TO_WIN_Grid.Rows.Clear()

        Tag_Creator.ServerView.Nodes.Clear()
        Tag_Creator.ItemView.Items.Clear()
        Tag_Creator.TreeView1.Nodes.Clear()

        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()

        TSDatagrid.Rows.Clear()


        ' Called only after every tag grid and tree above has been emptied.
        Tag_Creator.tag_say()

        Runtime.Visible = False
        Development.Visible = True
        ToolStripDropDownButton2.Visible = True

        ' Puts ControlPanel's settings back to the values of an empty project.
        With ControlPanel

            .CheckBox15.Visible = False
            .CheckBox18.Visible = False
            .CheckBox1.Checked = False
            .CheckBox16.Checked = False
            .CheckBox16.Checked = False

            .ScheduleGrid.Rows.Clear()
            .DataGridView2.Rows.Clear()
            .DataGridView1.Rows.Clear()
            ' A single row is added back for the built-in Administrator user, and its cells 0 and
            ' 2 are made read-only so that they cannot be edited.
            .DataGridView1.Rows.Add()

            .DataGridView1.Rows(0).Cells(0).Value = "Administrator"
            .DataGridView1.Rows(0).Cells(2).Value = "10"
            .DataGridView1.Rows(0).Cells(0).ReadOnly = True
            .DataGridView1.Rows(0).Cells(2).ReadOnly = True

            .ComboBox1.SelectedItem = "NotSet"
            .ComboBox2.SelectedItem = "NotSet"
            .ComboBox3.SelectedItem = "NotSet"
            .ComboBox4.SelectedItem = "NotSet"
            .ComboBox5.SelectedItem = "NotSet"
            .ComboBox6.SelectedItem = "NotSet"
            .ComboBox7.SelectedItem = "NotSet"
            .ComboBox8.SelectedItem = "NotSet"

            ' Runs before the SQL controls below are reset.
            .SQL_Conn_Param_get()


            'SQL KONTROL
            .Button32.Enabled = False
            .ComboBox10.Items.Clear()
            .ComboBox10.Text = ""
            .NumericUpDown5.Value = 1000000
            .NumericUpDown20.Value = 3650
            .NumericUpDown3.Value = 10
            .NumericUpDown4.Value = 1000
            .NumericUpDown7.Value = 500
            .NumericUpDown6.Value = 2000
            .NumericUpDown19.Value = 1
            .DataGridView3.Rows.Clear()
            .CheckBox3.Checked = False

            .IpComboBox.Items.Clear()
            .IpComboBox.Items.Add("127.0.0.1")

            .ModbusIpComboBox.Items.Clear()
            .ModbusIpComboBox.Items.Add("127.0.0.1")

            .TextBox2.Text = "127.0.0.1"
            .TextBox3.Text = "Connection Status"

            .CheckBox19.Checked = False
            .NumericUpDown1.Value = 8000
            .NumericUpDown2.Value = 8000

            .RadioButton2.Checked = False
            .RadioButton3.Checked = False
            .RadioButton4.Checked = False
            .RadioButton1.Checked = True

            .CheckBox4.Checked = False
            .TextBox12.Text = ""

            .ComboBox14.Items.Clear()
            .ComboBox15.Items.Clear()

            .TextBox15.Text = ""
            .TextBox11.Text = ""
            .TextBox10.Text = "Test Message..."
            .NumericUpDown10.Value = 25
            .NumericUpDown11.Value = 500

            .TextBox14.Text = ""
            .TextBox13.Text = ""

            .CheckBox5.Checked = False
            .TextBox19.Text = ""
            .TextBox18.Text = ""
            .TextBox17.Text = ""
            .TextBox16.Text = "Test Message..."
            .GsmScriptRadio.Checked = False
            .GsmRadio.Checked = True


            .DataGridView4.Rows.Clear()
            .DataGridView5.Rows.Clear()

            .Panel2.Controls.Clear()
            .Panel2.BackgroundImage = Nothing
            .Panel2.Height = 200
            .Panel2.Width = 300

            .TemplateCombo.Items.Clear()
            .SelectTemplate.Items.Clear()
            .TempCrossReferance.Items.Clear()
            .FolderBrowserDialog1.SelectedPath = ""
            .ReportDatagrid.Rows.Clear()

            .clear_report()

            .ReportTemplate.Items.Clear()
            .ButtonDel.Enabled = False

            .RunTimeClsNuUpDown.Value = 0
            .RunTimeOpenNuUpDown.Value = 0
            .NumericUpDown12.Value = 8001
            .NumericUpDown13.Value = 2000

            .TextBox1.Text = "DralaLio Scada"

            .DataGridView9.Rows.Clear()

            'BarcodeReader Clear
            .CheckBox12.Checked = False
            .BarcodeReaderGrid.Rows.Clear()
            .BarcodeReaderTempCombo.Items.Clear()
            .ComboBox20.Text = "None"
            .ComboBox21.Text = "9600"
            .NumericUpDown15.Value = 1
            .NumericUpDown14.Value = 8
            .ComboBox19.Text = "None"
            .ComboBox23.Text = "Default"

            .CheckBox10.Checked = False
            .TextBox23.Text = ""
            .NumericUpDown18.Value = 0
            .NumericUpDown16.Value = 600
            .NumericUpDown17.Value = 13

            .SQLTimout.Value = 30

            .SqlTableDataGrid.Rows.Clear()

            .CheckBox13.Checked = False
            .CheckBox14.Checked = True

            .EnbRedCheckBox.Checked = False

            .RedPartIpTxtB.Text = "192.168.0.10"
            .RedPartPortNm.Value = 8002
            .RedLocPortNm.Value = 8003
            .RedPartTmOutNm.Value = 2000
            .RedPartPokeTimeNm.Value = 1
            .RedPartFailCntNm.Value = 5

            .RedComDtRdBt.Checked = True
            .RedPartDtSrvName.Text = "192.168.0.10\DRALALIO,1433"
            .RedPartDtSrvUser.Text = "sa"
            .RedPartDtSrvPass.Text = "<password>"
            .RedPartDtSrvTmOutNm.Value = 30
            .RedPartDtName.Text = "Redundant_Database_Name"

            .VerifyResultGrBox.Controls.Clear()

            ' Called last, after every ControlPanel control has its default.
            .doldur(False)

        End With

        With Alarm
            .AlarmGrid.Rows.Clear()
            .ComboBox1.Items.Clear()
            .CheckBox1.Checked = False
            .CheckBox2.Checked = False
            .CheckBox3.Checked = False
            .NumericUpDown1.Value = 85
        End With
        ' With no file name left, a later Save takes the Save As route in ToolStripButton3Click.
        OpenFileDialog1.FileName = ""

        Me.Text = "DralaLio New Project"

        ' Toolbar buttons are switched on again for the empty project.
        ToolStripButtonBackup.Enabled = True
        CreateShortcut.Enabled = True
        ToolStripButton3.Enabled = True
        ToolStripButton4.Enabled = True
        ToolStripButton9.Enabled = True
        ToolStripButton6.Enabled = True
        ToolStripButton8.Enabled = True
        ToolStripDropDownButton2.Enabled = True

        Return True

    End Function

    ''' <summary>
    ''' Open: makes the same unsaved-project offer as new_, then loads the chosen file.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        If kayıt_profil = True Then

            Select Case MsgBox("Project not saved! If you want to save press yes", MsgBoxStyle.YesNoCancel)

                Case 6

                    ToolStripButton3.PerformClick()
                    ' A save that failed or was cancelled keeps the open project.
                    If kayıt_profil = True Then Exit Sub

                Case 7

                Case 2, 3

                    Exit Sub

            End Select

        End If

        ' The old path and flag are kept so that, when new_ refuses to reset, the open project is
        ' left as it was.
        Dim EskiYol As String = OpenFileDialog1.FileName
        Dim EskiKayit As Boolean = kayıt_profil

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The flag is cleared so that new_ does not ask about saving a second time; the user
            ' has already answered above.
            kayıt_profil = False
            ' Copied first because new_ empties OpenFileDialog1.FileName.
            Dim DosyaYolu As String = OpenFileDialog1.FileName
            If new_() = False Then
                OpenFileDialog1.FileName = EskiYol
                kayıt_profil = EskiKayit
                Exit Sub
            End If
            OpenFileDialog1.FileName = DosyaYolu
            profil_getir(OpenFileDialog1.FileName)
            Development.Visible = True
            Runtime.Visible = False

            If SQL_Connection() = False Then
            End If

        End If

    End Sub

    ''' <summary>
    ''' Save button. With no project file yet, the name is an empty string, which splits into a
    ''' single part and passes the check, so ToolStripButton3Click goes on to Save As.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        If ProjeNameKontrol(OpenFileDialog1.FileName) = False Then

            MessageBox.Show("Project name not accept dot character.", "Invalid project name!")

            Exit Sub

        End If

        ToolStripButton3Click(False)

    End Sub


    ''' <summary>
    ''' Declared without an As clause, so it returns Object. It returns True after a save; when
    ''' zipyok is True, the backup zip is skipped.
    ''' </summary>
    Public Function ToolStripButton3Click(zipyok As Boolean)

        ' The designers are closed first so that what they hold is written into the project before
        ' profil_kaydet runs.
        If Screen.Visible = True Then

            Screen.Close()

        End If

        If ScreenDesigner.Visible = True Then

            ScreenDesigner.Close()

        End If

        ' A project with no file yet goes to Save As through its button. This method then returns
        ' False, whatever Save As did, so new_ reads kayıt_profil to learn the outcome.
        If OpenFileDialog1.FileName = "" Then


            ToolStripButton4.PerformClick()
            Return False

        End If

        If profil_kaydet(OpenFileDialog1.FileName) = False Then

            MsgBox("Project Cannot Save!")

            Return False

        End If

        If zipyok = True Then

            Return True

        End If

        ' The wait cursor is shown only while the backup zip is written.
        Cursor.Current = Cursors.WaitCursor()

        ziple()

        Cursor.Current = Cursors.Default()

        Return True

    End Function


    ''' <summary>
    ''' Backup to a zip file the user picks, with the same contents as ziple.
    ''' </summary>
    Private Sub ToolStripButtonBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonBackup.Click

        SaveFileDialog1.Filter = "Zip files (*.zip)|*.zip"

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Any error from here jumps to err_, which shows its description.
            On Error GoTo err_

            Dim sFileName As String = SaveFileDialog1.FileName

            Using zip As ZipFile = New ZipFile()

                zip.UseUnicodeAsNecessary = True

                Dim yeni_selected() As String

                ' Only subfolders whose names start with "ActiveX_" are packed. Each one goes in
                ' under the project folder's own name, taken from the second-to-last path part.
                For Each dir As String In My.Computer.FileSystem.GetDirectories(project_folder)

                    yeni_selected = Split(dir, IO.Path.DirectorySeparatorChar)

                    If yeni_selected(yeni_selected.Length - 1).StartsWith("ActiveX_") Then

                        zip.AddDirectory(project_folder + "\" + yeni_selected(yeni_selected.Length - 1), yeni_selected(yeni_selected.Length - 2) + "\" + yeni_selected(yeni_selected.Length - 1))

                    End If

                Next

                ' Only files directly in project_folder are listed, so subfolders such as Backup
                ' or RemoteRuntime are not packed.
                Dim fileEntries As String() = System.IO.Directory.GetFiles(project_folder)

                ' The project file goes to the root of the zip.
                zip.AddFile(OpenFileDialog1.FileName, "")
                ' The last path part with its last four characters dropped gives the folder name
                ' inside the zip; for example, "C:\P\Plant.spr" gives "Plant".
                Dim yeni_selected_ As String() = Split(OpenFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
                yeni_selected_(0) = yeni_selected_(yeni_selected_.Length - 1)
                yeni_selected_(0) = Mid$(yeni_selected_(0), 1, yeni_selected_(0).Length - 4)

                For Each Filee As String In fileEntries

                    zip.AddFile(Filee, yeni_selected_(0))

                Next

                zip.Save(sFileName)

            End Using

            Exit Sub

err_:

            MessageBox.Show(Err.Description, "Backup error!")

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' CheckBox2 is enabled only while MeCloseFlag is False, and nothing here disables it again.
    ''' </summary>
    Private Sub CreateShortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateShortcut.Click
        If Tag_Creator.MeCloseFlag = False Then

            CreateShortcutDialog.CheckBox2.Enabled = True

        End If
        CreateShortcutDialog.ShowDialog()
    End Sub


    ''' <summary>
    ''' Writes a zip backup of the project into project_folder\Backup. It is called after each Save
    ''' that does not skip the zip.
    ''' </summary>
    Public Sub ziple()

        On Error GoTo err_

        If System.IO.Directory.Exists(project_folder + "\Backup") = False Then

            MkDir(project_folder + "\Backup")

        End If

        ' If the folder still does not exist after MkDir, the method leaves without a message.
        If System.IO.Directory.Exists(project_folder + "\Backup") = False Then

            Exit Sub

        End If

        ' The name is day.month.year hour.minute.second, built with no zero padding.
        Dim ZipToUnzip As String = project_folder + "\Backup\" & Now.Day & "." & Now.Month & "." & Now.Year & " " & Now.Hour & "." & Now.Minute & "." & Now.Second & ".zip"

        Using zip As ZipFile = New ZipFile()

            zip.UseUnicodeAsNecessary = True

            Dim yeni_selected() As String

            ' Backup does not start with "ActiveX_" and is not a top-level file, so earlier zips
            ' are never packed into a new one.
            For Each dir As String In My.Computer.FileSystem.GetDirectories(project_folder)

                yeni_selected = Split(dir, IO.Path.DirectorySeparatorChar)

                If yeni_selected(yeni_selected.Length - 1).StartsWith("ActiveX_") Then

                    zip.AddDirectory(project_folder + "\" + yeni_selected(yeni_selected.Length - 1), yeni_selected(yeni_selected.Length - 2) + "\" + yeni_selected(yeni_selected.Length - 1))

                End If

            Next

            Dim fileEntries As String() = System.IO.Directory.GetFiles(project_folder)
            zip.AddFile(OpenFileDialog1.FileName, "")
            Dim yeni_selected_ As String() = Split(OpenFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
            yeni_selected_(0) = yeni_selected_(yeni_selected_.Length - 1)
            yeni_selected_(0) = Mid$(yeni_selected_(0), 1, yeni_selected_(0).Length - 4)

            For Each Filee As String In fileEntries

                zip.AddFile(Filee, yeni_selected_(0))

            Next

            zip.Save(ZipToUnzip)

        End Using

        Exit Sub

err_:

        MessageBox.Show(Err.Description, "Backup error!")

    End Sub

    ''' <summary>
    ''' Copies the project's top-level files and its ActiveX_ folders into
    ''' project_folder\RemoteRuntime.
    ''' </summary>
    Public Sub runtime_kaydet()

        On Error GoTo err_

        If System.IO.Directory.Exists(project_folder + "\RemoteRuntime") = False Then

            MkDir(project_folder + "\RemoteRuntime")

        End If

        ' If the folder could not be created, the method leaves without a message.
        If System.IO.Directory.Exists(project_folder + "\RemoteRuntime") = False Then

            Exit Sub

        End If

        Dim runFilePath As String
        Dim runName As String

        ' Top-level files are copied with overwrite. An error ends the copy with a message, and
        ' files already copied stay in place.
        For Each FilePath As String In Directory.GetFiles(project_folder)

            runFilePath = System.IO.Path.Combine(project_folder + "\RemoteRuntime", System.IO.Path.GetFileName(FilePath))

            System.IO.File.Copy(FilePath, runFilePath, True)

        Next


        ' Each ActiveX_ folder is copied whole, overwriting what is there. RemoteRuntime and
        ' Backup do not match the prefix, so the copy never goes into itself.
        For Each dir As String In My.Computer.FileSystem.GetDirectories(project_folder)

            runName = System.IO.Path.GetFileName(dir)

            If runName.StartsWith("ActiveX_") Then

                My.Computer.FileSystem.CopyDirectory(dir, System.IO.Path.Combine(project_folder + "\RemoteRuntime", runName), True)

            End If

        Next


        Exit Sub

err_:

        MessageBox.Show(Err.Description, "Runtime copy error!")

    End Sub


    ''' <summary>
    ''' Save As button: sql_table_getir(False) runs only after SaveAs has returned True.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        If SaveAs(False) = False Then

            MsgBox("Project save failed!")

            Exit Sub

        End If

        ControlPanel.sql_table_getir(False)

    End Sub

    ''' <summary>
    ''' New project: new_ asks to save the open one and clears everything.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        new_()
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        ' Opens the project wizard as a modal dialog.
        ProjectWizard.ShowDialog()
    End Sub

    ''' <summary>
    ''' Save As: asks for the new project file, copies the files of the open project folder into the
    ''' new one, names the project's database after the project and creates it when it is missing
    ''' (the project is then usable on another computer), and saves the project there.
    ''' False when cancelled or when anything fails. baglantiHatasi: called because the database
    ''' could not be opened.
    ''' </summary>
    Public Function SaveAs(ByVal baglantiHatasi As Boolean) As Boolean
        ' A cancelled dialog returns False before anything is copied or changed.
        SaveFileDialog1.Filter = "DralaLio files (*.spr)|*.spr"
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False
        If ProjeNameKontrol(SaveFileDialog1.FileName) = False Then
            MessageBox.Show("Project name not accept dot character.", "Invalid project name!")
            Return False
        End If
        Try
            Dim yeni As String = SaveFileDialog1.FileName
            ' The target file path without its last four characters is the new project folder; for
            ' example, "D:\X\Line2.spr" gives "D:\X\Line2".
            Dim yeni_klasor As String = Mid(yeni, 1, yeni.Length - 4)
            ' Files are copied only when a project is open, its folder is known and the target
            ' differs. With overwrite set to True, the copy merges into a folder that already
            ' exists.
            If OpenFileDialog1.FileName <> "" And project_folder <> "" And project_folder <> yeni_klasor Then
                If System.IO.Directory.Exists(project_folder) Then
                    My.Computer.FileSystem.CopyDirectory(project_folder, yeni_klasor, True)
                End If
            End If
            ' The last part of the new folder path is used as the database name; for example,
            ' "D:\X\Line2" gives "Line2".
            Dim ad() As String = Split(yeni_klasor.Replace("/", "\"), "\")
            ' Server, user and password come from ControlPanel's text boxes. No database is named,
            ' so the login's default database is used.
            Dim cn As New SqlClient.SqlConnection("Server=" & ControlPanel.TextBox6.Text & ";uid=" & ControlPanel.TextBox8.Text & ";pwd=" & ControlPanel.TextBox7.Text)
            Dim varmi As Object = Nothing
            Try
                cn.Open()
                ' DB_ID returns NULL when no database of that name exists. The name is passed as a
                ' parameter, not joined into the SQL text.
                Dim cmd As New SqlClient.SqlCommand("SELECT DB_ID(@ad)", cn)
                cmd.Parameters.AddWithValue("@ad", ad(ad.Length - 1))
                varmi = cmd.ExecuteScalar()
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                cn.Close()
            End Try
            If varmi Is Nothing OrElse IsDBNull(varmi) Then
                ' A failed creation stops Save As only when baglantiHatasi is True; otherwise the
                ' save goes on.
                If ControlPanel.CreateDataBase(ad(ad.Length - 1)) = False And baglantiHatasi Then Return False
            Else
                ' An existing database of that name is selected in ComboBox10.
                ControlPanel.ComboBox10.Text = ad(ad.Length - 1)
            End If
            ' The new path becomes the current project before saving, and True skips the backup
            ' zip.
            OpenFileDialog1.FileName = yeni
            Return ToolStripButton3Click(True)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Declared without an As clause, so it returns Object. A name passes when its last path part
    ''' has at most one dot: "Plant.spr" splits into 2 parts and passes, "Plant.v2.spr" into 3 parts
    ''' and fails, and "Plant" into 1 part and passes. Any error returns False.
    ''' </summary>
    Public Function ProjeNameKontrol(ByVal Name As String)

        On Error GoTo err_

        Dim t As String() = Split(Name.Replace("/", "\"), "\")
        Dim c As String() = Split(t(t.Length - 1), ".")

        If c.Length > 2 Then

            Return False

        Else

            Return True

        End If

        Exit Function

err_:

        Return False

    End Function
    ''' <summary>
    ''' Removes the project's .ctg and .rcp files when no row of DataGridView2 refers to a recipe.
    ''' </summary>
    Private Sub Recete_Temizle()

        ' A delete that fails is skipped, and the loop moves on to the next file.
        On Error Resume Next

        Dim s As Integer
        Dim flag As Boolean

        ' Any row whose column 1 starts with "Recipe" counts as a use, and all files are kept.
        For s = 0 To DataGridView2.RowCount - 1

            If Convert.ToString(DataGridView2.Rows(s).Cells(1).Value).StartsWith("Recipe") Then

                Exit Sub

            End If


        Next

        Dim Sdosya As String

        ' Only files directly in project_folder are checked. When none match, no question is
        ' asked.
        Dim dizi As String() = Directory.GetFiles(project_folder)

        For Each Sdosya In dizi

            If Sdosya.EndsWith(".ctg") Or Sdosya.EndsWith(".rcp") Then

                ' The user is asked once, at the first matching file. Yes deletes it and every
                ' later match without asking again; No stops and keeps them all.
                If flag = False Then

                    If MsgBox("Unused recipe file found! Are you want to remove recipe file?", MsgBoxStyle.YesNo) = 6 Then

                        File.Delete(Sdosya)

                        flag = True

                    Else

                        Exit Sub

                    End If

                Else

                    File.Delete(Sdosya)

                End If

            End If

        Next

    End Sub


End Class
