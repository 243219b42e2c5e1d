Imports System.Text
Imports System.Net.Sockets
Imports System.Security.Permissions
Imports System.IO
Imports System.Runtime.InteropServices


Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the control panel's handlers for several settings pages. These cover serial barcode
    ''' reader templates, the SQL connection fields kept in the "Ayarlar" setting, checks against
    ''' the redundant partner and pulling its values, restarts of the tag server and Modbus TCP
    ''' slave, and a table that maps tags on remote servers onto local client tags.
    ''' BarcodeReaderTempSave writes templates into BarcodeReaderGrid, and BarcodeReader_Runtime
    ''' reads them back into hidden reader controls. BarcodeReader_Close disposes only the first
    ''' container it finds, so each Runtime call pairs with one Close. Partner work runs
    ''' RedundantConnect, then RedTcp_BackWorker_DoWork on a worker, then
    ''' RedTcp_BackWorker_RunWorkerCompleted, while the modal prog_form blocks the caller. The flags
    ''' blok_enable and getirblok silence change handlers while the code fills controls itself.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' With no template chosen in the combo, the work is handed to ToolStripButton2's click
            ' handler instead.
            If BarcodeReaderTempCombo.SelectedIndex = -1 Then
                ToolStripButton2.PerformClick()
                Exit Sub
            End If

            ' Deletes the existing row for this template name so that the save below replaces it.
            ' Exit For is required because the loop bound was fixed at the start and the rows
            ' shift once one is removed.
            For i = 0 To BarcodeReaderGrid.RowCount - 1
                If BarcodeReaderGrid.Rows(i).Cells(0).Value = BarcodeReaderTempCombo.SelectedItem Then
                    BarcodeReaderGrid.Rows.Remove(BarcodeReaderGrid.Rows(i))
                    Exit For
                End If
            Next
            BarcodeReaderTempSave(BarcodeReaderTempCombo.SelectedItem)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that every serial field is filled and that the read tag exists in
    ''' Tag_Creator.TagTableTagName. It then appends a row (template name, settings string, tag
    ''' name) to BarcodeReaderGrid. Each failed check shows a message and adds nothing.
    ''' </summary>
    Sub BarcodeReaderTempSave(ByVal Temp_Adi As String)
        Try
            If ComboBox22.Text = "" Then
                MsgBox("Comport not select !")
                Exit Sub
            End If
            If ComboBox21.Text = "" Then
                MsgBox("Baudrate not select !")
                Exit Sub
            End If
            If ComboBox20.Text = "" Then
                MsgBox("Parity not select !")
                Exit Sub
            End If
            If ComboBox19.Text = "" Then
                MsgBox("Handshake not select !")
                Exit Sub
            End If
            If ComboBox23.Text = "" Then
                MsgBox("Text encoding not select !")
                Exit Sub
            End If

            ' Array.IndexOf gives -1 when the text in the tag combo is not an exact entry in the
            ' tag name table, so a typed or stale name is rejected here.
            Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, (BarcodeTag.Text))
            If index = -1 Then
                MsgBox("Read value tag not select !")
                Exit Sub
            End If

            ' The settings are joined with ";" in a fixed order of 11 fields:
            ' port;baud;parity;handshake;NumericUpDown14;NumericUpDown15;encoding;NumericUpDown17;scan
            ' flag;scan start;scan end. BarcodeReader_Runtime hands this text unchanged to the
            ' reader as Port_Set, so the order must match whatever reads Port_Set. The Boolean is
            ' written as "True" or "False".
            Dim templine As String
            templine = ComboBox22.Text
            templine = templine & ";" & ComboBox21.Text
            templine = templine & ";" & ComboBox20.Text
            templine = templine & ";" & ComboBox19.Text
            templine = templine & ";" & NumericUpDown14.Value
            templine = templine & ";" & NumericUpDown15.Value
            templine = templine & ";" & ComboBox23.Text
            templine = templine & ";" & NumericUpDown17.Value

            templine = templine & ";" & CheckBox10.Checked 'data scan check
            templine = templine & ";" & NumericUpDown18.Value 'data scan start
            templine = templine & ";" & NumericUpDown16.Value 'data scan end

            Me.BarcodeReaderGrid.Rows.Add(Temp_Adi, templine, BarcodeTag.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The scan start and end inputs and their labels are usable only while data scanning is
    ''' checked, which matches the scan flag stored in the template string.
    ''' </summary>
    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked Then
            Label80.Enabled = True
            Label81.Enabled = True
            NumericUpDown18.Enabled = True
            NumericUpDown16.Enabled = True
            Exit Sub
        End If
        Label80.Enabled = False
        Label81.Enabled = False
        NumericUpDown18.Enabled = False
        NumericUpDown16.Enabled = False
    End Sub

  
    ''' <summary>
    ''' Builds one container GroupBox named "BarcodeGroupbox" inside GroupBox21, then creates a
    ''' hidden, started reader for each template row. BarcodeReader_Close later finds the container
    ''' by that name.
    ''' </summary>
    Friend Sub BarcodeReader_Runtime()

        Dim GroupBox_gecici As New GroupBox
        GroupBox_gecici.Name = "BarcodeGroupbox"
        Me.GroupBox21.Controls.Add(GroupBox_gecici)

        For i = 0 To BarcodeReaderGrid.RowCount - 1
            ' The licence test sits inside the loop, so the message appears once at the first row
            ' and no readers are created. With an empty grid, no message is shown at all.
            If AnaSayfa.Professional = False Then
                MsgBox("You have not professional license! You can not using Barcode reader.")
                Exit For
            End If
            Dim gecici_new As New BCodeReader.BarCodeReader
            gecici_new.Name = "BarcodeReader_Run_" & i
            gecici_new.Template_Name = BarcodeReaderGrid.Rows(i).Cells(0).Value
            gecici_new.Port_Set = BarcodeReaderGrid.Rows(i).Cells(1).Value
            ' If the row's tag name is no longer in the tag table, the reader is still created and
            ' started, but no ReadBarcode_ handler is attached, so its reads reach nothing.
            Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, (BarcodeReaderGrid.Rows(i).Cells(2).Value))
            If index > -1 Then
                gecici_new.Tag_Index = index
                AddHandler gecici_new.ReadBarcode_, AddressOf BarcodeReader_ReadValue_
            End If
            GroupBox_gecici.Controls.Add(gecici_new)
            gecici_new.Visible = False
            gecici_new.Start()
        Next
    End Sub
    ''' <summary>
    ''' Forwards a read to the runtime screen. The UInt32 tag id goes through CInt, so the ids come
    ''' from Array.IndexOf positions, which always fit.
    ''' </summary>
    Private Sub BarcodeReader_ReadValue_(ByVal sender As Object, ByVal TagId As UInt32, ByVal Value As String)
        RuntimeScreen.val_gir(CInt(TagId), Value, "")
    End Sub

    ''' <summary>
    ''' Disposing the container also disposes the reader controls it holds, as WinForms does for
    ''' child controls. Exit For stops after the first match, so only one container is removed per
    ''' call.
    ''' </summary>
    Friend Sub BarcodeReader_Close()
        For Each ctrl As Control In GroupBox21.Controls
            If ctrl.Name.StartsWith("BarcodeGroupbox") = True Then
                ctrl.Dispose()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the drop-down list on a click anywhere in the box. The handlers that follow do the
    ''' same for the tag and report combos.
    ''' </summary>
    Private Sub ComboBox8_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox8.MouseClick
        ComboBox8.DroppedDown = True
    End Sub

    Private Sub BarcodeTag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BarcodeTag.MouseClick
        BarcodeTag.DroppedDown = True
    End Sub

    Private Sub Report_StartTag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Report_StartTag.MouseClick
        Report_StartTag.DroppedDown = True
    End Sub

    Private Sub Report_comp_start_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Report_comp_start.MouseClick
        Report_comp_start.DroppedDown = True
    End Sub

    Private Sub Report_EndTag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Report_EndTag.MouseClick
        Report_EndTag.DroppedDown = True
    End Sub

    Private Sub Report_compEnd_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Report_compEnd.MouseClick
        Report_compEnd.DroppedDown = True
    End Sub

    Private Sub ReportComBox_L1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_L1.MouseClick
        ReportComBox_L1.DroppedDown = True
    End Sub

    Private Sub ReportComBox_L2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_L2.MouseClick
        ReportComBox_L2.DroppedDown = True
    End Sub

    Private Sub ReportComBox_L3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_L3.MouseClick
        ReportComBox_L3.DroppedDown = True
    End Sub

    Private Sub ReportComBox_L4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_L4.MouseClick
        ReportComBox_L4.DroppedDown = True
    End Sub

    Private Sub ReportComBox_L5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_L5.MouseClick
        ReportComBox_L5.DroppedDown = True
    End Sub

    Private Sub ReportComBox_R1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_R1.MouseClick
        ReportComBox_R1.DroppedDown = True
    End Sub

    Private Sub ReportComBox_R2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_R2.MouseClick
        ReportComBox_R2.DroppedDown = True
    End Sub

    Private Sub ReportComBox_R3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_R3.MouseClick
        ReportComBox_R3.DroppedDown = True
    End Sub

    Private Sub ReportComBox_R4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_R4.MouseClick
        ReportComBox_R4.DroppedDown = True
    End Sub

    Private Sub ReportComBox_R5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ReportComBox_R5.MouseClick
        ReportComBox_R5.DroppedDown = True
    End Sub


    ''' <summary>
    ''' Opens the script editor on the project's SMS script. If that file is missing, it is first
    ''' copied from SmsDefault.vbs in the startup folder. Button29 is disabled while the modal
    ''' editor is open.
    ''' </summary>
    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        Dim script_acici As New ScriptWriter
        Dim dosya_iismi As String = AnaSayfa.project_folder & "\SmsSenderScript.vbs"
        If My.Computer.FileSystem.FileExists(dosya_iismi) = False Then
            Dim defsmsaddres As String = IO.Path.Combine(Application.StartupPath, "SmsDefault.vbs")
            System.IO.File.Copy(defsmsaddres, dosya_iismi)
        End If
        script_acici.StartTip = 1
        script_acici.OpenFileDialog1.FileName = dosya_iismi
        Button29.Enabled = False
        script_acici.ShowDialog()
        Button29.Enabled = True
    End Sub

    ''' <summary>
    ''' Sums one term per character and compares the total with str3, which VB converts for the
    ''' comparison. For example, "A" (code 65): 65&lt;&lt;3 = 520, /2 = 260, 260*260*1 = 67600,
    ''' minus 1111 = 66489, so "A" passes only with str3 = "66489". Any runtime error jumps to Hata
    ''' and returns False. That includes an Integer overflow in tmp*tmp*k on long strings, and a
    ''' negative running total pushed into the ULong.
    ''' </summary>
    Friend Function Barcode2(ByVal str2 As String, ByVal str3 As String)
        On Error GoTo Hata
        Dim k As Integer
        Dim tmp As Integer
        Dim daha As String
        Dim toplam As ULong
        Dim str As String = ""
        For k = 1 To str2.Length
            tmp = Asc(Mid(str2, k, 1))
            tmp = tmp << 3
            tmp = tmp / 2
            tmp = tmp * tmp * k
            tmp = tmp - 1111
            daha = tmp
            toplam = toplam + daha
        Next

        If str3 = toplam Then
            Return True
        Else
            MsgBox("Unknow error from Velranix")
            Return False
        End If
Hata:
        MsgBox("Unknow error from Velranix.")
        Return False
    End Function

    ''' <summary>
    ''' Button32 saves the server, password and user text boxes through SetDefaultSettings.
    ''' </summary>
    Private Sub Button32_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button32.Click
        SetDefaultSettings()
    End Sub
    ''' <summary>
    ''' Rewrites entries 5 to 7 of the "¶"-separated "Ayarlar" setting: 5 is the server (TextBox6),
    ''' 6 the password (TextBox7), 7 the user (TextBox8). All other entries are kept. If anything
    ''' throws, nothing is saved and the three boxes get their default values.
    ''' </summary>
    Friend Sub SetDefaultSettings()
        Try
            Dim Ayarlar() As String = Split(AnaSayfa.GetMySettings("Ayarlar"), "¶")
            ' Pads a short setting to 8 entries so that indexes 5 to 7 exist. For example, "a¶b"
            ' becomes 8 slots, and slots 2 to 4 are Nothing, which join as empty text.
            If Ayarlar.Length < 8 Then ReDim Preserve Ayarlar(7)
            Ayarlar(5) = TextBox6.Text
            Ayarlar(6) = TextBox7.Text
            Ayarlar(7) = TextBox8.Text
            Dim temp_deger As String = ""
            Dim i As Integer
            ' The loop stops one before the end. After a VB For loop finishes, i is one past its
            ' bound, which here is the last index, so the last entry is appended without a
            ' trailing "¶".
            For i = 0 To Ayarlar.Count - 2
                temp_deger &= Ayarlar(i) & "¶"
            Next
            temp_deger &= Ayarlar(i)
            AnaSayfa.MySettingsSave("Ayarlar", temp_deger)
        Catch ex As Exception
            TextBox6.Text = "(local)\DRALALIO"
            TextBox8.Text = "sa"
            TextBox7.Text = "<sa-password>"
        End Try
    End Sub

    ''' <summary>
    ''' Loads the server, password and user boxes from entries 5 to 7 of "Ayarlar", or uses defaults
    ''' when entry 5 is empty or the setting has fewer entries (the index throws into the Catch).
    ''' blok_enable is True for the whole load, so the TextChanged handlers below leave Button32
    ''' alone.
    ''' </summary>
    Friend Sub SQL_Conn_Param_get()
        blok_enable = True
        Try
            Dim Ayarlar() As String = Split(AnaSayfa.GetMySettings("Ayarlar"), "¶")
            If Ayarlar(5) = "" Then
                TextBox6.Text = "(local)\DRALALIO"
                TextBox8.Text = "sa"
                TextBox7.Text = "<sa-password>"
            Else
                TextBox6.Text = Ayarlar(5)
                TextBox7.Text = Ayarlar(6)
                TextBox8.Text = Ayarlar(7)
            End If
        Catch ex As Exception
            TextBox6.Text = "(local)\DRALALIO"
            TextBox8.Text = "sa"
            TextBox7.Text = "<sa-password>"
        End Try
        blok_enable = False
    End Sub

    ''' <summary>
    ''' Any edit made outside SQL_Conn_Param_get disables Button32. The same rule applies to the two
    ''' handlers that follow.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If blok_enable = False Then
            Button32.Enabled = False
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If blok_enable = False Then
            Button32.Enabled = False
        End If
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        If blok_enable = False Then
            Button32.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen .lic file as a .NET assembly and creates the named type. It calls that
    ''' type's "Oldu" method, then copies the type's public field Str2 into TextBox4. If the type is
    ''' absent, CreateInstance yields Nothing and the GetType call throws, which lands in the Catch
    ''' message.
    ''' </summary>
    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Dim lisansDialog As New OpenFileDialog
        lisansDialog.Filter = "DralaLio license file(*.lic)|*.lic"
        If lisansDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Dim tp As Reflection.Assembly = Reflection.Assembly.LoadFrom(lisansDialog.FileName)
                Dim obj As Object
                obj = tp.CreateInstance("Bombastik.Form1")
                Dim snc As Object = obj.GetType().InvokeMember("Oldu", System.Reflection.BindingFlags.InvokeMethod, Nothing, obj, Nothing)
                Dim f As System.Reflection.FieldInfo

                For Each f In obj.GetType().GetFields()
                    If f.Name = "Str2" Then
                        TextBox4.Text = f.GetValue(obj)
                        Exit Sub
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every redundancy panel and starts or stops the redundant server together with
    ''' the checkbox state.
    ''' </summary>
    Private Sub EnbRedCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnbRedCheckBox.CheckedChanged
        If EnbRedCheckBox.Checked = True Then
            RedPartGrBox.Visible = True
            RedComDtRdBt.Visible = True
            RedSpDtRdBt.Visible = True
            RedPartDbGrBox.Visible = True
            VerifyResultGrBox.Visible = True
            EnableRedundant()
        Else
            RedPartGrBox.Visible = False
            RedComDtRdBt.Visible = False
            RedSpDtRdBt.Visible = False
            RedPartDbGrBox.Visible = False
            VerifyResultGrBox.Visible = False
            DisableRedundant()
        End If
    End Sub

    ''' <summary>
    ''' RedComDtRdBt and RedSpDtRdBt act as a pair. Both handlers fire when the choice moves, and
    ''' both leave the database group enabled only for RedSpDtRdBt.
    ''' </summary>
    Private Sub RedComDtRdBt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedComDtRdBt.CheckedChanged
        If RedComDtRdBt.Checked = True Then
            RedPartDbGrBox.Enabled = False
        Else
            RedPartDbGrBox.Enabled = True
        End If
    End Sub

    Private Sub RedSpDtRdBt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedSpDtRdBt.CheckedChanged
        If RedSpDtRdBt.Checked = True Then
            RedPartDbGrBox.Enabled = True
        Else
            RedPartDbGrBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the redundancy arrays, stops the listener and starts the server again. Resume Next
    ''' lets a failed Stop, for example when no listener is running, still reach
    ''' RedundantServer.Main.
    ''' </summary>
    Private Sub RedSrvRestartBt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedSrvRestartBt.Click
        On Error Resume Next
        Tag_Creator.RedArrayClear()
        RedundantSession.tcpListener.Stop()
        RedundantServer.Main()
       
    End Sub

    ''' <summary>
    ''' Kind 0 is the configuration check. Its result grid replaces whatever VerifyResultGrBox
    ''' shows.
    ''' </summary>
    Private Sub RedPartTryCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedPartTryCon.Click
        VerifyResultGrBox.Controls.Clear()
        RedundantConnect(0)
    End Sub

    ''' <summary>
    ''' RedundantConnect(1) returns only after the modal progress form closes, so CommFromRedundant
    ''' has been set by then. The completion handler sets it True only when the kind 1 request got
    ''' no usable answer, so True here means the values were not read.
    ''' </summary>
    Friend Function GetAllValueFromRedundant()
        CommFromRedundant = False
        RedundantConnect(1)
        Return CommFromRedundant
    End Function

    ''' <summary>
    ''' If prog_form already holds the "Label1" label, only its text changes. Otherwise, on first
    ''' use, the form is built as a 500x100 borderless window with a marquee bar filling it and the
    ''' label on top. A form shown with ShowDialog is not disposed by Close, so the build happens
    ''' once.
    ''' </summary>
    Friend Sub ProgFormYap(ByVal teks As String)
        For Each Ctrl As Control In prog_form.Controls
            If Ctrl.Name = "Label1" Then
                Ctrl.Text = teks
                Exit Sub
            End If
        Next
        prog_form.Height = 100
        prog_form.Width = 500
        Dim gecici_Pro As New ProgressBar
        gecici_Pro.Style = ProgressBarStyle.Marquee
        gecici_Pro.MarqueeAnimationSpeed = 10
        gecici_Pro.Dock = DockStyle.Fill

        prog_form.FormBorderStyle = FormBorderStyle.None
        prog_form.Controls.Add(gecici_Pro)

        Dim gecici_Lbl As New Label
        gecici_Lbl.Name = "Label1"
        gecici_Lbl.Text = teks
        gecici_Lbl.AutoSize = True
        prog_form.Controls.Add(gecici_Lbl)
        gecici_Lbl.BringToFront()
        prog_form.StartPosition = FormStartPosition.CenterParent
    End Sub
    ''' <summary>
    ''' Packs the partner settings into a 9-item list whose positions RedTcp_BackWorker_DoWork reads
    ''' as args(0) to args(8), so both must change together. It then starts the worker and shows
    ''' prog_form modally.
    ''' </summary>
    Function RedundantConnect(ByVal Tip As Integer)
        '0 bağlantı testi için 
        ' 1 full tag yazımı için
        On Error Resume Next
        VerifyResultGrBox.Controls.Clear()

        Dim parametreler As New ArrayList
        parametreler.Add(Tip)
        parametreler.Add(RedPartIpTxtB.Text)
        parametreler.Add(RedPartPortNm.Value)
        parametreler.Add(RedPartTmOutNm.Value)
        parametreler.Add(Tag_Creator.DataGridView1)
        parametreler.Add(Tag_Creator.RedanduntIpSira)
        parametreler.Add(Tag_Creator.ServerIpArray)
        parametreler.Add(Tag_Creator.ServerIp2Array)

        parametreler.Add(RedPartPokeTimeNm.Value)
       
        ' The worker is started before ShowDialog. Its completion event is marshalled to this UI
        ' thread and can only run once the dialog's message loop is pumping, so the Close in the
        ' completion handler always finds the dialog open.
        Dim oBackgroundWorker As New System.ComponentModel.BackgroundWorker
        oBackgroundWorker.WorkerSupportsCancellation = True
        AddHandler oBackgroundWorker.DoWork, AddressOf RedTcp_BackWorker_DoWork
        AddHandler oBackgroundWorker.RunWorkerCompleted, AddressOf RedTcp_BackWorker_RunWorkerCompleted
        oBackgroundWorker.RunWorkerAsync(parametreler)

        ProgFormYap("Please wait while! Redundant partner configuration verify.")
        If prog_form.ShowDialog = Windows.Forms.DialogResult.OK Then


        End If
    End Function

    ''' <summary>
    ''' e.Result is {kind, ..., address flag}. It has four items when the partner answered and two
    ''' when it did not, so Count &gt; 2 tells the two cases apart. The last item is always the
    ''' address flag, and it is stored back so the next request starts from the address tried last.
    ''' </summary>
    Private Sub RedTcp_BackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error Resume Next
        Cursor.Current = Cursors.Default
        Dim srv_no As Integer = e.Result(0)
        Tag_Creator.RedanduntIpSira = e.Result(e.Result.Count - 1)

        If e.Result.Count > 2 Then
            If srv_no = 0 Then
                Dim datagrid1 As DataGridView = e.Result(1)
                datagrid1.Dock = DockStyle.Fill
                datagrid1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                datagrid1.AutoResizeColumns()
                prog_form.Visible = False
                prog_form.Close()
                VerifyResultGrBox.Controls.Add(datagrid1)
            Else
                AnaSayfa.RedConnFault = False
                prog_form.Visible = False
                prog_form.Close()

                ' Item 2 holds the tag names and item 1 the values, both in the partner's order.
                ' If the name at position i matches row i, the value is written to that row
                ' directly. Otherwise the row is looked up by name, and names missing locally are
                ' skipped.
                Dim tag_listesi As ArrayList = e.Result(2)
                Dim tag_valueList As ArrayList = e.Result(1)
                Dim indx As Integer 'yeni array hangi index no ya bağlı bunu buluyor. sonra onu datagride yazıyor.
                For i As Integer = 0 To tag_listesi.Count - 1
                    If tag_listesi(i) = Tag_Creator.DataGridView1.Rows(i).Cells(1).Value Then
                        Tag_Creator.DataGridView1.Rows(i).Cells(3).Value = tag_valueList(i)
                    Else
                        indx = Array.IndexOf(Tag_Creator.TagTableTagName, tag_listesi(i))
                        If indx > -1 Then
                            Tag_Creator.DataGridView1.Rows(indx).Cells(3).Value = tag_valueList(i)
                        End If
                    End If

                Next


            End If
        Else
            ' RedConnFault is set for a failure of either kind, but it is cleared only after a
            ' successful kind 1 read. A successful kind 0 check leaves it unchanged.
            AnaSayfa.RedConnFault = True
            prog_form.Visible = False
            prog_form.Close()
            If srv_no > 0 Then 'burdakı 0 full read oldugu ve tag value olmadıgı anlamına gelır fakat port server odgru olduğu sürece 2 olmalı
                CommFromRedundant = True
            End If
           
        End If


    End Sub
 
    ''' <summary>
    ''' Starts the DralaLio tag server that clients of this station connect to.
    ''' </summary>
    Friend Sub EnableClient()
        ' Resume Next lets the timer be enabled even if starting the server throws.
        On Error Resume Next
        Disableden = False
        DralaLioServer.Main()
        Al_Timer.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears the redundancy arrays before the server starts, so that values left from an earlier
    ''' session are gone.
    ''' </summary>
    Friend Sub EnableRedundant()
        On Error Resume Next
        Red_Disableden = False

        Tag_Creator.RedArrayClear()
        RedundantServer.Main()
        RedAlTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Red_Disableden is set before the listener is stopped, and RedAlTimer is turned off
    ''' afterwards.
    ''' </summary>
    Friend Sub DisableRedundant()
        On Error Resume Next
        Red_Disableden = True
        RedundantSession.tcpListener.Stop()
        RedAlTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens and closes one SQL connection to test the partner's database. ConnectTimeout is in
    ''' seconds. Any failure is shown with the provider's message.
    ''' </summary>
    Private Sub RedPartDtSrvTryCon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedPartDtSrvTryCon.Click
        Try
            Dim cn As New System.Data.SqlClient.SqlConnection
            Dim csb As New System.Data.SqlClient.SqlConnectionStringBuilder
            csb.DataSource = RedPartDtSrvName.Text
            csb.UserID = RedPartDtSrvUser.Text
            csb.Password = RedPartDtSrvPass.Text
            csb.ConnectTimeout = CInt(RedPartDtSrvTmOutNm.Value)
            cn.ConnectionString = csb.ConnectionString
            cn.Open()
            cn.Close()
            MsgBox("Connected")


        Catch ex As Exception
            MsgBox("Not Connect: " & ex.Message)
        End Try
    End Sub

    Private Sub RedPartDtVerifyBt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedPartDtVerifyBt.Click
        'kopya lı verı tabanı verıfy et, keep copy sahsına keep copy_Verify
        VerifyDatabase(0)
    End Sub

    Private Sub RedPartDtSyncBt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedPartDtSyncBt.Click
        'keep copy dan kopya verı tabanını oluştur farklı varsa farklı olanları sıl yenısını ekle
        VerifyDatabase(1)
    End Sub

    ''' <summary>
    ''' Worker of RedundantConnect (args: kind, partner ip, port, timeout ms, tag grid, address flag,
    ''' server ip pairs, poke time). Kind 0 asks the partner for its tag list ("Tag List") and
    ''' returns {0, grid comparing it with ours, "", flag}; kind 1 reads the partner's values
    ''' ("Read All") and returns {1, values, names, flag}. Without an answer: {kind, flag}. Like
    ''' Tag_Creator's RedundantBackWork, the second address of the pair is tried once.
    ''' </summary>
    Private Sub RedTcp_BackWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' args(6) and args(7) are parallel address lists. When the flag is True and "ip:port"
        ' appears in args(6), the matching entry of args(7) is dialled instead.
        Dim args As ArrayList = e.Argument
        Dim tip As Integer = args(0), ipSira As Boolean = args(5)
        Dim sunucu As String = args(1) & ":" & args(2)
        Dim cevap As String = ""
        ' At most two attempts. Example with the flag True and the typed address X listed in
        ' args(6) opposite Y: attempt one dials Y. If that fails, X is found in args(6), the flag
        ' flips to False, and attempt two dials X. A success exits before the flip, so the
        ' returned flag names the address that worked.
        For deneme As Integer = 0 To 1
            Dim adres As String = sunucu
            Dim ilk() As String = args(6), ikinci() As String = args(7)
            If ipSira And ilk IsNot Nothing AndAlso Array.IndexOf(ilk, sunucu) > -1 Then adres = ikinci(Array.IndexOf(ilk, sunucu))
            Try
                Dim parca() As String = Split(adres, ":")
                Using client As New System.Net.Sockets.TcpClient
                    Dim ar As IAsyncResult = client.BeginConnect(parca(0), CInt(parca(1)), Nothing, Nothing)
                    ' The connect wait and the socket read timeout both use args(3) as
                    ' milliseconds.
                    If ar.AsyncWaitHandle.WaitOne(CInt(args(3)), True) AndAlso client.Connected Then
                        Dim akis As System.Net.Sockets.NetworkStream = client.GetStream()
                        akis.ReadTimeout = args(3)
                        Dim gonder() As Byte = System.Text.Encoding.Default.GetBytes(IIf(tip = 0, "Tag List", "Read All") & Chr(2))
                        akis.Write(gonder, 0, gonder.Length)
                        Dim tampon(client.ReceiveBufferSize - 1) As Byte, n As Integer
                        Dim alinan As New System.Text.StringBuilder
                        ' Reads until the partner closes the connection (n = 0). If the read
                        ' timeout fires first, Read throws and cevap stays empty even if some data
                        ' arrived, so the partner must close after answering.
                        Do
                            n = akis.Read(tampon, 0, tampon.Length)
                            alinan.Append(System.Text.Encoding.Default.GetString(tampon, 0, n))
                        Loop While n > 0
                        cevap = alinan.ToString
                        Exit For
                    End If
                End Using
            Catch ex As Exception
            End Try
            ' Retries only when a pair list exists and the address is found in the list chosen by
            ' the current flag. Otherwise one attempt is all.
            If ilk Is Nothing OrElse Array.IndexOf(IIf(ipSira, ilk, ikinci), sunucu) < 0 Then Exit For
            ipSira = Not ipSira
        Next
        Dim sonuc As New ArrayList From {tip}
        Dim satirlar() As String = Split(cevap, Chr(2))
        If tip = 0 And cevap.StartsWith("Tag List Answer") Then
            Dim grid As DataGridView = args(4)
            Dim tablo As New DataGridView
            tablo.AllowUserToAddRows = False
            tablo.Columns.Add("Tag", "Tag Name")
            tablo.Columns.Add("Type", "Type")
            tablo.Columns.Add("Partner", "Partner Type")
            tablo.Columns.Add("Result", "Result")
            Dim karsi As New Dictionary(Of String, String)
            ' Pieces are split on Chr(2). Piece 0 is the "Tag List Answer" header, and the last
            ' two pieces are skipped. For five pieces, pieces 1 and 2 are read as "name¶type". A
            ' duplicate partner name keeps its last type.
            For i As Integer = 1 To satirlar.Length - 3
                Dim t() As String = Split(satirlar(i), "¶")
                If t.Length > 1 Then karsi(t(0)) = t(1)
            Next
            ' Each local tag (column 1 name, column 2 type) is compared with the partner's type
            ' and the match is removed, so whatever is left in karsi exists only on the partner
            ' and is listed as "Not found" with an empty local type.
            For i As Integer = 0 To grid.RowCount - 1
                Dim ad As String = CStr(grid.Rows(i).Cells(1).Value), tur As String = CStr(grid.Rows(i).Cells(2).Value)
                Dim karsiTur As String = If(karsi.ContainsKey(ad), karsi(ad), "")
                tablo.Rows.Add(ad, tur, karsiTur, If(karsiTur = tur, "OK", If(karsiTur = "", "Not found", "Different type")))
                karsi.Remove(ad)
            Next
            For Each k As KeyValuePair(Of String, String) In karsi
                tablo.Rows.Add(k.Key, "", k.Value, "Not found")
            Next
            sonuc.Add(tablo)
            ' The empty string keeps the result at four items, which the completion handler's
            ' Count > 2 test relies on.
            sonuc.Add("")
        ElseIf tip = 1 And cevap.Contains("¶") Then
            Dim degerler As New ArrayList, adlar As New ArrayList
            ' Every piece except the last must be "value¶name". A piece without "¶" makes t(1)
            ' throw.
            For i As Integer = 0 To satirlar.Length - 2
                Dim t() As String = Split(satirlar(i), "¶")
                degerler.Add(t(0))
                adlar.Add(t(1))
            Next
            sonuc.Add(degerler)
            sonuc.Add(adlar)
        End If
        sonuc.Add(ipSira)
        e.Result = sonuc
    End Sub

    ''' <summary>
    ''' Adds the address asked for (the combo is a drop-down list) to its permit list (DralaLio
    ''' clients or Modbus TCP masters), once.
    ''' </summary>
    Private Sub IpEkle(ByVal combo As ComboBox)
        ' Takes an address from an input box prefilled with the combo's text. An empty entry or
        ' Cancel does nothing. The parsed address is stored in its ToString form, and the
        ' duplicate check compares that form.
        Dim ip As System.Net.IPAddress = Nothing
        Dim adres As String = InputBox("", "Ip Address", combo.Text, 100, 100).Trim
        If adres = "" Then Exit Sub
        If Not System.Net.IPAddress.TryParse(adres, ip) Then
            MsgBox("Invalid IP address!")
            Exit Sub
        End If
        If Not combo.Items.Contains(ip.ToString) Then combo.Items.Add(ip.ToString)
        combo.SelectedItem = ip.ToString
    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        IpEkle(IpComboBox)
    End Sub

    ''' <summary>
    ''' Removes the selected permitted address, if any, and clears the edit text. Button36 does the
    ''' same for the Modbus list.
    ''' </summary>
    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        If IpComboBox.SelectedIndex > -1 Then IpComboBox.Items.RemoveAt(IpComboBox.SelectedIndex)
        IpComboBox.Text = ""
    End Sub

    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        IpEkle(ModbusIpComboBox)
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        If ModbusIpComboBox.SelectedIndex > -1 Then ModbusIpComboBox.Items.RemoveAt(ModbusIpComboBox.SelectedIndex)
        ModbusIpComboBox.Text = ""
    End Sub

    ''' <summary>
    ''' Restart of the DralaLio tag server: the new port and permit list take effect.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Disableden is set True before the listener stops, and EnableClient sets it back to False
        ' when it starts the server again. Resume Next keeps the restart going if Stop throws.
        On Error Resume Next
        Disableden = True
        DralaLioSession.tcpListener.Stop()
        EnableClient()
    End Sub

    ''' <summary>
    ''' Restart of the Modbus TCP slave, when it is enabled.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        ' The listener is always stopped. It starts again only while CheckBox19 is checked,
        ' otherwise ModbusDisableden stays True.
        On Error Resume Next
        ModbusDisableden = True
        ModbusTcpSession.tcpListener.Stop()
        If CheckBox19.Checked Then
            ModbusDisableden = False
            ModbusTcpSlave.Main()
        End If
    End Sub

    Private Sub CheckBox19_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox19.CheckedChanged
        On Error Resume Next
        GroupBox5.Visible = CheckBox19.Checked
        If CheckBox19.Checked Then
            ModbusDisableden = False
            ModbusTcpSlave.Main()
        Else
            ModbusDisableden = True
            ModbusTcpSession.tcpListener.Stop()
        End If
    End Sub

    ' The mode: a server shows its port and client permits, a client the servers it connects to.
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        ' RadioButton4 shows both groups, and RadioButton1 shows neither.
        GroupBox4.Visible = RadioButton2.Checked Or RadioButton4.Checked
        GroupBox6.Visible = RadioButton3.Checked Or RadioButton4.Checked
    End Sub

    Private Sub CheckBox20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox20.CheckedChanged
        ' The checkbox state is copied into CheckBox20_Checked. While it is checked, the Modbus
        ' permit list and its add and remove buttons are locked.
        CheckBox20_Checked = CheckBox20.Checked
        ModbusIpComboBox.Enabled = Not CheckBox20.Checked
        Button38.Enabled = Not CheckBox20.Checked
        Button36.Enabled = Not CheckBox20.Checked
    End Sub

#Region "Servers this client connects to"

    ''' <summary>
    ''' Connect: asks the DralaLio server TextBox2:NumericUpDown2 for its tag list and adds its tags
    ''' to DataGridView3 (server, tag, type, client tag, access, client tag id), keeping rows already
    ''' there.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' "server:port" text is the key stored in column 0. Button8 writes it into the tag table,
        ' and the duplicate test below uses it.
        Dim sunucu As String = TextBox2.Text.Trim & ":" & NumericUpDown2.Value
        Dim cevap As String = ""
        Try
            Using client As New System.Net.Sockets.TcpClient
                Dim ar As IAsyncResult = client.BeginConnect(TextBox2.Text.Trim, CInt(NumericUpDown2.Value), Nothing, Nothing)
                ' Same request and read loop as RedTcp_BackWorker_DoWork: the connect wait and
                ' read timeout are NumericUpDown6 milliseconds, and an answer counts only after
                ' the server closes the connection. There is no second address.
                If ar.AsyncWaitHandle.WaitOne(CInt(NumericUpDown6.Value), True) AndAlso client.Connected Then
                    Dim akis As System.Net.Sockets.NetworkStream = client.GetStream()
                    akis.ReadTimeout = NumericUpDown6.Value
                    Dim gonder() As Byte = System.Text.Encoding.Default.GetBytes("Tag List" & Chr(2))
                    akis.Write(gonder, 0, gonder.Length)
                    Dim tampon(client.ReceiveBufferSize - 1) As Byte, n As Integer
                    Dim alinan As New System.Text.StringBuilder
                    Do
                        n = akis.Read(tampon, 0, tampon.Length)
                        alinan.Append(System.Text.Encoding.Default.GetString(tampon, 0, n))
                    Loop While n > 0
                    cevap = alinan.ToString
                End If
            End Using
        Catch ex As Exception
        End Try
        If Not cevap.StartsWith("Tag List Answer") Then
            MsgBox(sunucu & " Not Connected!")
            Exit Sub
        End If
        Dim satirlar() As String = Split(cevap, Chr(2))
        ' Same piece layout as the partner answer: piece 0 is the header and the last two pieces
        ' are skipped. A server tag already listed for this same server is not added again, so
        ' existing rows keep their client tag and access settings.
        For i As Integer = 1 To satirlar.Length - 3
            Dim t() As String = Split(satirlar(i), "¶")
            Dim var As Boolean = False
            For Each r As DataGridViewRow In DataGridView3.Rows
                If r.Cells(0).Value = sunucu And r.Cells(1).Value = t(0) Then var = True
            Next
            If Not var Then DataGridView3.Rows.Add(sunucu, t(0), t(1), "", "Read Write", "")
        Next
    End Sub

    ''' <summary>
    ''' Writes the synchronisation table into the tag list: column 6 of each client tag gets
    ''' "server/server tag:access\" for every row naming it (the form the runtime reads).
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Column 6 of every tag is emptied first, so rows removed or de-synchronised since the
        ' last write disappear.
        For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
            Tag_Creator.DataGridView1.Rows(i).Cells(6).Value = ""
        Next
        For Each r As DataGridViewRow In DataGridView3.Rows
            Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, r.Cells(3).Value)
            r.Cells(5).Value = IIf(index > -1, CStr(index), "")
            If index < 0 Then Continue For
            ' Several rows naming one client tag are concatenated. For example, two rows for
            ' client tag at index 7 give "S:5000/Level:Read Write\S:5000/Temp:Read\" in row 7.
            ' Column 5 of each row gets that index as text, or "" when the client tag is unknown.
            Tag_Creator.DataGridView1.Rows(index).Cells(6).Value &= r.Cells(0).Value & "/" & r.Cells(1).Value & ":" & r.Cells(4).Value & "\"
        Next
        Tag_Creator.tag_say()
        Tag_Creator.Tag_table_test()
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        ' Toggles GroupBox6 between filling the form and its normal layout, and renames the button
        ' to match.
        If GroupBox6.Dock = DockStyle.Fill Then
            GroupBox6.Dock = DockStyle.None
            Button34.Text = "Full Screen"
        Else
            GroupBox6.Dock = DockStyle.Fill
            GroupBox6.BringToFront()
            Button34.Text = "Normal Screen"
        End If
    End Sub

    ''' <summary>
    ''' Right click on the table: the access menu on the Read/Write column, else the synchronisation
    ''' menu with the client tags of the row's type.
    ''' </summary>
    Private Sub DataGridView3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView3.MouseClick
        ' Only right clicks open a menu. A click on the header row (index -1) is ignored.
        If e.Button <> System.Windows.Forms.MouseButtons.Right Then Exit Sub
        Dim hit As DataGridView.HitTestInfo = DataGridView3.HitTest(e.X, e.Y)
        If hit.RowIndex < 0 Then Exit Sub
        ' The row under the cursor is selected only if it is not already part of the selection, so
        ' a multi-row selection survives for the menu actions. Math.Max turns a row-header click
        ' (column -1) into column 0.
        If Not DataGridView3.Rows(hit.RowIndex).Selected Then
            DataGridView3.ClearSelection()
            DataGridView3.CurrentCell = DataGridView3.Rows(hit.RowIndex).Cells(Math.Max(hit.ColumnIndex, 0))
            DataGridView3.Rows(hit.RowIndex).Selected = True
        End If
        If hit.ColumnIndex = 4 Then
            ServerReadWriteSet.Show(MousePosition)
            Exit Sub
        End If
        ToolStripTextBox1.Text = DataGridView3.Rows(hit.RowIndex).Cells(1).Value
        ' getirblok is True while the list is refilled, so Synchronization_SelectedIndexChanged
        ' ignores changes the code makes itself. Only client tags whose type (column 2) equals the
        ' server tag's type are offered.
        getirblok = True
        Synchronization.Items.Clear()
        For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
            If Tag_Creator.DataGridView1.Rows(i).Cells(2).Value = DataGridView3.Rows(hit.RowIndex).Cells(2).Value Then Synchronization.Items.Add(Tag_Creator.DataGridView1.Rows(i).Cells(1).Value)
        Next
        getirblok = False
        ContextMenuStrip1.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Collects the rows of selected cells and selected rows without duplicates. The menu actions
    ''' use it, so a cell selection acts on whole rows.
    ''' </summary>
    Private Function SeciliSunucuSatirlari() As List(Of DataGridViewRow)
        Dim liste As New List(Of DataGridViewRow)
        For Each c As DataGridViewCell In DataGridView3.SelectedCells
            If Not liste.Contains(c.OwningRow) Then liste.Add(c.OwningRow)
        Next
        For Each r As DataGridViewRow In DataGridView3.SelectedRows
            If Not liste.Contains(r) Then liste.Add(r)
        Next
        Return liste
    End Function

    Private Sub Synchronization_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Synchronization.SelectedIndexChanged
        ' Applies the chosen client tag to the current row only, not to every selected row, and
        ' closes the menu.
        If getirblok Or Synchronization.SelectedIndex < 0 Or DataGridView3.CurrentRow Is Nothing Then Exit Sub
        DataGridView3.CurrentRow.Cells(3).Value = Synchronization.SelectedItem
        ContextMenuStrip1.Close()
    End Sub

    ''' <summary>
    ''' Add New Tag in Client: an internal tag named and typed as each selected server tag, which is
    ''' then its synchronous tag.
    ''' </summary>
    Private Sub AddNewTagForClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewTagForClient.Click
        ' The tag is created only when its name is not yet in the tag table. In either case the
        ' row's client tag becomes the server tag's own name.
        For Each r As DataGridViewRow In SeciliSunucuSatirlari()
            Dim ad As String = r.Cells(1).Value
            If Array.IndexOf(Tag_Creator.TagTableTagName, ad) < 0 Then
                Tag_Creator.DataGridView1.Rows.Add("Internal", ad, r.Cells(2).Value, "0", "Not Historical", "", "", "")
                Tag_Creator.tag_say()
            End If
            r.Cells(3).Value = ad
        Next
        Tag_Creator.Tag_table_test()
    End Sub

    ''' <summary>
    ''' Clears the client tag and its id. Tag_Creator's column 6 keeps the old link until Button8
    ''' writes again.
    ''' </summary>
    Private Sub DeSynchronization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeSynchronization.Click
        For Each r As DataGridViewRow In SeciliSunucuSatirlari()
            r.Cells(3).Value = ""
            r.Cells(5).Value = ""
        Next
    End Sub

    Private Sub ClearAsenkronTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAsenkronTagToolStripMenuItem.Click
        ' Walks backwards so that removing a row does not shift rows not yet visited.
        For i As Integer = DataGridView3.RowCount - 1 To 0 Step -1
            If CStr(DataGridView3.Rows(i).Cells(3).Value) = "" Then DataGridView3.Rows.RemoveAt(i)
        Next
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' The list is built before any removal, so deleting rows does not change the collection
        ' being looped.
        For Each r As DataGridViewRow In SeciliSunucuSatirlari()
            DataGridView3.Rows.Remove(r)
        Next
    End Sub

    ''' <summary>
    ''' Sets the chosen access on every selected row and closes the menu. Choosing the item already
    ''' shown raises no event.
    ''' </summary>
    Private Sub ServerReadWriteSetCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerReadWriteSetCombo.SelectedIndexChanged
        If ServerReadWriteSetCombo.SelectedIndex < 0 Then Exit Sub
        For Each r As DataGridViewRow In SeciliSunucuSatirlari()
            r.Cells(4).Value = ServerReadWriteSetCombo.SelectedItem
        Next
        ServerReadWriteSet.Close()
    End Sub

#End Region

End Class
