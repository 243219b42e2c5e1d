' Handles finished background report jobs on a runtime screen. It rebuilds the report table and
' chart image in place, then starts PDF and Excel export workers and adds a Reset button to the
' chart. Which Excel worker runs depends on the report settings and on whether Excel is
' registered. Helper methods build charts and grids from layout rows, read tag values for export
' in a given culture, and email a finished report file after copying it into a SentMails folder
' next to the project file. RaporCnt is shared: it goes down when a job completes here and up for
' each export worker started here.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Data.OleDb
Imports dbautotrack.PDFwriter
Imports Microsoft.Win32

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is an indexed list. More than 10 items means a full report: 0 graph flag, 2 table
    ''' flag, 3 new grid, 4 layout row, 5 report row in ControlPanel.ReportDatagrid, 6 chart image
    ''' stream, 7 chart tag data, 8 grid slot, 9 chart slot, 10 screen caption. Exactly 2 items
    ''' means a flag and an object identifier passed to obje_sec.
    ''' </summary>
    Private Sub RaporBackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Any runtime error jumps to L3 and ends the handler silently, so the steps after the
        ' failing one are skipped.
        On Error GoTo L3

        ' The guard keeps the counter from going below zero.
        If RaporCnt > 0 Then RaporCnt = RaporCnt - 1

        ' Results that arrive after the screen is hidden are dropped, but only after the counter
        ' has been lowered.
        If Visible = False Then Exit Sub

        If e.Result.Count > 10 Then
            ' A result produced for a screen with a different caption is ignored.
            If Me.Text <> e.Result(10) Then
                Exit Sub
            End If

            Dim Grafik As Boolean = e.Result(0)
            Dim tablo As Boolean = e.Result(2)
            Dim GrapInd As Integer = e.Result(4)
            Dim DtGridTabInd As Integer = e.Result(5)
            Dim StrWriter As System.IO.MemoryStream = e.Result(6)
            Dim arr As ArrayList = e.Result(7)
            Dim TblInd As Integer = e.Result(8)
            Dim GrapTabInd As Integer = e.Result(9)
            Dim Song As Point
            Dim Objects As Object
            Dim Scale As Size
            Dim Img As Image
            Dim pic As PictureBox
            Dim Tag_no_Array As ArrayList
            Dim BW As System.ComponentModel.BackgroundWorker
            Dim YetkiOkuyucu As Microsoft.Win32.RegistryKey
            Dim bw1 As System.ComponentModel.BackgroundWorker
            Dim bw2 As System.ComponentModel.BackgroundWorker
            Dim scrbtn As Button

            If tablo = True Then

                ' The new grid takes the old grid's place in the same parent. Location and size
                ' are read from the old grid before its slot is overwritten. They then replace the
                ' bounds that DataGridYapRapor set from row GrapInd.
                Objects = rapor_datagrid.Item(TblInd).Parent
                Objects.Controls.Remove(rapor_datagrid.Item(TblInd))
                Song = rapor_datagrid.Item(TblInd).Location
                Scale = rapor_datagrid.Item(TblInd).Size
                rapor_datagrid.Item(TblInd) = DataGridYapRapor(e.Result(3), GrapInd)
                rapor_datagrid.Item(TblInd).Location = Song
                rapor_datagrid.Item(TblInd).Size = Scale
                Objects.Controls.Add(rapor_datagrid.Item(TblInd))
                rapor_datagrid.Item(TblInd).AutoResizeColumns()


            End If
            If Grafik Then

                ' The loop runs backward because disposing a child removes it from Controls, which
                ' would shift later indices in a forward loop. Picture images are disposed first
                ' to free their bitmaps.
                For ci As Integer = rapor_chart(GrapTabInd).Controls.Count - 1 To 0 Step -1
                    Dim oldCtl As Control = rapor_chart(GrapTabInd).Controls(ci)
                    If TypeOf oldCtl Is PictureBox AndAlso DirectCast(oldCtl, PictureBox).Image IsNot Nothing Then
                        DirectCast(oldCtl, PictureBox).Image.Dispose()
                    End If
                    oldCtl.Dispose()
                Next
                rapor_chart(GrapTabInd).Controls.Clear()

                pic = New PictureBox
                pic.Height = rapor_chart(GrapTabInd).Height
                pic.Width = rapor_chart(GrapTabInd).Width
                ' The same stream is passed to the PDF job as item 11 below, which closes it, so
                ' the picture keeps a copy.
                Using chart_kaynak As Image = Drawing.Image.FromStream(StrWriter)
                    Img = New Bitmap(chart_kaynak)
                End Using
                pic.Image = Img
                pic.SizeMode = PictureBoxSizeMode.StretchImage
                rapor_chart(GrapTabInd).Controls.Add(pic)

            End If

            ' Column 17 of the report's settings row turns on PDF export. The twelve items are
            ' passed by position, with the chart image stream last, so reordering them changes
            ' what each index means to the receiving worker.
            If ControlPanel.ReportDatagrid.Rows.Item(DtGridTabInd).Cells(17).Value = True Then

                Tag_no_Array = New ArrayList
                Tag_no_Array.Add(Grafik)
                Tag_no_Array.Add(rapor_chart(GrapTabInd))
                Tag_no_Array.Add(tablo)
                Tag_no_Array.Add(rapor_datagrid(TblInd))
                Tag_no_Array.Add(GrapInd)
                Tag_no_Array.Add(DtGridTabInd)
                Tag_no_Array.Add(ControlPanel.ReportDatagrid)
                Tag_no_Array.Add(AnaSayfa.account_name)
                Tag_no_Array.Add(Me.DataGridView1)
                Tag_no_Array.Add(Tag_Creator.DataGridView1)
                Tag_no_Array.Add(Tag_Creator.TagTableTagName)
                Tag_no_Array.Add(StrWriter)
                BW = New System.ComponentModel.BackgroundWorker
                BW.WorkerSupportsCancellation = True
                AddHandler BW.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf PdfRaporBackWorker_DoWork)
                AddHandler BW.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf PdfRaporBackWorker_RunWorkerCompleted)
                BW.RunWorkerAsync(Tag_no_Array)
                ' The counter goes up once for each PDF worker started.
                RaporCnt += 1
            End If
            ' Column 22 turns on Excel export, which only starts when the rebuilt grid has at
            ' least one row.
            If ControlPanel.ReportDatagrid.Rows.Item(DtGridTabInd).Cells(22).Value = True Then

                If rapor_datagrid.Item(TblInd).RowCount > 0 Then

                    ' In this list TagTableTagName comes before Tag_Creator.DataGridView1, the
                    ' opposite of the PDF list.
                    Tag_no_Array = New ArrayList
                    Tag_no_Array.Add(tablo)
                    Tag_no_Array.Add(rapor_datagrid(TblInd))
                    Tag_no_Array.Add(DtGridTabInd)
                    Tag_no_Array.Add(ControlPanel.ReportDatagrid)
                    Tag_no_Array.Add(AnaSayfa.account_name)
                    Tag_no_Array.Add(Tag_Creator.TagTableTagName)
                    Tag_no_Array.Add(Tag_Creator.DataGridView1)
                    ' If column 23 is not True and the Excel.Application class key exists, the
                    ' jump to jmp starts the Excel worker. If column 23 is True or the key is
                    ' missing, the ExcelYok worker runs. Example: column 23 False on a machine
                    ' without that key gives ExcelYok.
                    If ControlPanel.ReportDatagrid.Rows.Item(DtGridTabInd).Cells(23).Value <> True Then
                        YetkiOkuyucu = Registry.ClassesRoot.OpenSubKey("Excel.Application")
                        If YetkiOkuyucu IsNot Nothing Then
                            ' The key is only checked for existence and is closed at once.
                            YetkiOkuyucu.Close()
                            GoTo jmp
                        End If
                    End If
                    bw1 = New System.ComponentModel.BackgroundWorker
                    bw1.WorkerSupportsCancellation = True
                    AddHandler bw1.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf ExcelYokBackWorker_DoWork)
                    AddHandler bw1.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf ExcelYokBackWorker_RunWorkerCompleted)
                    bw1.RunWorkerAsync(Tag_no_Array)
                    GoTo jmp1
jmp:
                    bw2 = New System.ComponentModel.BackgroundWorker
                    bw2.WorkerSupportsCancellation = True
                    AddHandler bw2.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf ExcelRaporBackWorker_DoWork)
                    AddHandler bw2.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf ExcelRaporBackWorker_RunWorkerCompleted)
                    bw2.RunWorkerAsync(Tag_no_Array)
' Both worker branches meet here, so the counter goes up exactly once per Excel export.
jmp1:
                    RaporCnt += 1
                End If
            End If
            ' The button is added after the picture, so BringToFront keeps it above the stretched
            ' image. The chart container gets item 7 as its Tag, and the button's Tag points back
            ' at that container.
            If Grafik = True Then

                scrbtn = New Button

                rapor_chart(GrapTabInd).Tag = arr

                scrbtn.Text = "Reset"
                scrbtn.Name = rapor_chart(GrapTabInd).Name & "Button"
                scrbtn.Tag = rapor_chart(GrapTabInd)
                AddHandler scrbtn.MouseDown, AddressOf Chart_reset_MouseDown
                rapor_chart(GrapTabInd).Controls.Add(scrbtn)
                scrbtn.BringToFront()

            End If
            On Error Resume Next
        Else
            ' For a two-item result, the object is only cleared when item 0 is True. Its children
            ' are removed, its Tag is emptied and its DissableGrfIndex entry is set to False.
            If e.Result.Count = 2 Then
                If e.Result(0) = True Then
                    obje_sec(e.Result(1))
                    obje.controls.clear()
                    obje.Tag = ""
                    DissableGrfIndex(obje_satır_bul_2(e.Result(1))) = False
                End If
            End If
        End If
L3:

    End Sub

    ''' <summary>
    ''' Builds a new chart from one layout row: 0 name, 1 serialized XML settings, 4 height, 5
    ''' width, 6 and 7 location, 18 tooltip. On Error Resume Next means a bad cell skips only that
    ''' step and the chart is still returned.
    ''' </summary>
    Function ChartYapRapor(ByVal ChartSatırNo As Integer, ByVal DataGridView1_cpy As System.Windows.Forms.DataGridView)
        On Error Resume Next
        Dim sn As Integer
        Dim ch_x As New Dundas.Charting.WinControl.Chart
        ch_x.Name = DataGridView1_cpy.Rows(ChartSatırNo).Cells(0).Value
        AddHandler ch_x.MouseUp, AddressOf obje_MouseUp
        AddHandler ch_x.MouseDown, AddressOf obje_MouseDown
        AddHandler ch_x.MouseDoubleClick, AddressOf Obje_MouseDoubleClick
        AddHandler ch_x.MouseClick, AddressOf Obje_MouseClick
        Dim nrkta As New Point
        nrkta.X = DataGridView1_cpy.Rows(ChartSatırNo).Cells(6).Value
        nrkta.Y = DataGridView1_cpy.Rows(ChartSatırNo).Cells(7).Value
        ch_x.Location = nrkta
        ' Saved XML settings are loaded only when cell 1 is not empty; otherwise the chart keeps
        ' its defaults.
        If DataGridView1_cpy.Rows(ChartSatırNo).Cells(1).Value <> "" Then


            ch_x.Serializer.Format = Dundas.Charting.WinControl.SerializationFormat.Xml
            ch_x.Serializer.Load(DataGridView1_cpy.Rows(ChartSatırNo).Cells(1).Value)

        End If

        ch_x.Height = DataGridView1_cpy.Rows(ChartSatırNo).Cells(4).Value
        ch_x.Width = DataGridView1_cpy.Rows(ChartSatırNo).Cells(5).Value
        ch_x.Tag = ""
        ch_x.TabStop = False
        ToolTip1.SetToolTip(ch_x, DataGridView1_cpy.Rows(ChartSatırNo).Cells(18).Value)
        ' Empty points get the series' own color, border and marker, so they look like regular
        ' points.
        For sn = 0 To ch_x.Series.Count - 1
            ch_x.Series(sn).EmptyPointStyle.Color = ch_x.Series(sn).Color
            ch_x.Series(sn).EmptyPointStyle.BorderWidth = ch_x.Series(sn).BorderWidth
            ch_x.Series(sn).EmptyPointStyle.BorderColor = ch_x.Series(sn).Color
            ch_x.Series(sn).EmptyPointStyle.MarkerColor = ch_x.Series(sn).Color
            ch_x.Series(sn).EmptyPointStyle.MarkerSize = ch_x.Series(sn).MarkerSize
            ch_x.Series(sn).EmptyPointStyle.MarkerStyle = ch_x.Series(sn).MarkerStyle
            ch_x.Series(sn).EmptyPointStyle.BorderStyle = ch_x.Series(sn).BorderStyle
            ' The default tooltip shows the Y value with a thousands separator and two decimals,
            ' so 1234.5 shows as 1,234.50.
            If ch_x.Series(sn).ToolTip = "" Then ch_x.Series(sn).ToolTip = "#VALY{#,#.00}"
        Next
        Return ch_x

    End Function
    '     Datagrid düzenle
    Function DataGridYapRapor(ByVal x As System.Windows.Forms.DataGridView, ByVal DtGridSatırNo As Integer)
        ' Configures the grid passed in, in place, from row DtGridSatırNo of DataGridView1 and
        ' returns the same instance. It sets 0 name, 3 border style, 4 height, 5 width, 6 and 7
        ' location, 18 tooltip, and takes the font from that row's first cell style. Errors skip
        ' the failing step.
        On Error Resume Next

        x.Name = DataGridView1.Rows(DtGridSatırNo).Cells(0).Value
        AddHandler x.MouseDown, AddressOf obje_MouseDown
        AddHandler x.MouseDoubleClick, AddressOf Obje_MouseDoubleClick
        Dim nrkta As New Point
        nrkta.X = DataGridView1.Rows(DtGridSatırNo).Cells(6).Value
        nrkta.Y = DataGridView1.Rows(DtGridSatırNo).Cells(7).Value
        x.Location = nrkta
        x.Font = DataGridView1.Item(0, DtGridSatırNo).Style.Font
        x.BorderStyle = DataGridView1.Rows(DtGridSatırNo).Cells(3).Value
        x.Height = DataGridView1.Rows(DtGridSatırNo).Cells(4).Value
        x.Width = DataGridView1.Rows(DtGridSatırNo).Cells(5).Value
        Dim colno As Integer
        ' Only the exact text "False" in cell 9 (add rows) or cell 10 (delete rows) turns that
        ' option off; any other value, including empty, allows it.
        If DataGridView1.Rows(DtGridSatırNo).Cells(9).Value = "False" Then
            x.AllowUserToAddRows = False
        Else
            x.AllowUserToAddRows = True
        End If
        If DataGridView1.Rows(DtGridSatırNo).Cells(10).Value = "False" Then
            x.AllowUserToDeleteRows = False
        Else
            x.AllowUserToDeleteRows = True
        End If

        ' Every column is made unsortable.
        For colno = 0 To x.ColumnCount - 1
            x.Columns(colno).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        x.TabStop = False
        ToolTip1.SetToolTip(x, DataGridView1.Rows(DtGridSatırNo).Cells(18).Value)
        Return x
    End Function

    Private Sub Report_Email_Send(ByVal mailadres As String, ByVal dosya As String, ByVal index As Integer)
        Try
            ' Five fields must be filled: sender (19), subject (17), login user (14), password
            ' (13) and SMTP host (15). If any is blank, SmsOrEmailFault is set and nothing is
            ' sent.
            If Me.ControlPanel.TextBox19.Text = "" Or Me.ControlPanel.TextBox17.Text = "" Or _
            Me.ControlPanel.TextBox14.Text = "" Or Me.ControlPanel.TextBox13.Text = "" Or _
            Me.ControlPanel.TextBox15.Text = "" Then
                AnaSayfa.SmsOrEmailFault = True
                Exit Sub
            End If

            Dim msg As String
            ' The HTML body holds the report name from column 0, the account name and the current
            ' local time, each followed by a closing div.
            msg = Me.ControlPanel.ReportDatagrid.Rows.Item(index).Cells(0).Value & vbNewLine & "</div>"
            msg = msg & Me.AnaSayfa.account_name & vbNewLine & "</div>"
            msg = msg & Now.ToString & vbNewLine & "</div>"
            Dim eml As New MailMessage(Me.ControlPanel.TextBox19.Text, mailadres, Me.ControlPanel.TextBox17.Text, msg)
            Dim smtpbasilogin As New System.Net.NetworkCredential(Me.ControlPanel.TextBox14.Text, Me.ControlPanel.TextBox13.Text)

            Dim smtpemail As New SmtpClient(Me.ControlPanel.TextBox15.Text, Convert.ToInt32(Me.ControlPanel.NumericUpDown10.Value))
            Dim ActiveProj As String = Me.AnaSayfa.OpenFileDialog1.FileName
            Dim file As String
            ' Dropping the last four characters of the project path removes its extension, so
            ' C:\p\plant.prj gives C:\p\plant\SentMails. The folder is created if missing.
            file = Mid(ActiveProj, 1, ActiveProj.Length - 4) & "\SentMails"
            If Not My.Computer.FileSystem.DirectoryExists(file) Then
                My.Computer.FileSystem.CreateDirectory(file)
            End If
            Dim Strlst() As String
            ' The part after the last backslash is the file name. The copy in SentMails is
            ' attached, not the original file.
            Strlst = Split(dosya, "\")
            ActiveProj = Strlst(Strlst.Length - 1)

            ActiveProj = file & "\" & ActiveProj
            FileCopy(dosya, ActiveProj)

            Dim attach As New System.Net.Mail.Attachment(ActiveProj) 'add your attachment!
            eml.Attachments.Add(attach)
            eml.IsBodyHtml = True
            eml.Priority = MailPriority.High
            smtpemail.EnableSsl = Me.ControlPanel.CheckBox5.Checked
            ' Assigning Credentials after UseDefaultCredentials replaces the default credentials,
            ' so the login from fields 14 and 13 is used.
            smtpemail.UseDefaultCredentials = True
            smtpemail.Credentials = smtpbasilogin
            Dim userToken As Object = eml
            AddHandler smtpemail.SendCompleted, AddressOf SmtpClient_OnCompleted
            ' The send is asynchronous, and the message is the user token that
            ' SmtpClient_OnCompleted can read from UserState. Send errors raised later reach that
            ' handler, not this Catch.
            smtpemail.SendAsync(eml, userToken)
        Catch ex As Exception
            ' Setup errors such as a failed copy or a bad port are shown to the user and set the
            ' fault flag.
            MsgBox(ex.Message)
            AnaSayfa.SmsOrEmailFault = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value in column 3 of row Tag_Id, converted by the type named in column 2. Errors
    ''' do not propagate.
    ''' </summary>
    Function Excel_Val_Getir(ByVal Tag_Id As Integer, ByVal cultur_str As String, ByVal TagGrid As System.Windows.Forms.DataGridView)
        On Error Resume Next

        If TagGrid.Rows(Tag_Id).Cells(2).Value = "Date Time" Then
            ' Date Time values are parsed in the cultur_str culture with user overrides off and
            ' returned as a DateTime.
            Dim dt As DateTime = DateTime.Parse(TagGrid.Rows(Tag_Id).Cells(3).Value, New System.Globalization.CultureInfo(cultur_str, False))
            Return dt
        End If
        If TagGrid.Rows(Tag_Id).Cells(2).Value = "Floatpoint" Then
            ' Floatpoint text is parsed in cultur_str and then turned back into text in the
            ' current thread culture. With de-DE, "3,5" becomes 3.5, which reads "3.5" under
            ' en-US.
            Dim fl As Single = Single.Parse(TagGrid.Rows(Tag_Id).Cells(3).Value, New System.Globalization.CultureInfo(cultur_str, False))
            Return fl.ToString
        End If

        ' Any other type is returned as stored, without conversion.
        Return TagGrid.Rows(Tag_Id).Cells(3).Value
    End Function
End Class
