' Builds a PDF report on a background worker from several grids and a chart image, writes it to a
' timestamped file and can open it afterwards. The DoWork handler unpacks twelve positional
' arguments and sizes the page from the table's column widths. It then draws a header line, the
' optional chart, the optional table with a sums/difference row, and up to five lines of paired
' footer values. A single vertical cursor moves down the page; once it passes the bottom margin,
' the page is numbered and added to the document, and drawing continues on a fresh page. Flag
' cells in the selected recipe row decide whether totals are printed, whether the path is returned
' in e.Result, and whether the file is opened.
Imports System.Net.Sockets
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports dbAutoTrack.PDFWriter
Imports dbAutoTrack.PDFWriter.Graphics
Imports System.ComponentModel
Imports System.IO.Ports
Imports Microsoft.VisualBasic.PowerPacks
Imports Ionic.Zip
Imports Neodynamic.SDK.Barcode

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the worker thread. The caller must pack e.Argument as an indexable collection in
    ''' exactly the order unpacked below, since each slot is read by position and converted by late
    ''' binding. Any bad cast or out-of-range row ends in the catch at the bottom.
    ''' </summary>
    Private Sub PdfRaporBackWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try

            Dim seq_in As Boolean = e.Argument(0)
            Dim rapor_chartı As Dundas.Charting.WinControl.Chart = e.Argument(1)
            Dim raporda_product_silinsin As Boolean = e.Argument(2)
            Dim BlankDatagrid As DataGridView = e.Argument(3)
            Dim istenen_data_gridview_row_int As Integer = e.Argument(4)
            Dim istenen_reçete_satır As Integer = e.Argument(5)
            Dim istenen_reçete_grid As DataGridView = e.Argument(6)
            Dim user_ismi As String = e.Argument(7)
            Dim seq_grid As DataGridView = e.Argument(8)
            Dim vardiya_grid As DataGridView = e.Argument(9)
            Dim sutun_ismi_array_pdf As String() = e.Argument(10)
            Dim chart_resim_b1 As MemoryStream = e.Argument(11)

            ' Title comes from the selected recipe row's first cell and Author from the user name;
            ' Creator receives the current time.
            Dim pdf_document As New dbAutoTrack.PDFWriter.Document

            pdf_document.Title = istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(0).Value
            pdf_document.Author = user_ismi
            pdf_document.Creator = Now

            ' Sum of all table column widths, used only to size the page. It stays 0 when the row
            ' index is negative, which then yields the minimum page size.
            Dim blank_datagrid_kolonları_boyutu As Integer

            If istenen_data_gridview_row_int >= 0 Then
                For r = 0 To BlankDatagrid.ColumnCount - 1
                    blank_datagrid_kolonları_boyutu = blank_datagrid_kolonları_boyutu + BlankDatagrid.Columns(r).Width
                Next
            End If

            ' Vertical step for the footer lines; it is replaced by the table's first row height
            ' when a table is drawn.
            Dim gridwidth_sabit As Integer = 22
            ' In this method the "height" variables hold horizontal positions, since they are the
            ' x argument of DrawString and advance by column widths. The "width" variables hold
            ' vertical positions. The page is made 100 units wider than the table and about 1.414
            ' times as tall, the A paper-series ratio; the product is rounded when stored in an
            ' Integer.
            Dim gridheight_sabit_pdf As Integer = blank_datagrid_kolonları_boyutu + 100
            Dim gridwidth_sabit_pdf As Integer

            gridwidth_sabit_pdf = gridheight_sabit_pdf * 1.414

            ' If either dimension is below its floor, both are replaced together. Example: columns
            ' totalling 480 give 580 by 820, so both are reset to 590 by 850. Columns totalling
            ' 1000 give 1100 by 1555, which are kept.
            If gridwidth_sabit_pdf < 850 Or gridheight_sabit_pdf < 590 Then
                gridwidth_sabit_pdf = 850
                gridheight_sabit_pdf = 590
            End If

            ' The current page's graphics are reassigned whenever a new page starts, so all later
            ' drawing goes to the newest page.
            Dim pdf_sayfa As New dbAutoTrack.PDFWriter.Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)

            Dim pdf_gCore As PDFGraphics = pdf_sayfa.Graphics
            Dim my_Font_faz_ismi As New Font("Arial", 10, FontStyle.Regular)
            Dim fntPDFBase As New PDFFont(my_Font_faz_ismi, False)

            ' Header line at y = 50: recipe name, user name and current time at fixed x positions
            ' 50, 225 and 450.
            pdf_gCore.DrawString(50, 50, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(0).Value, PDFColor.Black, fntPDFBase, 10)
            pdf_gCore.DrawString(225, 50, user_ismi, PDFColor.Black, fntPDFBase, 10)
            pdf_gCore.DrawString(450, 50, Now, PDFColor.Black, fntPDFBase, 10)

            Dim gridwidth As Integer
            Dim gridheight As Integer

            ' Chart mode prints a caption at y = 65 from column 18 of the seq_grid row that
            ' obje_satır_bul_rapor finds for the chart's name, then the chart image below it.
            If seq_in Then
                pdf_gCore.DrawString(50, 65, seq_grid.Rows(obje_satır_bul_rapor(rapor_chartı.Name, seq_grid)).Cells(18).Value, PDFColor.Black, fntPDFBase, 10)

                Dim img As System.Drawing.Image
                ' The image is copied into a new Bitmap before the source is disposed and the
                ' stream closed, because a GDI+ image loaded from a stream needs that stream open
                ' for its lifetime.
                Using chart_kaynak As System.Drawing.Image = System.Drawing.Image.FromStream(chart_resim_b1)
                    img = New System.Drawing.Bitmap(chart_kaynak)
                End Using
                chart_resim_b1.Close()
                Dim chartheight As Integer

                Dim chartwidth As Integer

                chartheight = img.Height
                chartwidth = img.Width
                Dim chart_en_boy_oranı As Single = chartwidth / chartheight

                ' Height is capped at 750 first, then width at 500, both keeping the ratio, so the
                ' second cap can shrink the height further. Example: a 1000 by 600 chart (ratio
                ' 1.667) passes the height check, then becomes 500 by 300.
                If chartheight > 750 Then
                    chartheight = 750
                    chartwidth = (chartheight * chart_en_boy_oranı)
                End If

                If chartwidth > 500 Then
                    chartwidth = 500
                    chartheight = chartwidth / chart_en_boy_oranı
                End If

                pdf_gCore.DrawImage(img, 50, 80, chartwidth, chartheight, dbAutoTrack.PDFWriter.SizeMode.KeepAspectRatio, New dbAutoTrack.PDFWriter.Border(1, PDFColor.White, 0))
                ' gridwidth starts at 0, so the cursor lands at the scaled height plus 105. That
                ' is 25 units below the chart's bottom edge, since the chart starts at y = 80; for
                ' a 300 high chart the cursor is at 405.
                gridwidth += chartheight + 105
            Else
                ' Without a chart, the cursor starts just under the header line.
                gridwidth = 65
            End If

            ' These defaults serve the footer lines when no table is drawn: the form's
            ' DataGridView1 font, with the size taken from seq_grid's font.
            Dim _FontHeader_ As New PDFFont(DataGridView1.Font, False)

            Dim header_font_size As Single
            header_font_size = seq_grid.Font.Size
            ' fontheight is the offset for each separator rule drawn above a row's text, about
            ' half the font height plus 2.
            Dim fontheight As Single = DataGridView1.Font.Height / 2.0 + 2
            Dim sayfa_adeti As Integer = 1

            ' When the flag is False, the whole table and its sums row are skipped and only the
            ' footer follows.
            If raporda_product_silinsin = False Then
            Else
                ' Row 0's height then also sets the footer line spacing after the table.
                If BlankDatagrid.RowCount > 0 Then gridwidth_sabit = BlankDatagrid.Rows(0).Height

                gridheight = 50

                Dim fontHeader As New PDFFont(BlankDatagrid.Font, False)
                _FontHeader_ = fontHeader

                ' Table caption from column 18 of the seq_grid row given by the fifth argument,
                ' drawn at x = 50 on the current cursor.
                pdf_gCore.DrawString(gridheight, gridwidth, seq_grid.Rows(istenen_data_gridview_row_int).Cells(18).Value, PDFColor.Black, fntPDFBase, 10)

                gridwidth += 15
                Dim drawing_gridwidth As Integer

                ' Column headers are drawn in blue; x advances by each grid column's width, so PDF
                ' columns follow the on-screen widths.
                For z = 0 To BlankDatagrid.ColumnCount - 1
                    pdf_gCore.DrawString(gridheight, gridwidth, BlankDatagrid.Columns(z).HeaderText.ToString, PDFColor.Blue, _FontHeader_, header_font_size)
                    gridheight = gridheight + BlankDatagrid.Columns(z).Width
                Next

                ' With AllowUserToAddRows, the last row is the empty new-row placeholder and is
                ' left out. The loop below therefore ends at RowCount - 2 instead of RowCount - 1.
                If BlankDatagrid.AllowUserToAddRows Then
                    drawing_gridwidth = 2
                Else
                    drawing_gridwidth = 1
                End If

                ' With no data rows, for example only the placeholder, control jumps past the rows
                ' and sums straight to the footer; the headers are already drawn.
                If BlankDatagrid.RowCount - drawing_gridwidth < 0 Then
                    GoTo sonraki_baslik_atla
                End If

                gridwidth = gridwidth + BlankDatagrid.Rows(0).Height / 6

                ' One running total per column, filled only when recipe column 29 is True.
                Dim Columnsum() As Double
                ReDim Columnsum(BlankDatagrid.ColumnCount - 1)

                Dim y As Integer
                For y = 0 To BlankDatagrid.RowCount - drawing_gridwidth
                    gridwidth = gridwidth + (BlankDatagrid.Rows(y).Height / 2)

                    ' Each row first advances the cursor by half its height. Once the cursor
                    ' passes 50 units above the page bottom, the page is numbered near the bottom
                    ' centre and added. A fresh page then starts at y = 50 with the column headers
                    ' redrawn, so each continuation page of the table has headers.
                    If gridwidth > gridwidth_sabit_pdf - 50 Then

                        pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
                        pdf_document.Pages.Add(pdf_sayfa)
                        pdf_sayfa = New Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)
                        pdf_gCore = pdf_sayfa.Graphics
                        sayfa_adeti += 1
                        gridwidth = 50
                        gridheight = 50
                        For z = 0 To BlankDatagrid.ColumnCount - 1
                            pdf_gCore.DrawString(gridheight, gridwidth, BlankDatagrid.Columns(z).HeaderText.ToString, PDFColor.Blue, _FontHeader_, header_font_size)
                            gridheight = gridheight + BlankDatagrid.Columns(z).Width
                        Next
                        ' These are the same offsets as on the first page: a sixth of the row
                        ' height under the headers, then the half-row step this row already took
                        ' on the old page.
                        gridwidth = gridwidth + BlankDatagrid.Rows(y).Height / 6
                        gridwidth = gridwidth + (BlankDatagrid.Rows(y).Height / 2)
                    End If

                    gridheight = 50

                    For z = 0 To BlankDatagrid.ColumnCount - 1
                        ' Silver rule from the column's x to 10% past its width, placed fontheight
                        ' above the text to separate this row from the previous one.
                        ' Convert.ToString turns a Nothing cell into an empty string.
                        pdf_gCore.DrawLine(gridheight, gridwidth - fontheight, gridheight + CInt(BlankDatagrid.Columns(z).Width * 1.1), gridwidth - fontheight, PDFColor.Silver)
                        pdf_gCore.DrawString(gridheight, gridwidth, Convert.ToString(BlankDatagrid.Rows(y).Cells(z).Value), PDFColor.Black, _FontHeader_, header_font_size)
                        gridheight = gridheight + BlankDatagrid.Columns(z).Width
                        ' IsNumeric also accepts text that parses as a number, so such cells are
                        ' summed too; other cells are skipped one by one.
                        If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(29).Value = True Then
                            If IsNumeric(BlankDatagrid.Rows(y).Cells(z).Value) Then
                                Columnsum(z) = Columnsum(z) + BlankDatagrid.Rows(y).Cells(z).Value
                            End If
                        End If
                    Next
                Next
                ' After the For loop, y is one past the last row drawn, and Math.Min clamps it to
                ' a valid row index. Example: with 5 rows including the placeholder, the loop runs
                ' 0 to 3 and y ends at 4, so row 4's height is used.
                If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(29).Value = True Then
                    gridwidth = gridwidth + BlankDatagrid.Rows(Math.Min(y, BlankDatagrid.RowCount - 1)).Height / 2
                    gridheight = 50
                    For z = 0 To BlankDatagrid.ColumnCount - 1

                        ' The kind of total is chosen from row 0 only. A numeric first cell prints
                        ' the column sum. A date in both the first and last data rows prints their
                        ' difference. Any other column gets neither rule nor text.
                        If IsNumeric(BlankDatagrid.Rows(0).Cells(z).Value) Then 'sum'a eklenecek
                            pdf_gCore.DrawLine(gridheight, gridwidth - fontheight, gridheight + CInt(BlankDatagrid.Columns(z).Width * 1.1), gridwidth - fontheight, PDFColor.Silver)
                            pdf_gCore.DrawString(gridheight, gridwidth, "Sum=" + Columnsum(z).ToString, PDFColor.Black, _FontHeader_, header_font_size)
                        ElseIf IsDate(BlankDatagrid.Rows(0).Cells(z).Value) And IsDate(BlankDatagrid.Rows(BlankDatagrid.RowCount - drawing_gridwidth).Cells(z).Value) Then
                            Dim dtStart As DateTime = BlankDatagrid.Rows(0).Cells(z).Value
                            Dim dtEnd As DateTime = BlankDatagrid.Rows(BlankDatagrid.RowCount - drawing_gridwidth).Cells(z).Value

                            Dim dtDiff As TimeSpan = dtEnd.Subtract(dtStart)
                            pdf_gCore.DrawLine(gridheight, gridwidth - fontheight, gridheight + CInt(BlankDatagrid.Columns(z).Width * 1.1), gridwidth - fontheight, PDFColor.Silver)

                            ' A span under one day goes to the branch below, without a day count.
                            If dtDiff.TotalDays >= 1 Then
                                ' y is reused here for whole days, after its last use as a row
                                ' index. Example: a span of 1 day 2 hours has TotalDays about
                                ' 1.083, so y = 1 and the remaining 7,200,000 ms go to
                                ' GetTime_from_ms. CLng keeps the product in 64 bits; as Integer
                                ' it would overflow from 25 days on.
                                y = Int(dtDiff.TotalDays)
                                pdf_gCore.DrawString(gridheight, gridwidth, "Diff=" & y & " day " & GetTime_from_ms(dtDiff.TotalMilliseconds - (CLng(y) * 86400000)), PDFColor.Black, _FontHeader_, header_font_size)
                            Else  ''''sum'a toplamlara eklenmeyecek
                                ' A negative span (last date before the first) prints no text,
                                ' though the rule above is still drawn.
                                If dtDiff.TotalMilliseconds >= 0 Then
                                    pdf_gCore.DrawString(gridheight, gridwidth, "Diff=" & GetTime_from_ms(dtDiff.TotalMilliseconds), PDFColor.Black, _FontHeader_, header_font_size)
                                End If
                            End If
                        End If
                        gridheight = gridheight + BlankDatagrid.Columns(z).Width
                    Next
                End If

            End If
sonraki_baslik_atla:
            ' Gap before the footer of twice the step: 44 units when no table was drawn, or twice
            ' the first row height after one. The jump for an empty table also lands here.
            gridwidth = gridwidth + (gridwidth_sabit * 2)

            ' This and the later break checks start a new page without redrawing table headers;
            ' they only reset the cursor to 50.
            If gridwidth > gridwidth_sabit_pdf - 50 Then
                pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
                pdf_document.Pages.Add(pdf_sayfa)
                pdf_sayfa = New Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)
                pdf_gCore = pdf_sayfa.Graphics
                gridwidth = 50
                sayfa_adeti += 1
            End If
            ' Footer lines come in pairs: recipe columns 30-34 on the left at x = 50, and 35-39 on
            ' the right. Each cell holds a name whose position in sutun_ismi_array_pdf selects the
            ' vardiya_grid row whose column 3 is printed. Empty or "NotSet" cells, and names
            ' IndexOf cannot find (-1), print nothing, but the line spacing still applies.
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(30).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(30).Value <> "NotSet" Then
                ' The fifth argument's variable is reused as this lookup index from here on.
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(30).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString(50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If

            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(35).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(35).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(35).Value)
                If istenen_data_gridview_row_int > -1 Then

                    ' Right-hand x is the midpoint between the 50 margin and the page's right
                    ' edge; on a 590 wide page that is (590 - 50) / 2 + 50 = 320.
                    pdf_gCore.DrawString((gridheight_sabit_pdf - 50) / 2 + 50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If

            ' Each pair shares one line. The cursor then moves one step down, and the same break
            ' check runs before the next pair.
            gridwidth = gridwidth + gridwidth_sabit

            If gridwidth > gridwidth_sabit_pdf - 50 Then
                pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
                pdf_document.Pages.Add(pdf_sayfa)
                pdf_sayfa = New Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)
                pdf_gCore = pdf_sayfa.Graphics
                gridwidth = 50
                sayfa_adeti += 1
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(31).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(31).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(31).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString(50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(36).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(36).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(36).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString((gridheight_sabit_pdf - 50) / 2 + 50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If

            gridwidth = gridwidth + gridwidth_sabit

            If gridwidth > gridwidth_sabit_pdf - 50 Then
                pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
                pdf_document.Pages.Add(pdf_sayfa)
                pdf_sayfa = New Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)
                pdf_gCore = pdf_sayfa.Graphics
                gridwidth = 50
                sayfa_adeti += 1
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(32).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(32).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(32).Value)

                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString(50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(37).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(37).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(37).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString((gridheight_sabit_pdf - 50) / 2 + 50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If

            gridwidth = gridwidth + gridwidth_sabit

            If gridwidth > gridwidth_sabit_pdf - 50 Then
                pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
                pdf_document.Pages.Add(pdf_sayfa)
                pdf_sayfa = New Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)
                pdf_gCore = pdf_sayfa.Graphics
                gridwidth = 50
                sayfa_adeti += 1
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(33).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(33).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(33).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString(50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(38).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(38).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(38).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString((gridheight_sabit_pdf - 50) / 2 + 50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If

            gridwidth = gridwidth + gridwidth_sabit

            If gridwidth > gridwidth_sabit_pdf - 50 Then
                pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
                pdf_document.Pages.Add(pdf_sayfa)
                pdf_sayfa = New Page(gridheight_sabit_pdf, gridwidth_sabit_pdf)
                pdf_gCore = pdf_sayfa.Graphics
                gridwidth = 50
                sayfa_adeti += 1
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(34).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(34).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(34).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString(50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(39).Value <> "" And istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(39).Value <> "NotSet" Then
                istenen_data_gridview_row_int = Array.IndexOf(sutun_ismi_array_pdf, istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(39).Value)
                If istenen_data_gridview_row_int > -1 Then

                    pdf_gCore.DrawString((gridheight_sabit_pdf - 50) / 2 + 50, gridwidth, vardiya_grid.Rows(istenen_data_gridview_row_int).Cells(3).Value, PDFColor.Black, _FontHeader_, header_font_size)
                End If
            End If

            ' The last page is numbered and added here, so the document has at least one page even
            ' if nothing overflowed.
            pdf_gCore.DrawString(gridheight_sabit_pdf / 2 - 20, gridwidth_sabit_pdf - 30, "Page No: " & sayfa_adeti, PDFColor.Silver, fntPDFBase, 10)
            pdf_document.Pages.Add(pdf_sayfa)

            Dim dosya_ismi As String
            ' The timestamp suffix uses unpadded parts separated by dots, so 9:05:07 becomes
            ' "9.5.7". Milliseconds are included, so runs within the same second still get
            ' distinct names.
            dosya_ismi = " " & Now.Month & "." & Now.Day & "." & Now.Year & " " & Now.Hour & "." & Now.Minute & "." & Now.Second & "." & Now.Millisecond
            ' Recipe column 18 is used as the folder and column 0 as the base name. The folder
            ' must already exist, since FileStream does not create directories.
            dosya_ismi = istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(18).Value & "\" & istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(0).Value & dosya_ismi & ".pdf"

            ' FileMode.Create replaces any existing file with the same name.
            Dim pdf_file_path As New System.IO.FileStream(dosya_ismi, System.IO.FileMode.Create, System.IO.FileAccess.Write)

            ' Finally flushes and closes the stream even when Generate throws, releasing the file
            ' handle before the exception reaches the outer catch.
            Try
                pdf_document.Generate(pdf_file_path)
            Finally
                pdf_file_path.Flush()

                pdf_file_path.Close()
            End Try
            ' When recipe column 20 is True, a two-item ArrayList holding the path and the recipe
            ' row index goes to the RunWorkerCompleted handler through e.Result.
            If (dosya_ismi <> "") And (istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(20).Value = True) Then
                Dim returnvalue As New ArrayList
                returnvalue.Add(dosya_ismi)
                returnvalue.Add(istenen_reçete_satır)
                e.Result = returnvalue
            End If

            ' When column 19 is True, the file is opened through the shell with the program
            ' associated with .pdf files.
            If istenen_reçete_grid.Rows(istenen_reçete_satır).Cells(19).Value = True Then
                If My.Computer.FileSystem.FileExists(dosya_ismi) = True Then
                    System.Diagnostics.Process.Start(dosya_ismi)

                End If
            End If

        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown, so RunWorkerCompleted sees no
            ' Error for this run.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
