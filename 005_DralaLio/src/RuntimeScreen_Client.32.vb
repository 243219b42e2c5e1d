' Handles three menu actions for the chart held in Last_obje: choosing which data series it shows,
' exporting its points to an Excel workbook, and exporting a picture of it to a one-page PDF. The
' series editor and the PDF export find the chart's row in DataGridView1 by the chart's name. They
' read the connection string, save path and title from cells of that row. The series editor
' rewrites cell 20 and saves the chart as XML to the path in cell 1, keeping the row and the saved
' file in step. Both exports stop unless AnaSayfa.Professional is True.
Imports System.IO
Imports OfficeOpenXml

Imports Dundas.Charting.WinControl
Imports dbAutoTrack.PDFWriter.Graphics
Imports dbAutoTrack.PDFWriter

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

#Region " Olaylar "

    Private Sub SeriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeriesToolStripMenuItem.Click
        ' Any error jumps to the end and shows its message, which can leave the chart only partly
        ' rebuilt.
        On Error GoTo son
        ' Refills the dialog's grid with one checked, salmon-coloured row per current series,
        ' holding its name and Y value member.
        ChartSeries.DataGridView1.Rows.Clear()
        Dim j As Integer
        ' Row of this chart in DataGridView1; cells 1, 2 and 20 of this row are read or written
        ' below.
        Dim iSatır As Integer = obje_satır_bul(Last_obje.name)

        For j = 0 To Last_obje.Series.Count - 1
            ChartSeries.DataGridView1.Rows.Add(Last_obje.Series(j).Name, Last_obje.Series(j).ValueMembersY, True)
            ChartSeries.DataGridView1.Rows(ChartSeries.DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = System.Drawing.Color.Salmon
        Next

        ChartSeries.ConnectionStr = DataGridView1.Rows(iSatır).Cells(2).Value

        ' The first series is kept as a template before all series are removed, so new series copy
        ' its type, axes and chart area. With no series this line fails and the error is shown.
        Dim serL As Series : serL = Last_obje.Series(0)

        If ChartSeries.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' If OK is pressed with no row checked, the loop ends at Exit Sub and the chart is
            ' left as it was; one checked row is enough to jump to secimVar.
            For j = 0 To ChartSeries.DataGridView1.RowCount - 1
                If ChartSeries.DataGridView1.Rows(j).Cells(2).Value = True Then
                    GoTo secimVar
                End If
            Next
            Exit Sub
secimVar:

            'chart eski değerler siliniyor
            Last_obje.DataSource = Nothing
            ' VB evaluates the For bound once, so calling RemoveAt(0) Count times removes every
            ' series after their points are cleared; the Clear that follows leaves the collection
            ' empty either way.
            For j = 0 To Last_obje.Series.Count - 1
                Last_obje.Series(Last_obje.Series.Item(j).Name).Points.Clear()
            Next
            For j = 0 To Last_obje.Series.Count - 1
                Last_obje.Series.RemoveAt(0)
            Next

            Last_obje.Series.Clear()

            ' Cell 20 is rebuilt below as each checked Y member followed by ChrW(2). For example,
            ' members A and B give "A" & ChrW(2) & "B" & ChrW(2).
            DataGridView1.Rows(iSatır).Cells(20).Value = ""

            For j = 0 To ChartSeries.DataGridView1.RowCount - 1
                If ChartSeries.DataGridView1.Rows(j).Cells(2).Value = True Then

                    ' Each checked row becomes a new series that takes its type, X axis, chart
                    ' area and X member from the saved template, and its name and Y member from
                    ' the dialog row.
                    Dim serTemp As Dundas.Charting.WinControl.Series : serTemp = New Dundas.Charting.WinControl.Series()
                    serTemp.Name = ChartSeries.DataGridView1.Rows(j).Cells(0).Value
                    serTemp.Type = serL.Type
                    serTemp.XAxisType = serL.XAxisType
                    serTemp.ChartArea = serL.ChartArea
                    serTemp.ValueMemberX = serL.ValueMemberX
                    serTemp.XValueType = serL.XValueType
                    serTemp.ValueMembersY = ChartSeries.DataGridView1.Rows(j).Cells(1).Value 'series kayadaki değer

                    ' Empty points copy the new series' own colour, border and marker settings, so
                    ' gaps are drawn in the series' own style.
                    serTemp.EmptyPointStyle.Color = serTemp.Color
                    serTemp.EmptyPointStyle.BorderWidth = serTemp.BorderWidth
                    serTemp.EmptyPointStyle.BorderColor = serTemp.Color
                    serTemp.EmptyPointStyle.MarkerColor = serTemp.Color
                    serTemp.EmptyPointStyle.MarkerSize = serTemp.MarkerSize
                    serTemp.EmptyPointStyle.MarkerStyle = serTemp.MarkerStyle
                    serTemp.EmptyPointStyle.BorderStyle = serTemp.BorderStyle
                    ' The default tooltip shows the Y value with thousands separators and two
                    ' decimals, so 1234.5 shows as 1,234.50.
                    If serTemp.ToolTip = "" Then
                        serTemp.ToolTip = "#VALY{#,#.00}"
                    End If

                    Last_obje.Series.Add(serTemp)

                    DataGridView1.Rows(iSatır).Cells(20).Value &= ChartSeries.DataGridView1.Rows(j).Cells(1).Value & ChrW(2)

                End If
            Next

            ' Saves the rebuilt chart as XML to the path held in cell 1 of the chart's row.
            Last_obje.Serializer.Format = System.Data.SerializationFormat.Xml
            Last_obje.Serializer.Save(DataGridView1.Rows(iSatır).Cells(1).Value)
            obje.tag = ""
        End If
        Exit Sub
son:
        MsgBox(Err.Description)

    End Sub


    Private Sub ExportExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportExcelToolStripMenuItem.Click
        If AnaSayfa.Professional = False Then
            MsgBox("You have not professional license! You can not using this feature.")
            Exit Sub
        End If
        ExportChartExcelExcellYokmus()
    End Sub

    ''' <summary>
    ''' Row 1 holds headers. Column A holds X values taken only from the first series. Each series i
    ''' fills column i+2 from row 2 down, so rows match by point index, not by X value.
    ''' </summary>
    Private Sub ExportChartExcelExcellYokmus()

        Try

            Dim sf As SaveFileDialog = New SaveFileDialog()
            sf.Filter = "Excel files (*.xlsx)|*.xlsx"

            If sf.ShowDialog() = DialogResult.OK Then

                Using excelPkg As New ExcelPackage()
                excelPkg.Workbook.Worksheets.Add("Sheet 1")
                excelPkg.Workbook.Worksheets(1).Cells(1, 1).Value = "X axis value"

                For i As Integer = 0 To Last_obje.Series.Count - 1

                    excelPkg.Workbook.Worksheets(1).Cells(1, i + 2).Value = Last_obje.Series(i).name.ToString

                    Dim K = 2
                    For Each dp As DataPoint In Last_obje.Series(i).Points

                        If i = 0 Then
                            ' When the first series' XValueType is 8, 9 or 10 and its Type is
                            ' neither 15 nor 16, X is read as an OLE Automation date and written
                            ' as date text; otherwise it is written as number text.
                            If (Last_obje.Series(i).XValueType = 8 Or Last_obje.Series(i).XValueType = 9 Or Last_obje.Series(i).XValueType = 10) And Last_obje.Series(i).Type <> 15 And Last_obje.Series(i).Type <> 16 Then
                                Dim tarih As System.DateTime
                                tarih = System.DateTime.FromOADate(dp.XValue)

                                excelPkg.Workbook.Worksheets(1).Cells(K, 1).Value = tarih.ToString
                            Else
                                excelPkg.Workbook.Worksheets(1).Cells(K, 1).Value = dp.XValue.ToString
                            End If
                        End If

                        ' Only the first Y value of each point is written, and it is stored as
                        ' text rather than as a number.
                        excelPkg.Workbook.Worksheets(1).Cells(K, i + 2).Value = dp.YValues(0).ToString
                        K = K + 1
                    Next

                Next

                ' The Using block disposes the package once the workbook is saved to the chosen
                ' file.
                Dim excelFile = New FileInfo(sf.FileName)
                excelPkg.SaveAs(excelFile)
                End Using

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub ExportPdfToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPdfToolStripMenuItem.Click

        If AnaSayfa.Professional = False Then
            MsgBox("You have not professional license! You can not using this feature.")
            Exit Sub
        End If

        If SaveFileDialog2.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Try

            ' Cell 18 of this row supplies both the document title and the header text.
            obje_satır = obje_satır_bul_2(Last_obje.name)

            Dim pdfDocument As Document
            pdfDocument = New Document()
            pdfDocument.Title = DataGridView1.Rows(obje_satır).Cells(18).Value
            pdfDocument.Creator = Now

            Dim pdfPage As Page

            pdfPage = New Page(PageSize.A4)

            Dim g As PDFGraphics
            g = pdfPage.Graphics

            Dim drawFont As System.Drawing.Font
            drawFont = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)

            Dim headerFont As PDFFont
            headerFont = New PDFFont(drawFont, False)

            g.DrawString(50, 50, DataGridView1.Rows(obje_satır).Cells(18).Value, PDFColor.Black, headerFont, 10)
            g.DrawString(450, 50, Now, PDFColor.Black, headerFont, 10)

            Dim ms As New MemoryStream

            ' The stream is rewound after the JPEG is written; otherwise Image.FromStream would
            ' start reading at the end.
            Last_obje.SaveAsImage(ms, Dundas.Charting.WinControl.ChartImageFormat.Jpeg)
            ms.Position = 0
            Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(ms)

            Dim h As Integer : h = img.Height
            Dim w As Integer : w = img.Width

            ' The image is scaled to fit 500 by 750 while keeping its shape. A 1000x1500 image has
            ' ratio 0.667: h becomes 750 and w 500. A 1200x600 image has ratio 2: only the width
            ' rule applies, giving 500x250.
            Dim ratio As Single : ratio = w / h
            If h > 750 Then
                h = 750
                w = h * ratio
            End If

            If w > 500 Then
                w = 500
                h = w / ratio
            End If

            ' Placed at (50,65), just below the header line drawn at y=50, with a 1-unit white
            ' border.
            g.DrawImage(img, 50, 65, w, h, SizeMode.Autosize, New dbAutoTrack.PDFWriter.Border(1, PDFColor.White, dbAutoTrack.PDFWriter.LineStyle.Solid))

            pdfDocument.Pages.Add(pdfPage)

            Dim f As FileStream = New FileStream(SaveFileDialog2.FileName, FileMode.Create, FileAccess.Write)
            ' The file, image, memory stream and font are closed even if Generate throws; that
            ' error then reaches the outer Catch and is shown.
            Try
                pdfDocument.Generate(f)
            Finally
                f.Flush()
                f.Close()
                img.Dispose()
                ms.Close()
                drawFont.Dispose()
            End Try

            ' Opens the saved PDF with whatever program the system links to the file type.
            System.Diagnostics.Process.Start(SaveFileDialog2.FileName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try


    End Sub

#End Region

End Class
