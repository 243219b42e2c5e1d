' Event handlers act on the form's current object, Last_obje, used as a grid by the PDF export,
' print and XML items and as a chart by the zoom item. The PDF export reads a title from the
' settings row in DataGridView1 that obje_satır_bul_2 finds for Last_obje, then lays the grid out
' page by page. Zooming stores a date range in the chart's Tag and adds a Reset button whose Tag
' points back to the chart. Pressing Reset clears that state again and sets the chart's
' DissableGrfIndex entry to False.
Imports DralaLio.AnaSayfa
Imports System.IO
Imports System.Data
Imports System.Xml
Imports System.Security.Cryptography
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Friend WithEvents PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog

    Private Sub ExportPdfToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPdfToolStripMenuItem1.Click
        ' The PDF export is gated on AnaSayfa.Professional, and the check runs before the save
        ' dialog is shown.
        If AnaSayfa.Professional = False Then
            MsgBox("You have not professional license! You can not using this feature.")
            Exit Sub
        End If
        If SaveFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub
        End If
        Try
            ' The row index is stored in the shared obje_satır field, so the PDF title comes from
            ' the settings row for Last_obje.
            obje_satır = obje_satır_bul_2(Last_obje.name)
            Dim pdfDoc As New dbAutoTrack.PDFWriter.Document

            pdfDoc.Title = DataGridView1.Rows(obje_satır).Cells(18).Value
            pdfDoc.Creator = Now()

            Dim page As New dbAutoTrack.PDFWriter.Page(dbAutoTrack.PDFWriter.PageSize.A4)

            Dim g As dbAutoTrack.PDFWriter.Graphics.PDFGraphics = page.Graphics

            'adding some text
            Dim def_font As New System.Drawing.Font("Arial", 10, FontStyle.Regular)
            Dim f As New dbAutoTrack.PDFWriter.PDFFont(def_font, False)

            g.DrawString(50, 50, DataGridView1.Rows(obje_satır).Cells(18).Value, dbAutoTrack.PDFWriter.Graphics.PDFColor.Black, f, 10)
            g.DrawString(450, 50, Now(), dbAutoTrack.PDFWriter.Graphics.PDFColor.Black, f, 10)
            Dim bir As Integer
            ' When the grid shows its blank new-row line, the loop stops at RowCount-2 so that
            ' placeholder is not printed.
            If Last_obje.AllowUserToAddRows = True Then
                bir = 2
            Else : bir = 1
            End If

            Dim cı, sat_y, page_no, sat_h, row_h, cls_w As Integer
            Dim hdr_f As New dbAutoTrack.PDFWriter.PDFFont(Last_obje.Font, False)

            Dim row_font_s As Single = DataGridView1.Font.Size
            ' This is the gap between each separator line and the text drawn below it. For a font
            ' height of 15 it is 9.5.
            Dim row_space As Single = DataGridView1.Font.Height / 2 + 2
            Dim cls_h As Integer = 65
            Dim cls_x As Integer = 50
            page_no = 1

            For cı = 0 To Last_obje.ColumnCount - 1
                g.DrawString(cls_x, cls_h, Last_obje.Columns(cı).HeaderText.ToString, dbAutoTrack.PDFWriter.Graphics.PDFColor.Blue, hdr_f, row_font_s)
                cls_x += Last_obje.Columns(cı).Width
            Next
            ' When bir exceeds RowCount, for example with no rows, only the headers are drawn.
            If Last_obje.RowCount - bir < 0 Then
            Else
                ' With rows 24 high, the headers sit at y 65 and the first row lands at 65 + 4 +
                ' 12 = 81, since each row first adds half its height.
                cls_h += Last_obje.Rows(0).Height / 6

                For sat_h = 0 To Last_obje.RowCount - bir
                    cls_h += Last_obje.Rows(sat_h).Height / 2
                    ' The page break happens after the row's offset is added. That row is then
                    ' moved to the new page, after headers redrawn at y 50: 50 + h/6 + h/2, which
                    ' is 66 for h = 24.
                    If cls_h > 800 Then 'yeni sayfa
                        ' The footer goes onto the page being finished, before it is added to the
                        ' document.
                        g.DrawString(500, 820, "Page No: " & page_no, dbAutoTrack.PDFWriter.Graphics.PDFColor.Silver, f, 10)
                        pdfDoc.Pages.Add(page)
                        page = New dbAutoTrack.PDFWriter.Page(dbAutoTrack.PDFWriter.PageSize.A4)
                        g = page.Graphics
                        page_no += 1
                        cls_h = 50
                        cls_x = 50
                        For cı = 0 To Last_obje.ColumnCount - 1
                            g.DrawString(cls_x, cls_h, Last_obje.Columns(cı).HeaderText.ToString, dbAutoTrack.PDFWriter.Graphics.PDFColor.Blue, hdr_f, row_font_s)
                            cls_x += Last_obje.Columns(cı).Width
                        Next
                        cls_h += Last_obje.Rows(sat_h).Height / 6
                        cls_h += Last_obje.Rows(sat_h).Height / 2
                    End If

                    cls_x = 50
                    For cı = 0 To Last_obje.ColumnCount - 1
                        ' A silver rule is drawn above every cell, 10% wider than the column, so
                        ' the lines of neighbouring columns overlap.
                        g.DrawLine(cls_x, cls_h - row_space, cls_x + CInt(Last_obje.Columns(cı).Width * 1.1), cls_h - row_space, dbAutoTrack.PDFWriter.Graphics.PDFColor.Silver)
                        g.DrawString(cls_x, cls_h, Convert.ToString(Last_obje.Rows(sat_h).Cells(cı).Value), dbAutoTrack.PDFWriter.Graphics.PDFColor.Black, hdr_f, row_font_s)
                        cls_x += Last_obje.Columns(cı).Width
                    Next
                Next
            End If
            ' The page in progress is added at the end, so a grid with no rows still gives a
            ' single page of headers.
            pdfDoc.Pages.Add(page)
            Dim fs As FileStream = New FileStream(SaveFileDialog2.FileName, FileMode.Create, FileAccess.Write)

            Try
                pdfDoc.Generate(fs)
            Finally
                fs.Flush()
                fs.Close()

            End Try
            ' The finished PDF is opened with the application associated with its file type.
            System.Diagnostics.Process.Start(SaveFileDialog2.FileName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub PageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup.Click
        Last_obje.Printing.PageSetup()
    End Sub

    Private Sub PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview.Click
        Last_obje.Printing.PrintPreview()
    End Sub


    Private Sub PrintSeç_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSeç.Click
        Last_obje.Printing.Print(False)
    End Sub
    Private Sub ExportXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportXml.Click
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' The format is set just before Save, so the file is written as XML whatever format
            ' the serializer had before.
            Last_obje.Serializer.Format = SerializationFormat.Xml
            Last_obje.Serializer.Save(SaveFileDialog1.FileName)
        End If

    End Sub


    Private Sub Chart_reset_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim Buttons As Object
        Dim resetBtn As Button = CType(sender, Button)
        ' The handler is detached first, so the button being disposed keeps no reference to this
        ' form method.
        RemoveHandler resetBtn.MouseDown, AddressOf Chart_reset_MouseDown
        ' The sender's Tag holds the chart, set when the zoom was applied.
        Buttons = sender.tag
        Buttons.Tag = ""
        ' This removes every child control of the chart, the Reset button included.
        Buttons.controls.clear()
        ' Disposal is queued with BeginInvoke, so it runs after this MouseDown handler has
        ' returned rather than inside the button's own event.
        Me.BeginInvoke(New MethodInvoker(AddressOf resetBtn.Dispose))
        DissableGrfIndex(obje_satır_bul_2(Buttons.Name)) = False


    End Sub
    Private Sub ZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem.Click


        ChartZoom.StartDate.Value = DateTime.FromOADate(Last_obje.ChartAreas(0).AxisX.Minimum)
        ChartZoom.EndDate.Value = DateTime.FromOADate(Last_obje.ChartAreas(0).AxisX.Maximum)
        Dim Buttons As Button

        If ChartZoom.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The range is kept as two date strings joined by Chr(2). Reset clears it back to an
            ' empty string.
            Last_obje.Tag = ChartZoom.StartDate.Value.ToString & Chr(2) & ChartZoom.EndDate.Value.ToString
            Buttons = New Button
            Buttons.Text = "Reset"
            Buttons.Name = Last_obje.name & "Button"
            ' The Tag links back to the chart, so Chart_reset_MouseDown can find which chart to
            ' reset.
            Buttons.Tag = Last_obje
            AddHandler Buttons.MouseDown, AddressOf Chart_reset_MouseDown
            Last_obje.controls.add(Buttons)
        End If
    End Sub


End Class
