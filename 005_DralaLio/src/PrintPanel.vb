Imports System.Drawing.Printing
Imports System.Drawing
Imports System.IO.File

Public Class PrintPanel

    Dim obje As Panel
    Dim bmp As Bitmap

    Function Chr(ByVal i As Integer)
        Dim str(0) As Byte
        str(0) = i
        Return System.Text.Encoding.Default.GetString(str, 0, 1)
    End Function
    Function Asc(ByVal c As Char)
        Dim data As Byte()
        data = System.Text.Encoding.Default.GetBytes(c)
        Return data(0)
    End Function

    ''' <summary>
    ''' Builds the template's panel on first use, renders it and its labels and barcodes into a
    ''' bitmap at the template's resolution, then either saves that bitmap to a folder or sends it
    ''' to a printer. Any exception along the way is shown in a message box rather than raised.
    ''' </summary>
    Friend Sub PanelYazdır(ByVal TemplateName As String)
        Try
            Dim grx As Graphics
            ' Panels are cached on the form by template name, so only the first print of a
            ' template reads the grids through PanelYap, and later prints reuse that panel.
            If obje_sec(TemplateName) = False Then
                PanelYap(TemplateName)
            End If

            grx = Me.CreateGraphics
            ' Screen DPI, used as the divisor that converts panel pixels to bitmap pixels.
            Dim Cevir As Integer = grx.DpiX
            grx.Dispose()
            ' The panel Tag holds four fields separated by Chr(2), written in PanelYap: printer
            ' name or "Print Image File", output folder, resolution and orientation.
            Dim setup() = Split(obje.Tag, Strings.Chr(2))
            Dim resolution As Integer = setup(2)
            ' Example: a 400 pixel wide panel on a 96 DPI screen at resolution 300 gives a bitmap
            ' 300*400/96 = 1250 pixels wide.
            Dim bmp1 As New Bitmap(CInt(resolution * obje.Width / Cevir), CInt(resolution * obje.Height / Cevir))
            bmp1.SetResolution(resolution, resolution)

            Dim gr As Graphics = Graphics.FromImage(bmp1)

            ' If the panel has no background image, DrawImage throws and the empty catch leaves
            ' only the white fill.
            Try
                gr.FillRectangle(Brushes.White, New Rectangle(0, 0, CInt(resolution * obje.Width / Cevir), CInt(resolution * obje.Height / Cevir)))
                gr.DrawImage(obje.BackgroundImage, New Point(0, 0))
            Catch ex As Exception

            End Try

            Dim obj As Object, i As Integer
            Dim tagName As String
            ' Drops the last four characters of the opened file name, so "C:\p\proj.abc" becomes
            ' "C:\p\proj", the folder that holds the serialized barcode files.
            Dim path As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
            ' Keeps each label's stored tag name so the Finally block can put it back after the
            ' text has been replaced by a live value.
            Dim sent(ControlPanel.DataGridView5.RowCount - 1) As String
            Try
            For Each obj In obje.Controls
                ' Label text holds a tag name, and it is replaced by column 3 of the matching
                ' Tag_Creator row. Text "NotSet" prints as "Tag not found", and an unknown name
                ' prints unchanged.
                If Mid(obj.name, 1, 6) = "Label_" Then
                    sent(i) = obj.Text
                    i = i + 1
                    If obj.Text <> "NotSet" Then
                        Dim x As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, obj.Text)
                        If x > -1 Then
                            obj.Text = Tag_Creator.DataGridView1.Rows(x).Cells(3).Value
                        End If
                    Else
                        obj.Text = "Tag not found"
                    End If
                    Using fonFirca As New SolidBrush(CType(obj.Backcolor, Color)), yaziFirca As New SolidBrush(CType(obj.Forecolor, Color))
                    ' Every coordinate is scaled by resolution / Cevir; at 300 and 96 DPI, X = 48
                    ' becomes 14400 / 96 = 150.
                    gr.FillRectangle(fonFirca, New Rectangle(CInt(resolution * obj.Location.X) / Cevir, CInt(resolution * obj.Location.y) / Cevir, CInt(resolution * obj.Width) / Cevir, CInt(resolution * obj.Height) / Cevir))
                    gr.DrawString(obj.Text, obj.Font, yaziFirca, CInt(resolution * obj.Location.X) / Cevir, CInt(resolution * obj.Location.Y) / Cevir)
                    End Using
                End If

                ' Tag fields are the barcode file name, the tag for the barcode code and the tag
                ' for its human-readable text.
                If Mid(obj.name, 1, 6) = "Barcod" Then
                    Dim v() As String = Split(obj.Tag, Strings.Chr(2))
                    Dim str As String = path & "\" & v(0)
                    Using file As New System.IO.FileStream(str, IO.FileMode.Open)
                    ' The binder is constructed with the barcode type, and the result is cast to
                    ' it; the barcode is reloaded from file on every print so that fresh tag
                    ' values are applied to a clean copy.
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter() With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}
                    BarcodeWizard.BarcodeBuilderUI1.Barcode = CType(formatter.Deserialize(file), Neodynamic.SDK.BarcodeProfessional)
                    End Using
                    If v(1) <> "NotSet" Then
                        tagName = v(1)
                        BarcodeWizard.BarcodeBuilderUI1.Barcode.Code = ValueGetir(tagName)

                    End If
                    If v(2) <> "NotSet" Then
                        tagName = v(2)
                        BarcodeWizard.BarcodeBuilderUI1.Barcode.Text = ValueGetir(tagName)
                    End If
                    Dim point1 As New Point
                    point1.X = CInt(resolution * obj.Location.X) / Cevir
                    point1.Y = CInt(resolution * obj.Location.Y) / Cevir
                    gr.DrawImage(BarcodeWizard.BarcodeBuilderUI1.Barcode.Image, point1)
                End If

            Next
            Finally
            Dim islenen As Integer = i
            i = 0
            For Each obj In obje.Controls
                If Mid(obj.name, 1, 6) = "Label_" AndAlso i < islenen Then
                    obj.text = sent(i)
                    i = i + 1
                End If
            Next
            End Try
            gr.Dispose()
            ' The previous bitmap is released, and the new one is kept in the field because
            ' PrintDocument1_PrintPage draws from it.
            If bmp IsNot Nothing Then bmp.Dispose()
            bmp = bmp1
            If setup(3) = "Landscape" Then
                Me.PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                Me.PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            ' The sentinel printer name "Print Image File" means save to the folder in setup(1)
            ' instead of printing.
            If setup(0) = "Print Image File" Then                     'Dosya folder'a kaydetme
                path = setup(1)
                If My.Computer.FileSystem.DirectoryExists(path) Then
                    Dim file_name As String
                    ' Builds a timestamp name from unpadded parts joined by underscores, down to
                    ' milliseconds.
                    file_name = Date.Now.Year & "_" & Date.Now.Month & "_" & Date.Now.Day & "_" & Date.Now.Hour & "_" & Date.Now.Minute & "_" & Date.Now.Second & "_" & Date.Now.Millisecond
                    Dim filename As String = IO.Path.Combine(path, file_name & ".bmp")
                    Dim k As Integer
                    ' When the name is taken, suffixes _1, _2 and so on are tried until an unused
                    ' file name is found.
                    Do
                        If My.Computer.FileSystem.FileExists(filename) = False Then
                            bmp.Save(filename)
                            Exit Do
                        Else
                            k = k + 1
                            filename = IO.Path.Combine(path, file_name & "_" & k & ".bmp")
                        End If
                    Loop
                Else
                    MessageBox.Show("Print to file folder not found", path)
                End If
            Else                                                  'Printre gönderme.
                Me.PrintDocument1.PrinterSettings.PrinterName = setup(0)
                ' Print raises PrintPage, which draws bmp at the page origin.
                Me.PrintDocument1.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        e.Graphics.DrawImage(bmp, 0, 0)
    End Sub

    ''' <summary>
    ''' Controls.Find searches nested controls and matches keys without regard to case, so the exact
    ''' comparison below also requires the same case. On success, obje is set to the control as a
    ''' side effect.
    ''' </summary>
    Public Function obje_sec(ByVal name As String)
        For Each ctrl As Control In Me.Controls.Find(name, True)
            If ctrl.Name = name Then
                obje = ctrl
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Template row columns in DataGridView4: 0 name, 1 printer, 2 background image path, 3 height,
    ''' 4 width, 5 output folder, 6 resolution, 7 orientation. Only the first matching row is used.
    ''' </summary>
    Private Sub PanelYap(ByVal TemplateName As String)
        Dim pnl As New Panel
        pnl.Name = TemplateName
        pnl.BackColor = Color.White
        Dim loc As Point
        For i As Integer = 0 To ControlPanel.DataGridView4.RowCount - 1
            If ControlPanel.DataGridView4.Rows(i).Cells(0).Value = TemplateName Then
                pnl.Tag = ControlPanel.DataGridView4.Rows(i).Cells(1).Value & Strings.Chr(2) & _
    ControlPanel.DataGridView4.Rows(i).Cells(5).Value & Strings.Chr(2) & _
    ControlPanel.DataGridView4.Rows(i).Cells(6).Value & Strings.Chr(2) & _
    ControlPanel.DataGridView4.Rows(i).Cells(7).Value
                If ControlPanel.DataGridView4.Rows(i).Cells(2).Value <> "" Then
                    pnl.BackgroundImage = Image.FromFile(ControlPanel.DataGridView4.Rows(i).Cells(2).Value)
                    pnl.BackgroundImageLayout = ImageLayout.None
                End If
                pnl.Height = ControlPanel.DataGridView4.Rows(i).Cells(3).Value
                pnl.Width = ControlPanel.DataGridView4.Rows(i).Cells(4).Value
                Exit For
            End If
        Next
        ' The panel is added to the form so that obje_sec finds it on later prints.
        Me.Controls.Add(pnl)

        Dim path As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)

        ' Element rows in DataGridView5: 0 template, 1 control name, 2 barcode file, 3 label text
        ' or code tag, 4 text tag, 5 location as "x;y". Rows for other templates are skipped.
        For i As Integer = 0 To ControlPanel.DataGridView5.RowCount - 1
            If ControlPanel.DataGridView5.Rows(i).Cells(0).Value = TemplateName Then
                If Mid(ControlPanel.DataGridView5.Rows(i).Cells(1).Value, 1, 6) = "Label_" Then
                    Dim lbl As New Label
                    lbl.Name = ControlPanel.DataGridView5.Rows(i).Cells(1).Value
                    lbl.Text = ControlPanel.DataGridView5.Rows(i).Cells(3).Value
                    Dim locvector() As String = Split(ControlPanel.DataGridView5.Rows(i).Cells(5).Value, ";")
                    loc.X = locvector(0)
                    loc.Y = locvector(1)
                    lbl.Location = loc
                    ' Font and colours come from the style of cell 3 in that row, so the label
                    ' looks as it does in the grid.
                    lbl.Font = ControlPanel.DataGridView5(3, i).Style.Font
                    lbl.ForeColor = ControlPanel.DataGridView5(3, i).Style.ForeColor
                    lbl.BackColor = ControlPanel.DataGridView5(3, i).Style.BackColor
                    lbl.AutoSize = True
                    pnl.Controls.Add(lbl)
                    lbl.BringToFront()

                Else

                    ' Every element whose name lacks the "Label_" prefix becomes a barcode
                    ' picture, but PanelYazdır only redraws names that start with "Barcod".
                    Dim pub As New PictureBox
                    pub.Name = ControlPanel.DataGridView5.Rows(i).Cells(1).Value
                    Dim locvector() As String = Split(ControlPanel.DataGridView5.Rows(i).Cells(5).Value, ";")
                    loc.X = locvector(0)
                    loc.Y = locvector(1)
                    pub.Location = loc
                    Dim str As String = path + "\" & ControlPanel.DataGridView5.Rows(i).Cells(2).Value
                    Using file As New System.IO.FileStream(str, IO.FileMode.Open)
                    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter() With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}
                    BarcodeWizard.BarcodeBuilderUI1.Barcode = CType(formatter.Deserialize(file), Neodynamic.SDK.BarcodeProfessional)
                    ' Stores the file name and both tag names, separated by Chr(2), for
                    ' PanelYazdır to split again.
                    pub.Tag = ControlPanel.DataGridView5.Rows(i).Cells(2).Value & Strings.Chr(2) & _
                              ControlPanel.DataGridView5.Rows(i).Cells(3).Value & Strings.Chr(2) & _
                              ControlPanel.DataGridView5.Rows(i).Cells(4).Value
                    End Using

                    If ControlPanel.DataGridView5.Rows(i).Cells(3).Value <> "NotSet" Then
                        BarcodeWizard.BarcodeBuilderUI1.Barcode.Code = ValueGetir(ControlPanel.DataGridView5.Rows(i).Cells(3).Value)
                    End If
                    If ControlPanel.DataGridView5.Rows(i).Cells(4).Value <> "NotSet" Then
                        BarcodeWizard.BarcodeBuilderUI1.Barcode.Text = ValueGetir(ControlPanel.DataGridView5.Rows(i).Cells(4).Value)
                    End If

                    pub.Image = BarcodeWizard.BarcodeBuilderUI1.Barcode.Image
                    pnl.Controls.Add(pub)
                    pub.BringToFront()
                    pub.AutoSize = True
                    ' The size is copied from the rendered barcode image so that the box fits it
                    ' exactly.
                    pub.Height = pub.Image.Height
                    pub.Width = pub.Image.Width
                End If
            End If
        Next
        obje = pnl

    End Sub

    ''' <summary>
    ''' Returns fixed values for reserved names and otherwise looks the name up in Tag_Creator. For
    ''' example, "NotSet" returns "NotSet", "Now" returns a Date, and an unknown name returns "Tag
    ''' not found".
    ''' </summary>
    Public Function ValueGetir(ByVal TagName As String)
        Dim index As Integer = -1
        If TagName = "NotSet" Then
            Return "NotSet"
        ElseIf TagName = "UserName" Then
            Return AnaSayfa.account_name
        ElseIf TagName = "ScreenName" Then
            Return AnaSayfa.ScreenName
        ElseIf TagName = "Now" Then
            Return Date.Now
        ElseIf TagName = "NowDate" Then
            Return Date.Now.Date
        ElseIf TagName = "NowTime" Then
            Return Date.Now.ToLongTimeString
        ElseIf TagName = "PasswordTag" Then
            Return AnaSayfa.password
        ElseIf TagName = "Alarm" Then
            Return AnaSayfa.StTag_Alarm
        Else
            index = Array.IndexOf(Tag_Creator.TagTableTagName, TagName)
            If index = -1 Then
                Return "Tag not found"
            Else
                Return Tag_Creator.DataGridView1.Rows(index).Cells(3).Value
            End If
        End If
    End Function
End Class
