Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        Try
            '~~~~~~~Barkod Wizard Okuma Başlangıç ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            Dim dizinString As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
            ' The barcode's Tag holds three fields joined by Chr(2): the template file name, then
            ' a Code key and a Text key, each either "NotSet" or passed to PrintPanel.ValueGetir.
            ' A Tag with fewer than three fields fails on index and ends in the Catch below.
            Dim bilgi() As String = Split(obje.Tag, Chr(2))
            Dim dosya As String = dizinString & "\" & bilgi(0)

            ' FileMode.Open throws when the template file is missing, so a barcode whose template
            ' was deleted only produces the error box.
            Using fs As New FileStream(dosya, FileMode.Open)
                ' The binder is given the BarcodeProfessional type, and the result is cast to that
                ' type so the wizard edits the stored template directly.
                Dim bFormatter As BinaryFormatter = New BinaryFormatter() With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}
                BarcodeWizard.BarcodeBuilderUI1.Barcode = CType(bFormatter.Deserialize(fs), Neodynamic.SDK.BarcodeProfessional)
                fs.Close()
            End Using

            ' The template file keeps its own Code and Text; this barcode's keys, when set,
            ' replace them so the wizard previews what this object will print.
            If bilgi(1) <> "NotSet" Then
                dosya = PrintPanel.ValueGetir(bilgi(1))
                BarcodeWizard.BarcodeBuilderUI1.Barcode.Code = dosya
            End If
            If bilgi(2) <> "NotSet" Then
                dosya = PrintPanel.ValueGetir(bilgi(2))
                BarcodeWizard.BarcodeBuilderUI1.Barcode.Text = dosya
            End If
            ' The name box is hidden because an existing template is being edited; AddTemplate
            ' shows it again and reads the new name from TextBox1.
            BarcodeWizard.TextBox1.Visible = False
            BarcodeWizard.Label1.Visible = False

            ' Only an OK result writes anything; on cancel the file and every barcode on the panel
            ' stay as they were.
            If BarcodeWizard.ShowDialog = DialogResult.OK Then
                ' FileMode.Create truncates the existing file, so the edited template replaces the
                ' old one under the same name.
                dosya = dizinString & "\" & bilgi(0)
                Using fss As New FileStream(dosya, FileMode.Create)
                    Dim b As BinaryFormatter = New BinaryFormatter()
                    b.Serialize(fss, BarcodeWizard.BarcodeBuilderUI1.Barcode)
                    fss.Close()
                End Using
                ' The object is resized to the new image, and ciz gets a box 5 larger in each
                ' size, placed 3 up and 3 left of the object, e.g. a 100x40 image at (50,80) gives
                ' 45, 105, 47, 77.
                obje.Image = BarcodeWizard.BarcodeBuilderUI1.Barcode.Image
                obje.Height = obje.Image.Height
                obje.Width = obje.Image.Width
                ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)

                ' The template name is kept apart because bilgi is overwritten by each control's
                ' Tag in the loop.
                Dim sablon As String = bilgi(0)
                ' Every other barcode built on the same template gets a fresh image, each with its
                ' own Code and Text keys. The wizard's barcode is reused for this, after it has
                ' already been saved to the file.
                For Each barcod In Panel2.Controls
                    ' Only controls whose name starts with "Barcod" are barcodes; shorter names
                    ' just give a shorter prefix and are skipped.
                    If Mid(barcod.Name, 1, 6) = "Barcod" Then
                        bilgi = Split(barcod.Tag, Chr(2))
                        If bilgi(0) = sablon Then
                            If bilgi(1) <> "NotSet" Then
                                dosya = PrintPanel.ValueGetir(bilgi(1))
                                BarcodeWizard.BarcodeBuilderUI1.Barcode.Code = dosya
                            End If
                            If bilgi(2) <> "NotSet" Then
                                dosya = PrintPanel.ValueGetir(bilgi(2))
                                BarcodeWizard.BarcodeBuilderUI1.Barcode.Text = dosya
                            End If
                            barcod.Image = BarcodeWizard.BarcodeBuilderUI1.Barcode.Image
                        End If
                    End If
                Next
            End If

            '~~~~~~~Barkod Wizard Okuma Bitiş    ~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try

    End Sub

    Private Sub DeleteB_Template_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteB_Template.Click
        Try
            ' The "Default" template can never be removed, because the code below falls back to
            ' it.
            If SelectTemplate.SelectedItem = "Default" Then
                MsgBox("Default barcode template delete not possible")
                Exit Sub
            End If

            ' Each grid row whose third column equals "<template>.Dat" is appended as
            ' "col0/col1,", e.g. "...using; Screen1/Barcod3,". Deletion goes ahead only when the
            ' message is still unchanged, that is, when no row uses the template.
            Dim sil As String = "Template cannot delete! Because using; "
            For i = 0 To DataGridView5.RowCount - 1
                If SelectTemplate.SelectedItem.ToString & ".Dat" = DataGridView5.Rows(i).Cells(2).Value Then
                    sil = sil & DataGridView5.Rows(i).Cells(0).Value & "/" & DataGridView5.Rows(i).Cells(1).Value & ","
                End If
            Next
            If sil = "Template cannot delete! Because using; " Then
                Dim dizinString As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
                Dim dosyaString As String = dizinString & "\" & SelectTemplate.SelectedItem.ToString & ".Dat"
                Dim fil As System.IO.FileInfo

                fil = New System.IO.FileInfo(dosyaString)
                ' FileInfo.Delete does not throw when the file is already gone, so the list entry
                ' is still removed.
                fil.Delete()

                ' getirblok is True only while the item is removed, so the selection change caused
                ' by Remove happens with the flag set and the switch to "Default" with it clear.
                getirblok = True
                SelectTemplate.Items.Remove(SelectTemplate.SelectedItem)
                getirblok = False
                SelectTemplate.SelectedItem = "Default"
            Else
                MsgBox(sil)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try

    End Sub

    Private Sub Template_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles Template.DropDownOpened
        Try
            Dim bilgi() As String
            ' The list is cleared before the selection check, so with no template selected it is
            ' left empty.
            CrossReferanceSec.Items.Clear()
            If SelectTemplate.SelectedIndex = -1 Then Exit Sub
            For k = 0 To DataGridView5.RowCount - 1
                ' Users are found first from DataGridView5, by the same "<template>.Dat" match
                ' that DeleteB_Template uses.
                If SelectTemplate.SelectedItem.ToString & ".Dat" = DataGridView5.Rows(k).Cells(2).Value Then
                    CrossReferanceSec.Items.Add(DataGridView5.Rows(k).Cells(0).Value & "/" & DataGridView5.Rows(k).Cells(1).Value)
                End If
            Next
            ' Then barcodes on the open panel that use the template are added as "<TemplateCombo
            ' item>/<control name>", which catches objects not yet in DataGridView5.
            For Each ctrl As Object In Panel2.Controls
                If Mid(ctrl.Name, 1, 6) = "Barcod" Then
                    bilgi = Split(ctrl.Tag, Chr(2))
                    If bilgi(0) = SelectTemplate.SelectedItem.ToString & ".Dat" Then
                        For i = 0 To CrossReferanceSec.Items.Count - 1
                            ' A duplicate jumps to cik, which ends this control's checks, so each
                            ' entry appears once.
                            If CrossReferanceSec.Items(i).ToString = TemplateCombo.SelectedItem & "/" & ctrl.name Then GoTo cik
                        Next
                        CrossReferanceSec.Items.Add(TemplateCombo.SelectedItem & "/" & ctrl.name)
                    End If
cik:            End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try

    End Sub

    Private Sub ReportTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportTemplate.SelectedIndexChanged
        ' The guard stops re-entry, and ButtonSaveAs raises it so that selecting a newly added
        ' name does not wipe the wizard through clear_report before it is saved.
        If reportgetirblok = True Then Exit Sub
        reportgetirblok = True
        ' The wizard is emptied first, so a name with no matching row, or an index below zero,
        ' leaves it blank.
        clear_report()
        If ReportTemplate.SelectedIndex < 0 Then
            reportgetirblok = False
            Exit Sub
        End If
        Try
            ReportTmpcrossref()
            If ReportCross.Items.Count > 0 Then
                ReportCross.SelectedIndex = 0
            End If
            ' Cells are read by position in the same order as ReportTempSave writes them, columns
            ' 0 to 41. Only the first row with the name is loaded.
            For i = 0 To ReportDatagrid.RowCount - 1
                If ReportDatagrid.Rows(i).Cells(0).Value = ReportTemplate.SelectedItem Then

                    Report_ServerName.Text = ReportDatagrid.Rows(i).Cells(1).Value
                    Report_Accunt.Text = ReportDatagrid.Rows(i).Cells(2).Value
                    Report_Password.Text = ReportDatagrid.Rows(i).Cells(3).Value
                    Report_Databaselistesi.Text = ReportDatagrid.Rows(i).Cells(4).Value
                    Report_StartTag.Text = ReportDatagrid.Rows(i).Cells(5).Value
                    Report_comp_start.Text = ReportDatagrid.Rows(i).Cells(6).Value
                    Report_EndTag.Text = ReportDatagrid.Rows(i).Cells(7).Value
                    Report_compEnd.Text = ReportDatagrid.Rows(i).Cells(8).Value
                    last_tag_list = ReportDatagrid.Rows(i).Cells(9).Value
                    Report_Query.Text = ReportDatagrid.Rows(i).Cells(10).Value
                    ReportSelectScreen.Text = ReportDatagrid.Rows(i).Cells(11).Value
                    ' The screen's grid and chart lists are rebuilt before their texts are set,
                    ' because ScreenNesneListYap clears those combos.
                    ScreenNesneListYap()
                    ReportUseDatagrid.Checked = ReportDatagrid.Rows(i).Cells(12).Value
                    ReportUseChart.Checked = ReportDatagrid.Rows(i).Cells(13).Value
                    ReportSelectDatagrid.Text = ReportDatagrid.Rows(i).Cells(14).Value
                    ReportSelectChart.Text = ReportDatagrid.Rows(i).Cells(15).Value
                    ' The stored X axis tag is added as an item so that the text has a matching
                    ' entry.
                    ChartXaxisTag_.Items.Add(ReportDatagrid.Rows(i).Cells(16).Value)
                    ChartXaxisTag_.Text = ReportDatagrid.Rows(i).Cells(16).Value
                    If ReportSelectScreen.Text = "NotSet" Or ReportSelectScreen.Text = "" Then
                        ReportUseDatagrid.Enabled = False
                        ReportUseChart.Enabled = False
                    Else
                        ReportUseDatagrid.Enabled = True
                        ReportUseChart.Enabled = True
                    End If
                    ButtonDel.Enabled = True
                    UsePdf.Checked = ReportDatagrid.Rows(i).Cells(17).Value
                    TextBox20.Text = ReportDatagrid.Rows(i).Cells(18).Value

                    CheckBox6.Checked = ReportDatagrid.Rows(i).Cells(19).Value
                    CheckBox9.Checked = ReportDatagrid.Rows(i).Cells(20).Value
                    Dim buf() As String = Split(ReportDatagrid.Rows(i).Cells(21).Value, Chr(2))
                    ' Lists are stored with a trailing Chr(2), so Split leaves an empty last
                    ' element that is skipped, e.g. "a"&Chr(2)&"b"&Chr(2) gives {"a","b",""} and
                    ' adds two rows.
                    For j = 0 To buf.Length - 2
                        DataGridView7.Rows.Add(buf(j))
                    Next
                    CheckBox8.Checked = ReportDatagrid.Rows(i).Cells(22).Value
                    ' A True value chooses RadioButton5, and anything else chooses RadioButton6.
                    If ReportDatagrid.Rows(i).Cells(23).Value = True Then
                        RadioButton5.Checked = True
                    Else
                        RadioButton6.Checked = True
                    End If
                    TextBox22.Text = ReportDatagrid.Rows(i).Cells(24).Value
                    TextBox21.Text = ReportDatagrid.Rows(i).Cells(25).Value
                    CheckBox7.Checked = ReportDatagrid.Rows(i).Cells(26).Value
                    CheckBox11.Checked = ReportDatagrid.Rows(i).Cells(27).Value

                    buf = Split(ReportDatagrid.Rows(i).Cells(28).Value, Chr(2))
                    For j = 0 To buf.Length - 2
                        DataGridView8.Rows.Add(buf(j))
                    Next
                    ' An empty column 29 leaves the totals box and the ten L/R combos as
                    ' clear_report set them.
                    If ReportDatagrid.Rows(i).Cells(29).Value.ToString <> "" Then
                        ReportCheckBox_topla.Checked = ReportDatagrid.Rows(i).Cells(29).Value
                        ReportComBox_L1.Text = ReportDatagrid.Rows(i).Cells(30).Value
                        ReportComBox_L2.Text = ReportDatagrid.Rows(i).Cells(31).Value
                        ReportComBox_L3.Text = ReportDatagrid.Rows(i).Cells(32).Value
                        ReportComBox_L4.Text = ReportDatagrid.Rows(i).Cells(33).Value
                        ReportComBox_L5.Text = ReportDatagrid.Rows(i).Cells(34).Value
                        ReportComBox_R1.Text = ReportDatagrid.Rows(i).Cells(35).Value
                        ReportComBox_R2.Text = ReportDatagrid.Rows(i).Cells(36).Value
                        ReportComBox_R3.Text = ReportDatagrid.Rows(i).Cells(37).Value
                        ReportComBox_R4.Text = ReportDatagrid.Rows(i).Cells(38).Value
                        ReportComBox_R5.Text = ReportDatagrid.Rows(i).Cells(39).Value
                    End If
                    ' Empty table and query-type cells fall back to the same defaults that
                    ' clear_report uses.
                    If ReportDatagrid.Rows(i).Cells(40).Value.ToString <> "" Then
                        SelectTableCombo.Text = ReportDatagrid.Rows(i).Cells(40).Value
                    Else
                        SelectTableCombo.Text = "Table1"
                    End If
                    If ReportDatagrid.Rows(i).Cells(41).Value.ToString <> "" Then
                        ReportQueryTypeCombo.Text = ReportDatagrid.Rows(i).Cells(41).Value
                    Else
                        ReportQueryTypeCombo.Text = "Standart Query"
                    End If

                    Exit For
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' This is reached after the Catch as well, so an error while loading never leaves the
        ' guard stuck.
        reportgetirblok = False

    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' With no template selected, saving turns into Save As, which asks for a name.
        If ReportTemplate.SelectedIndex = -1 Then
            ButtonSaveAs.PerformClick()
            Exit Sub
        Else
            If SaveKontrol() = False Then
                Exit Sub
            End If
        End If

        Dim sayac As Integer
        For i = 0 To ReportDatagrid.RowCount - 1
            ' Each removal shifts later rows up one, so the count removed so far is subtracted.
            ' For rows [X,T,T,Y] and template T, indices 0,1,1,1 are checked and both T rows go.
            If ReportDatagrid.Rows(i - sayac).Cells(0).Value = ReportTemplate.SelectedItem Then
                ReportDatagrid.Rows.Remove(ReportDatagrid.Rows(i - sayac))
                sayac = sayac + 1
            End If
        Next

        ' The template is then added back as a single new row at the end of the grid.
        ReportTempSave(ReportTemplate.SelectedItem)

    End Sub

    Private Sub ButtonSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveAs.Click

        If SaveKontrol() = False Then
            Exit Sub
        End If
        ' The guard is held across adding and selecting the new name; see
        ' ReportTemplate_SelectedIndexChanged.
        reportgetirblok = True

        Template_.Kime = "Rapor"
        If Template_.ShowDialog = DialogResult.OK Then
            ' A newly named template has no users yet, so its reference list starts empty.
            ReportCross.Items.Clear()
            ReportTemplate.Items.Add(Template_.TextBox1.Text)
            ReportTemplate.SelectedItem = Template_.TextBox1.Text
            ReportTempSave(Template_.TextBox1.Text)
        End If

        reportgetirblok = False

    End Sub

    ''' <summary>
    ''' Empties the report wizard and takes it back to its first page (the SQL connection).
    ''' </summary>
    Friend Sub clear_report()
        ' Step 0 is the first wizard page, so only GroupBox9 is shown and Back is disabled.
        step_ = 0
        GroupBox9.Visible = True
        GroupBox11.Visible = False
        GroupBox14.Visible = False
        GroupBox15.Visible = False
        ButtonBack.Enabled = False
        ButtonNext.Enabled = True
        ButtonSave.Enabled = False
        ButtonSaveAs.Enabled = False
        ButtonDel.Enabled = False
        ReportCross.Items.Clear()
        Report_ServerName.Text = "" : Report_Accunt.Text = "" : Report_Password.Text = ""
        Report_Databaselistesi.Text = ""
        Report_StartTag.Text = "" : Report_comp_start.Text = "" : Report_EndTag.Text = "" : Report_compEnd.Text = ""
        last_tag_list = ""
        Report_Query.Text = "" : Report_Query2.Text = ""
        Report_Taglist.Rows.Clear()
        Report_Result.Rows.Clear()
        Report_Result.Columns.Clear()
        ReportSelectScreen.SelectedIndex = -1
        ReportUseDatagrid.Checked = False : ReportUseChart.Checked = False
        ReportSelectDatagrid.Items.Clear() : ReportSelectChart.Items.Clear() : ChartXaxisTag_.Items.Clear()
        UsePdf.Checked = False : TextBox20.Text = ""
        CheckBox6.Checked = False : CheckBox9.Checked = False : CheckBox8.Checked = False
        CheckBox7.Checked = False : CheckBox11.Checked = False
        DataGridView7.Rows.Clear() : DataGridView8.Rows.Clear()
        ' RadioButton5 is the default, matching the True branch used when a template is loaded.
        RadioButton5.Checked = True
        TextBox22.Text = "" : TextBox21.Text = ""
        ReportCheckBox_topla.Checked = False
        For Each cb As ComboBox In New ComboBox() {ReportComBox_L1, ReportComBox_L2, ReportComBox_L3, ReportComBox_L4, ReportComBox_L5, ReportComBox_R1, ReportComBox_R2, ReportComBox_R3, ReportComBox_R4, ReportComBox_R5}
            cb.Text = ""
        Next
        SelectTableCombo.Text = "Table1"
        ReportQueryTypeCombo.Text = "Standart Query"
    End Sub

    ''' <summary>
    ''' Lists in ReportCross where the report template ReportTemplate is run ("CreateReport/&lt;name&gt;"
    ''' in the functions of screen objects, toolstrip items, schedule lines and alarms).
    ''' </summary>
    Friend Sub ReportTmpcrossref()
        ReportCross.Items.Clear()
        ' The search key is "CreateReport/" followed by the selected template name.
        ReportCross.Items.AddRange(FonksiyonKullananlar("CreateReport/" & ReportTemplate.SelectedItem).ToArray)
    End Sub

    ''' <summary>
    ''' Where a function entry (e.g. "PrintDocument/Label1") is used: screen objects, toolstrip items,
    ''' schedule lines and alarms, in the form AnaSayfa.screen_crossreferance lists them.
    ''' </summary>
    Friend Function FonksiyonKullananlar(ByVal aranan As String) As ArrayList
        Dim liste As New ArrayList
        ' A function cell is a Chr(2)-joined list that must contain the key as a whole element, so
        ' "CreateReport/R1" does not match "CreateReport/R10".
        Dim kullanir = Function(f As Object) Array.IndexOf(Split(CStr(f), Chr(2)), aranan) > -1
        For i = 0 To AnaSayfa.DataGridView2.RowCount - 1
            ' Screen objects are reported as "screen / object".
            If kullanir(AnaSayfa.DataGridView2.Rows(i).Cells(20).Value) Then liste.Add(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value & " / " & AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)
        Next
        For i = 0 To AnaSayfa.TSDatagrid.RowCount - 1
            ' Toolstrip items use function column 29 and are reported from columns 0, 20 and 1.
            If kullanir(AnaSayfa.TSDatagrid.Rows(i).Cells(29).Value) Then liste.Add(AnaSayfa.TSDatagrid.Rows(i).Cells(0).Value & " / " & AnaSayfa.TSDatagrid.Rows(i).Cells(20).Value & " / " & AnaSayfa.TSDatagrid.Rows(i).Cells(1).Value)
        Next
        For i = 0 To ScheduleGrid.RowCount - 1
            ' Schedule functions are read from the cell's Tag, not its Value. Line numbers are
            ' zero-based row indices.
            If kullanir(ScheduleGrid.Rows(i).Cells(4).Tag) Then liste.Add("Schedule / Line " & i)
        Next
        For i = 0 To Alarm.AlarmGrid.RowCount - 1
            ' An alarm row counts if either column 10 or column 12 uses the key.
            If kullanir(Alarm.AlarmGrid.Rows(i).Cells(10).Value) Or kullanir(Alarm.AlarmGrid.Rows(i).Cells(12).Value) Then liste.Add("Alarm / Line " & i)
        Next
        Return liste
    End Function

    ''' <summary>
    ''' Fills ReportSelectDatagrid and ReportSelectChart with the grids and charts of the screen in
    ''' ReportSelectScreen (AnaSayfa.DataGridView2: screen, object name).
    ''' </summary>
    Friend Sub ScreenNesneListYap()
        ' Both lists are cleared first, so an unknown screen name leaves them empty.
        ReportSelectDatagrid.Items.Clear()
        ReportSelectChart.Items.Clear()
        For i = 0 To AnaSayfa.DataGridView2.RowCount - 1
            If AnaSayfa.DataGridView2.Rows(i).Cells(0).Value = ReportSelectScreen.Text Then
                Dim ad As String = CStr(AnaSayfa.DataGridView2.Rows(i).Cells(1).Value)
                ' Names are sorted by prefix: "DataGr…" goes to the grid list and "Chart…" to the
                ' chart list. Other objects are ignored.
                If ad.StartsWith("DataGr") Then ReportSelectDatagrid.Items.Add(ad)
                If ad.StartsWith("Chart") Then ReportSelectChart.Items.Add(ad)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks the wizard before a template is saved: a query, and the grid, chart and folders that
    ''' the chosen outputs need. False (with a message) when something is missing.
    ''' </summary>
    Friend Function SaveKontrol() As Boolean
        Dim hata As String = ""
        ' Each failing check overwrites hata, so only the last failure is shown. For example, an
        ' empty query with PDF checked and no folder reports only "Select the pdf folder!".
        If Report_Query.Text.Trim = "" Then hata = "Report query is empty!"
        If ReportUseDatagrid.Checked And ReportSelectDatagrid.Text = "" Then hata = "Select a data grid!"
        If ReportUseChart.Checked And (ReportSelectChart.Text = "" Or ChartXaxisTag_.Text = "") Then hata = "Select a chart and its X axis!"
        If UsePdf.Checked And TextBox20.Text = "" Then hata = "Select the pdf folder!"
        If CheckBox8.Checked And TextBox21.Text = "" Then hata = "Select the excel folder!"
        If hata <> "" Then
            MsgBox(hata)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds the wizard's settings as one ReportDatagrid row named TemplateName, in the column order
    ''' that ReportTemplate_SelectedIndexChanged reads back.
    ''' </summary>
    Friend Sub ReportTempSave(ByVal TemplateName As String)
        ' last_tag_list is rebuilt from the tag rows selected now, either the whole row or its
        ' first cell. Each entry is followed by Chr(2), as the loader expects.
        last_tag_list = ""
        For i = 0 To Report_Taglist.RowCount - 1
            If Report_Taglist.Rows(i).Selected Or Report_Taglist.Rows(i).Cells(0).Selected Then last_tag_list &= Report_Taglist.Rows(i).Cells(0).Value & Chr(2)
        Next
        Dim pdfListe As String = "", excelListe As String = ""
        For i = 0 To DataGridView7.RowCount - 1
            ' Rows with an empty first cell, such as the grid's new-row line, are left out of the
            ' PDF and Excel lists.
            If DataGridView7.Rows(i).Cells(0).Value IsNot Nothing Then pdfListe &= DataGridView7.Rows(i).Cells(0).Value & Chr(2)
        Next
        For i = 0 To DataGridView8.RowCount - 1
            If DataGridView8.Rows(i).Cells(0).Value IsNot Nothing Then excelListe &= DataGridView8.Rows(i).Cells(0).Value & Chr(2)
        Next
        ' The row is always appended; ButtonSave removes any row with the same name first, while
        ' Save As does not.
        ReportDatagrid.Rows.Add(New Object() {TemplateName, Report_ServerName.Text, Report_Accunt.Text, Report_Password.Text, _
            Report_Databaselistesi.Text, Report_StartTag.Text, Report_comp_start.Text, Report_EndTag.Text, Report_compEnd.Text, _
            last_tag_list, Report_Query.Text, ReportSelectScreen.Text, ReportUseDatagrid.Checked, ReportUseChart.Checked, _
            ReportSelectDatagrid.Text, ReportSelectChart.Text, ChartXaxisTag_.Text, UsePdf.Checked, TextBox20.Text, _
            CheckBox6.Checked, CheckBox9.Checked, pdfListe, CheckBox8.Checked, RadioButton5.Checked, TextBox22.Text, _
            TextBox21.Text, CheckBox7.Checked, CheckBox11.Checked, excelListe, ReportCheckBox_topla.Checked, _
            ReportComBox_L1.Text, ReportComBox_L2.Text, ReportComBox_L3.Text, ReportComBox_L4.Text, ReportComBox_L5.Text, _
            ReportComBox_R1.Text, ReportComBox_R2.Text, ReportComBox_R3.Text, ReportComBox_R4.Text, ReportComBox_R5.Text, _
            SelectTableCombo.Text, ReportQueryTypeCombo.Text})
        ButtonDel.Enabled = True
    End Sub

    ''' <summary>
    ''' Add (barcode menu): a new barcode template from BarcodeWizard, saved as "&lt;name&gt;.Dat" in the
    ''' project folder, listed in SelectTemplate and given to the selected barcode.
    ''' </summary>
    Private Sub AddTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTemplate.Click
        Try
            ' The name box is shown because a new template needs a name, and it is cleared so that
            ' no earlier name is reused.
            BarcodeWizard.TextBox1.Visible = True
            BarcodeWizard.Label1.Visible = True
            BarcodeWizard.TextBox1.Text = ""
            If BarcodeWizard.ShowDialog <> DialogResult.OK Then Exit Sub
            Dim ad As String = BarcodeWizard.TextBox1.Text.Trim
            ' The duplicate check runs before any file is written, so FileMode.Create below cannot
            ' overwrite a listed template.
            If SelectTemplate.Items.Contains(ad) Then
                MsgBox(ad & " already exists!")
                Exit Sub
            End If
            Dim dizin As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
            Using fs As New FileStream(dizin & "\" & ad & ".Dat", FileMode.Create)
                Dim b As New BinaryFormatter()
                b.Serialize(fs, BarcodeWizard.BarcodeBuilderUI1.Barcode)
            End Using
            ' The new name is added to SelectTemplate and selected there.
            SelectTemplate.Items.Add(ad)
            SelectTemplate.SelectedItem = ad
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
    End Sub

End Class
