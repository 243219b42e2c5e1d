Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Controls "

#End Region

#Region " PrintPreview & Print Events "

    ''' <summary>
    ''' Both print handlers run the same gate first: a printer choice, then a resolution check, then
    ''' a fresh render by PanelYazdır into bmp, which is left Nothing when rendering fails.
    ''' </summary>
    Private Sub PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview.Click

        Try
            If PrinterCombo.Text = "" Then MsgBox("First of all select printer") : Return
            ' LemonChiffon marks a resolution box that was clicked but not yet confirmed with
            ' Enter, so it is validated here before Salmon (invalid) is tested.
            If PrintResolution.BackColor = Color.LemonChiffon Then DpiValGir()
            If PrintResolution.BackColor = Color.Salmon Then MsgBox("Print resolution invalid!") : Return

            PanelYazdır()
            ' PanelYazdır shows its own error and sets bmp to Nothing on failure, so there is
            ' nothing to preview.
            If bmp Is Nothing Then Return
            If PrinterLandspace.Text = "Landscape" Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            PrintPreviewDialog1.Document = PrintDocument1
            ' The preview raises PrintDocument1_PrintPage, which draws the bmp just rendered.
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the preview, exceptions here are not caught in this method.
    ''' </summary>
    Private Sub Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click

        If PrinterCombo.Text = "" Then MsgBox("First of all select printer") : Return
        If PrintResolution.BackColor = Color.LemonChiffon Then DpiValGir()
        If PrintResolution.BackColor = Color.Salmon Then MsgBox("Print resolution invalid!") : Return

        PanelYazdır()
        If bmp Is Nothing Then Return
        If PrinterLandspace.Text = "Landscape" Then
            PrintDocument1.DefaultPageSettings.Landscape = True
        Else
            PrintDocument1.DefaultPageSettings.Landscape = False
        End If

        ' The "Print Image File" entry writes the rendered bitmap to disk instead of sending it to
        ' a printer.
        If PrinterCombo.Text = "Print Image File" Then
            ' The folder dialog opens only while no folder has been picked, so later prints reuse
            ' the same folder. If the dialog is cancelled, the path stays empty and the
            ' missing-folder message below is shown.
            If FolderBrowserDialog1.SelectedPath = "" Then FolderBrowserDialog1.ShowDialog()
            If My.Computer.FileSystem.DirectoryExists(FolderBrowserDialog1.SelectedPath) Then

                Dim CalıstırılanDosyaYolu As String
                CalıstırılanDosyaYolu = FolderBrowserDialog1.SelectedPath

                Dim dosya_adi, kayıt_yeri As String
                ' The name joins the current year, month, day, hour, minute, second and
                ' millisecond with underscores; the fields are not zero-padded.
                dosya_adi = DateAndTime.Now.Year & "_" & DateAndTime.Now.Month & "_" & DateAndTime.Now.Day & "_" & DateAndTime.Now.Hour & "_" & DateAndTime.Now.Minute & "_" & DateAndTime.Now.Second & "_" & DateAndTime.Now.Millisecond
                kayıt_yeri = IO.Path.Combine(CalıstırılanDosyaYolu, dosya_adi & ".bmp")
                Dim icerik As Integer

                ' If the timestamped file already exists, "_1", then "_2" and so on are appended
                ' until a free name is found, so no existing file is overwritten.
                While True
                    If Not My.Computer.FileSystem.FileExists(kayıt_yeri) Then
                        bmp.Save(kayıt_yeri)
                        Exit While
                    Else
                        icerik = icerik + 1
                        kayıt_yeri = IO.Path.Combine(CalıstırılanDosyaYolu, dosya_adi & "_" & icerik & ".bmp")
                    End If
                End While
            Else
                MessageBox.Show("Print to file folder not found", FolderBrowserDialog1.SelectedPath)
            End If

        Else
            PrintDocument1.PrinterSettings.PrinterName = PrinterCombo.Text
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' HasMorePages is never set, so each print job is one page with the bitmap at the top-left
    ''' corner.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        e.Graphics.DrawImage(bmp, 0, 0)
    End Sub

    ''' <summary>
    ''' Renders Panel2 and its Label_ and Barcod controls into a new bitmap at the resolution typed
    ''' in PrintResolution, and stores it in bmp for the print handlers.
    ''' </summary>
    Friend Sub PanelYazdır()
        Try
            Dim G As Graphics
            Dim girilendeger As Integer
            G = Me.CreateGraphics
            girilendeger = Me.PrintResolution.Text
            ' Panel coordinates are screen pixels, so every size and position below is scaled by
            ' resolution / screen DpiX. Example: resolution 300, DpiX 96, panel width 400 gives a
            ' 300*400\96 = 1250 pixel wide bitmap.
            Dim LogicalDpi As Integer = G.DpiX
            G.Dispose()
            Dim abb As New Bitmap(girilendeger * Panel2.Width \ LogicalDpi, girilendeger * Panel2.Height \ LogicalDpi)
            ' Setting the bitmap DPI to the typed value keeps its physical size equal to the
            ' panel's size on screen.
            abb.SetResolution(girilendeger, girilendeger)
            Dim PanelSayfa = Graphics.FromImage(abb)
            ' Errors here are swallowed. With no BackgroundImage, DrawImage throws after the white
            ' fill, so the page stays plain white.
            Try
                PanelSayfa.FillRectangle(Brushes.White, New Rectangle(0, 0, (girilendeger * Panel2.Width) / LogicalDpi, (girilendeger * Panel2.Height) / LogicalDpi))
                PanelSayfa.DrawImage(Panel2.BackgroundImage, New Point(0, 0))
            Catch ex As Exception
            End Try

            Dim ImageDIR As String
            ' Barcode files are looked up in a folder whose path is the opened file's name with
            ' its last four characters removed, e.g. "form1.abc" becomes "form1".
            ImageDIR = (Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4))

            Dim kntr As Integer
            Dim labelTexts(10000) As String

            Try
            ' Each Label_ text is swapped for the result of PrintPanel.ValueGetir while drawing.
            ' The original text is saved in labelTexts in enumeration order so the Finally block
            ' can restore it.
            For Each ctrl In Panel2.Controls
                If Mid(ctrl.name, 1, 6) = "Label_" Then
                    labelTexts(kntr) = ctrl.Text
                    kntr = kntr + 1
                    ctrl.Text = PrintPanel.ValueGetir(ctrl.Text)
                    Using fonFirca As New SolidBrush(ctrl.Backcolor), yaziFirca As New SolidBrush(ctrl.Forecolor)
                    ' The label's rectangle is filled with its BackColor and its text is drawn at
                    ' its scaled location. Example: X = 48 at 300 dpi over 96 gives 150. The font
                    ' is not scaled.
                    PanelSayfa.FillRectangle(fonFirca, New Rectangle(CInt((girilendeger * ctrl.Location.X) / LogicalDpi), CInt((girilendeger * ctrl.Location.y) / LogicalDpi), CInt((girilendeger * ctrl.Width) / LogicalDpi), CInt((girilendeger * ctrl.Height) / LogicalDpi)))
                    PanelSayfa.DrawString(ctrl.Text, ctrl.Font, yaziFirca, (girilendeger * ctrl.Location.X) / LogicalDpi, (girilendeger * ctrl.Location.Y) / LogicalDpi)
                    End Using
                End If
                If Mid(ctrl.name, 1, 6) = "Barcod" Then
                    ' Tag holds three Chr(2)-separated fields: the barcode file name, a code and a
                    ' text. "NotSet" keeps the value loaded from the file.
                    Dim mystr() As String = Split(ctrl.Tag, Chr(2))
                    Dim AlinacakDosyaYolu As String = ImageDIR & "\" & mystr(0)
                    Using AkisNesnesi As New FileStream(AlinacakDosyaYolu, FileMode.Open)
                    Dim Formatlayici As New BinaryFormatter() With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}
                    ' The barcode object is loaded into BarcodeWizard's builder, then the
                    ' overrides below are applied, and its image is drawn at its native size.
                    BarcodeWizard.BarcodeBuilderUI1.Barcode = Formatlayici.Deserialize(AkisNesnesi)
                    AkisNesnesi.Close()
                    End Using
                    If mystr(1) <> "NotSet" Then BarcodeWizard.BarcodeBuilderUI1.Barcode.Code = PrintPanel.ValueGetir(mystr(1))
                    If mystr(2) <> "NotSet" Then BarcodeWizard.BarcodeBuilderUI1.Barcode.Text = PrintPanel.ValueGetir(mystr(2))
                    Dim konum As New Point
                    konum.X = girilendeger * ctrl.Location.X \ LogicalDpi
                    konum.Y = girilendeger * ctrl.Location.Y \ LogicalDpi
                    PanelSayfa.DrawImage(BarcodeWizard.BarcodeBuilderUI1.Barcode.Image, konum)
                End If
            Next
            Finally
            ' Texts are restored by walking the controls in the same order they were saved. Only
            ' the first islenen labels are restored, which covers a loop that stopped part-way.
            Dim islenen As Integer = kntr
            kntr = 0
            For Each ctrl In Panel2.Controls
                If Mid(ctrl.name, 1, 6) = "Label_" AndAlso kntr < islenen Then
                    ctrl.Text = labelTexts(kntr)
                    kntr = kntr + 1
                End If
            Next
            End Try

            PanelSayfa.Dispose()
            ' The previous bitmap is disposed only after the new one is complete, so bmp always
            ' holds the latest finished render.
            If bmp IsNot Nothing Then bmp.Dispose()
            bmp = abb
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
            ' Clearing bmp here is what makes the print handlers stop after a failed render.
            If bmp IsNot Nothing Then bmp.Dispose()
            bmp = Nothing
        End Try
    End Sub

#End Region

#Region " Panel2.MouseDown "

    ''' <summary>
    ''' Clicking the panel background refills the panel-size boxes from the actual panel size and
    ''' resets their colour. It also records the click point in tik_X/tik_Y and rebuilds
    ''' SelectObjectSec from the names of the current panel controls.
    ''' </summary>
    Private Sub Panel2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseDown

        Try
            Fultekkk.Focus()
            ' The marker control işaret is taken off the panel, so the object list built below
            ' does not include it.
            Panel2.Controls.Remove(işaret)
            getirblok = True
            ToolStripTextBox2.Text = Panel2.Height
            ToolStripTextBox3.Text = Panel2.Width
            ToolStripTextBox2.BackColor = Color.White
            ToolStripTextBox3.BackColor = Color.White
            getirblok = False
            ToolStripStatusLabel5.Text = "Object Name:"
            ToolStripStatusLabel3.Text = "X:"
            ToolStripStatusLabel4.Text = "Y:"
            tik_X = e.Location.X
            tik_Y = e.Location.Y
            SelectObjectSec.Items.Clear()
            Dim ctrl As Control
            For Each ctrl In Panel2.Controls
                SelectObjectSec.Items.Add(ctrl.Name)
            Next
            ' A right click opens the background menu at the cursor. Any other button closes all
            ' three context menus.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                BackgroundMenu.Show(MousePosition)
            Else
                BackgroundMenu.Close()
                BarcodeMenu.Close()
                TagMenu.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try
    End Sub

#End Region

#Region " Print Resulation "

    ''' <summary>
    ''' Only marks the box as edited. Validation happens on Enter or right before printing.
    ''' </summary>
    Private Sub PrintResolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintResolution.Click

        PrintResolution.BackColor = Color.LemonChiffon

    End Sub

    Private Sub PrintResolution_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PrintResolution.KeyDown

        If e.KeyCode = Keys.Enter Then
            DpiValGir()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Valid resolutions are whole numbers from 96 to 1200, e.g. "300" turns green, while "72",
    ''' "1500" and "300.5" turn Salmon. The colour is the only result, and the print handlers read
    ''' it.
    ''' </summary>
    Private Sub DpiValGir()
        If IsNumeric(PrintResolution.Text) = False Then PrintResolution.BackColor = Color.Salmon : Exit Sub
        Dim i As Integer
        For i = 1 To PrintResolution.Text.Length
            ' A decimal point or comma makes the value Salmon even when IsNumeric accepts it.
            If Mid(PrintResolution.Text, i, 1) = "." Or Mid(PrintResolution.Text, i, 1) = "," Then PrintResolution.BackColor = Color.Salmon : Exit Sub
        Next
        If Val(PrintResolution.Text) > 1200 Or Val(PrintResolution.Text) < 96 Then PrintResolution.BackColor = Color.Salmon : Exit Sub
        PrintResolution.BackColor = Color.LightGreen
    End Sub

#End Region

#Region " Panel DrawSize "

    Private Sub ToolStripTextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox2.Click
        ToolStripTextBox2.BackColor = Color.LemonChiffon
    End Sub

    ''' <summary>
    ''' A new panel height is applied only on Enter and only for a whole number from 20 to 9999.
    ''' </summary>
    Private Sub ToolStripTextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox2.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If IsNumeric(ToolStripTextBox2.Text) = False Then ToolStripTextBox2.BackColor = Color.Salmon : Exit Sub
        Dim i As Integer
        For i = 1 To ToolStripTextBox2.Text.Length
            If Mid(ToolStripTextBox2.Text, i, 1) = "." Or Mid(ToolStripTextBox2.Text, i, 1) = "," Then ToolStripTextBox2.BackColor = Color.Salmon : Exit Sub
        Next
        If Val(ToolStripTextBox2.Text) > 9999 Or Val(ToolStripTextBox2.Text) < 20 Then ToolStripTextBox2.BackColor = Color.Salmon : Exit Sub
        For Each ctrl As Control In Panel2.Controls
            ' The height must leave 7 pixels below the lowest control. Example: a control at Y 100
            ' with height 50 needs at least 157.
            If ctrl.Location.Y + ctrl.Height + 7 > Val(ToolStripTextBox2.Text) Then ToolStripTextBox2.BackColor = Color.Salmon : Exit Sub
        Next
        ToolStripTextBox2.BackColor = Color.LightGreen
        Panel2.Height = CInt(Val(ToolStripTextBox2.Text))

    End Sub

    ''' <summary>
    ''' Only the colour is set here. No Enter handler for the width box appears in this class.
    ''' </summary>
    Private Sub ToolStripTextBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.Click
        ToolStripTextBox3.BackColor = Color.LemonChiffon
    End Sub

#End Region

End Class
