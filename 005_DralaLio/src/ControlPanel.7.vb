Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter applies the width. The text must be a whole number from 20 to 9999, and every
    ''' control must still fit. A rejected value turns the box salmon and leaves the panel
    ''' unchanged.
    ''' </summary>
    Private Sub ToolStripTextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox3.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' IsNumeric returns a Boolean, and comparing it with 0 treats False as 0. Non-numeric text
        ' such as "abc", or an empty box, turns salmon at once.
        If IsNumeric(ToolStripTextBox3.Text) = 0 Then
            ToolStripTextBox3.BackColor = Color.Salmon
            Exit Sub
        End If
        ' IsNumeric accepts values such as "12.5" or "1,200", so any decimal or group separator is
        ' rejected here.
        For i As Integer = 1 To ToolStripTextBox3.Text.Length
            If Mid(ToolStripTextBox3.Text, i, 1) = "." Or Mid(ToolStripTextBox3.Text, i, 1) = "," Then
                ToolStripTextBox3.BackColor = Color.Salmon
                Exit Sub
            End If
        Next
        ' Val reads the number from the text, so "20" passes while "19" and "10000" are rejected.
        ' The earlier checks have already ruled out decimals and separators.
        If Val(ToolStripTextBox3.Text) > 9999 Or Val(ToolStripTextBox3.Text) < 20 Then
            ToolStripTextBox3.BackColor = Color.Salmon
            Exit Sub
        End If
        ' The panel cannot shrink past any control's right edge plus 7 px. For example, a label at
        ' X=100 with width 60 needs a width of at least 167.
        For Each obj As Control In Panel2.Controls
            ' Every child of Panel2 is checked, including the marker işaret when it is in the
            ' panel. Controls are never moved to fit the new width; the width is simply refused.
            If obj.Location.X + obj.Width + 7 > Val(ToolStripTextBox3.Text) Then
                ToolStripTextBox3.BackColor = Color.Salmon
                Exit Sub
            End If
        Next
        ' The box turns green and the width is applied only after every check has passed. Val's
        ' Double result is converted to the Integer width.
        ToolStripTextBox3.BackColor = Color.LightGreen
        Panel2.Width = Val(ToolStripTextBox3.Text)
    End Sub
    Private Sub BackgroundImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackgroundImage.Click
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                ' pic_kopyala copies the chosen file into the project's folder. The path saved
                ' with the template is therefore the copy, not the place the user picked it from.
                BackImgPath = pic_kopyala(OpenFileDialog1.FileName)
                ' An empty path means the project has not been saved yet, so the current
                ' background is kept.
                If BackImgPath <> "" Then
                    ' The old image is disposed only after the new one is assigned, so the panel
                    ' never holds a disposed image. Image.FromFile keeps its file open until the
                    ' image is disposed.
                    Dim eskiResim As Image = Panel2.BackgroundImage
                    Panel2.BackgroundImage = Image.FromFile(BackImgPath)
                    If eskiResim IsNot Nothing Then eskiResim.Dispose()
                End If
            End If
        Catch ex As Exception
            ' An exception, for example from a file that is not an image, is shown with its full
            ' text as the body and its message as the caption.
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the picture into a folder named after the project file and returns the new path, or
    ''' "" when no project file is set. For example, C:\p\Screen.prj gives
    ''' C:\p\Screen\Picture_1.Pic, or Picture_2.Pic if that name is taken.
    ''' </summary>
    Function pic_kopyala(ByVal path_giriş As String)
        ' The project path is whatever AnaSayfa's open dialog last held. The picture folder is
        ' derived from that file name.
        Dim res_yol As String = AnaSayfa.OpenFileDialog1.FileName
        Dim i As Integer
        If res_yol = "" Then
            MsgBox("Picture not loading! First Project Saved!")
            Return ""
        End If
        ' This drops the last 4 characters, so it assumes a dot plus a three-letter extension.
        Dim projectFolder As String = Mid(res_yol, 1, res_yol.Length - 4)
        Dim path_Cıkıs As String = IO.Path.Combine(projectFolder, "Picture_")
        ' Names are tried in order: Picture_1.Pic, Picture_2.Pic and so on. The loop ends only
        ' when a name that does not exist yet is found.
        i = 1
        Do
            res_yol = path_Cıkıs & i & ".Pic"
            If My.Computer.FileSystem.FileExists(res_yol) = False Then
                If path_giriş <> res_yol Then
                    ' The copy gets the .Pic extension whatever its source format. Image.FromFile
                    ' detects the format from the file's content, not its extension.
                    FileCopy(path_giriş, res_yol)
                End If
                Exit Do
            End If
            i += 1
        Loop
        ' The function has no As clause, so it returns Object. Callers assign the result to a
        ' String.
        Return res_yol
    End Function
    Private Sub PrintFilePathSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintFilePathSec.Click
        ' The dialog's result is ignored; only its SelectedPath matters. SablonKaydet saves that
        ' path as the print folder, and panel2refresh restores it.
        FolderBrowserDialog1.ShowDialog()
    End Sub
    Private Sub BackgroundClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundClear.Click
        Try
            ' The marker and the other controls stay in place. Only the background image is
            ' released, and its stored path is cleared so the next save writes an empty
            ' background.
            Dim eskiResim As Image = Panel2.BackgroundImage
            Panel2.BackgroundImage = Nothing
            If eskiResim IsNot Nothing Then eskiResim.Dispose()
            BackImgPath = ""
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try
    End Sub
    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearToolStripMenuItem.Click
        Try
            If MsgBox("If You Want To All Object Delete Press yes", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The controls are copied into an array before Clear empties the collection, so
                ' they can still be reached for disposal. With no controls, Count - 1 is -1, which
                ' gives an empty array.
                Dim silinen(Panel2.Controls.Count - 1) As Control
                Panel2.Controls.CopyTo(silinen, 0)
                Panel2.Controls.Clear()
                For Each c As Control In silinen
                    ' The marker işaret is removed from the panel but not disposed, so the same
                    ' marker object stays usable afterwards.
                    If c IsNot işaret Then c.Dispose()
                Next
                ' obje still refers to a removed label, and its name is replaced here.
                obje.name = "Label_bos"
                BackImgPath = ""
                Dim eskiResim As Image = Panel2.BackgroundImage
                Panel2.BackgroundImage = Nothing
                If eskiResim IsNot Nothing Then eskiResim.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try
    End Sub
    Private Sub TagAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagAdd.Click
        Try
            Dim newLabel As New Label
            Dim loc As Point
            ' The 0 converts to False, so obje_no_bul returns a free "Label_N" name.
            newLabel.Name = obje_no_bul(0)
            newLabel.Text = "NotSet"
            ' These are the same three handlers that panel2refresh attaches to loaded controls. A
            ' new label can therefore be dragged and right-clicked like a stored one.
            AddHandler newLabel.MouseUp, AddressOf obje_MouseUp
            AddHandler newLabel.MouseDown, AddressOf obje_MouseDown
            AddHandler newLabel.MouseMove, AddressOf obje_MouseMove
            ' These clamp the last click point so a new label starts inside the panel. The margin
            ' is 5 px, and the label is taken as 47x20. With a panel width of 300, X=280 becomes
            ' 253.
            If tik_X < 5 Then tik_X = 5
            If tik_Y < 5 Then tik_Y = 5
            If tik_Y + 20 > Panel2.Height Then tik_Y = Panel2.Height - 20
            If tik_X + 47 > Panel2.Width Then tik_X = Panel2.Width - 47
            loc.X = tik_X
            loc.Y = tik_Y
            newLabel.Location = loc
            ' With AutoSize on, the label's size follows its "NotSet" text. This is the size that
            ' ciz receives below.
            newLabel.AutoSize = True
            Panel2.Controls.Add(newLabel)
            newLabel.BringToFront()
            newLabel.TabStop = False
            ToolTip1.SetToolTip(newLabel, newLabel.Name)
            ' The new label becomes the selected object. ciz is given a box 5 px larger than the
            ' label, placed 3 px left of and above it, the same as at every other point where the
            ' selection changes.
            obje = newLabel
            ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
            ToolStripStatusLabel5.Text = "Object Name: " & obje.name
            ToolStripStatusLabel3.Text = "X: " & obje.Location.X
            ToolStripStatusLabel4.Text = "Y: " & obje.Location.Y
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first unused name, starting at 0: "Label_N" when tip is False, otherwise
    ''' "Barcode_N". If Label_0 and Label_1 exist, it returns Label_2. The scan restarts after every
    ''' clash.
    ''' </summary>
    Function obje_no_bul(ByVal tip As Boolean)
        ' sayac starts at 0 by default. If no control is named Label_0, that name is returned.
        Dim sayac As Integer
        Dim Hedef, tahmin_Ad As String
        If tip = False Then
            Hedef = "Label_"
        Else
            Hedef = "Barcode_"
        End If
        Do
            tahmin_Ad = Hedef & sayac
            For Each obj As Control In Panel2.Controls
                If obj.Name = tahmin_Ad Then
                    sayac += 1
                    ' Continue Do abandons the scan of the panel and starts over with the next
                    ' number. Only a full pass with no match reaches Exit Do.
                    Continue Do
                End If
            Next
            Exit Do
        Loop
        Return tahmin_Ad
    End Function
    Private Sub obje_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Control.MouseButtons reads the live button state rather than the event's argument. The
        ' movement is measured in screen coordinates, so it does not shift as the dragged control
        ' itself moves.
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            ' The new position is the start location plus the screen-space mouse movement since
            ' MouseDown. A start of (40,60) with a movement of (+10,-5) gives (50,55).
            dragLocation = dragStartLocation + (Control.MousePosition - CType(dragStartMouse, Size))
            ' MouseDown stored işaret's location plus 3, so the clamp works on that shifted point
            ' and the 3 is removed afterwards.
            If sender.name = "işaret" Then
                ' Clamp example: a shifted point of (1,50) becomes (3,50), and subtracting 3
                ' places işaret at (0,47).
                If dragLocation.X < 3 Then dragLocation.X = 3
                If dragLocation.Y < 3 Then dragLocation.Y = 3
                If (dragLocation.Y + işaret.Height - 2) > Panel2.Height Then dragLocation.Y = Panel2.Height - işaret.Height + 2
                If (dragLocation.X + işaret.Width - 2) > Panel2.Width Then dragLocation.X = Panel2.Width - işaret.Width + 2
                dragLocation.X = dragLocation.X - 3
                dragLocation.Y = dragLocation.Y - 3
                işaret.Location = dragLocation
            Else
                Try
                    ' With no marker set, the drag is ignored.
                    If işaret = Nothing Then Exit Sub
                Catch ex As Exception
                End Try
                ' For other controls, işaret is moved with a 5 px offset, and the status bar adds
                ' the 5 back.
                Dim np As Point = dragLocation
                If np.X < 5 Then np.X = 5
                If np.Y < 5 Then np.Y = 5
                ' Example: with a panel height of 200 and a marker height of 30, a point with
                ' Y=190 is clamped to 174 and becomes 169 after the offset. The marker's bottom
                ' edge is then at 199.
                If (np.Y + işaret.Height - 4) > Panel2.Height Then np.Y = Panel2.Height - işaret.Height + 4
                If (np.X + işaret.Width - 4) > Panel2.Width Then np.X = Panel2.Width - işaret.Width + 4
                np.X = np.X - 5
                np.Y = np.Y - 5
                işaret.Location = np
            End If
            ' The status bar adds 5 back to the marker's position. That is the same point
            ' obje_MouseUp gives the object when the button is released.
            ToolStripStatusLabel3.Text = "X: " & işaret.Location.X + 5
            ToolStripStatusLabel4.Text = "Y: " & işaret.Location.Y + 5
        End If
    End Sub
    Private Sub obje_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Focus moves to Fultekkk on every press, before the button is checked.
        Fultekkk.Focus()
        If Control.MouseButtons = System.Windows.Forms.MouseButtons.Left Then
            Cursor.Current = Cursors.SizeAll
            If sender.name = "işaret" Then
                ' For the marker, the start location is stored 3 px further right and down.
                ' MouseMove clamps that shifted point and then removes the 3.
                dragStartMouse = Control.MousePosition
                dragStartLocation = işaret.Location
                dragStartLocation.X = dragStartLocation.X + 3
                dragStartLocation.Y = dragStartLocation.Y + 3
            Else
                dragStartMouse = Control.MousePosition
                ' sender is typed Object, so Location is read late-bound. For an object, the drag
                ' starts from the object's own position.
                dragStartLocation = sender.Location
                dragLocation = sender.Location
            End If
        End If
        ' The selected object and the status bar update on any mouse button, not only the left
        ' one.
        If sender.name <> "işaret" Then
            ' The pressed control becomes obje, which every later menu, font and color action
            ' works on.
            obje = sender
            ToolStripStatusLabel5.Text = "Object Name: " & obje.name
            ToolStripStatusLabel3.Text = "X: " & obje.Location.X
            ToolStripStatusLabel4.Text = "Y: " & obje.Location.Y
            ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
        End If
    End Sub

    ''' <summary>
    ''' End of a drag on Panel2: the object takes the marker's place. A right click opens the label's
    ''' or the barcode's menu.
    ''' </summary>
    Private Sub obje_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Cursor.Current = Cursors.Default
        ' Or evaluates both sides, but both are plain Nothing tests.
        If obje Is Nothing Or işaret Is Nothing Then Exit Sub
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' The object moves only when the button is released, to the marker's position plus 5.
            ' This reverses MouseMove's -5; a marker at (45,55) puts the object at (50,60).
            obje.Location = New Point(işaret.Location.X + 5, işaret.Location.Y + 5)
            ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
            ToolStripStatusLabel3.Text = "X: " & obje.Location.X
            ToolStripStatusLabel4.Text = "Y: " & obje.Location.Y
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The first six characters of the name pick the menu. "Barcod" matches the names
            ' "Barcode_N" from obje_no_bul.
            If Mid(obje.Name, 1, 6) = "Label_" Then
                ' getirblok makes ToolStripComboBox1_SelectedIndexChanged exit early. Filling the
                ' combo here therefore does not write back into the label.
                getirblok = True
                ToolStripComboBox1.SelectedItem = obje.Text
                getirblok = False
                TagMenu.Show(MousePosition)
            ElseIf Mid(obje.Name, 1, 6) = "Barcod" Then
                ' The Tag holds three fields separated by Chr(2): the template file, the value tag
                ' and the text tag. An example is "Box.Dat" & Chr(2) & "NotSet" & Chr(2) &
                ' "NotSet".
                Dim bilgi() As String = Split(obje.Tag, Chr(2))
                getirblok = True
                ' The last 4 characters are removed, so "Box.Dat" selects "Box". BarkodAyari
                ' appends ".Dat" again.
                SelectTemplate.SelectedItem = Mid(bilgi(0), 1, bilgi(0).Length - 4)
                ValueTagSec.SelectedItem = bilgi(1)
                TextTagSec.SelectedItem = bilgi(2)
                getirblok = False
                BarcodeMenu.Show(MousePosition)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the print template chosen in TemplateCombo on Panel2 from DataGridView4 (size,
    ''' background, printer, folder, resolution, orientation) and DataGridView5 (its tag labels and
    ''' barcodes); an empty panel when none is chosen.
    ''' </summary>
    Friend Sub panel2refresh()
        ' Clear removes the controls without disposing them. işaret and obje are reset, so
        ' handlers that test for Nothing stay idle until something is selected again.
        Panel2.Controls.Clear()
        Panel2.BackgroundImage = Nothing
        BackImgPath = ""
        işaret = Nothing
        obje = Nothing
        If TemplateCombo.SelectedIndex < 0 Then Exit Sub
        Dim ad As String = TemplateCombo.SelectedItem
        For i As Integer = 0 To DataGridView4.RowCount - 1
            ' Cells(0) holds the template name. Only the first matching row is used.
            If DataGridView4.Rows(i).Cells(0).Value = ad Then
                PrinterCombo.Text = DataGridView4.Rows(i).Cells(1).Value
                BackImgPath = DataGridView4.Rows(i).Cells(2).Value
                ' The picture is loaded only if its file exists. Otherwise BackImgPath keeps the
                ' stored path while the panel stays blank, and a later save writes that path back.
                If BackImgPath <> "" AndAlso My.Computer.FileSystem.FileExists(BackImgPath) Then Panel2.BackgroundImage = Image.FromFile(BackImgPath)
                Panel2.Height = Val(DataGridView4.Rows(i).Cells(3).Value)
                Panel2.Width = Val(DataGridView4.Rows(i).Cells(4).Value)
                FolderBrowserDialog1.SelectedPath = DataGridView4.Rows(i).Cells(5).Value
                PrintResolution.Text = DataGridView4.Rows(i).Cells(6).Value
                PrintResolution.BackColor = Color.LightGreen
                PrinterLandspace.Text = DataGridView4.Rows(i).Cells(7).Value
                Exit For
            End If
        Next
        For i As Integer = 0 To DataGridView5.RowCount - 1
            ' Every DataGridView5 row of this template becomes one control, in row order. Each one
            ' is brought to front, so later rows end up on top.
            If DataGridView5.Rows(i).Cells(0).Value <> ad Then Continue For
            ' Cells(5) holds "X;Y" as SablonKaydet writes it; for example, "120;45" places the
            ' control at (120,45).
            Dim konum() As String = Split(DataGridView5.Rows(i).Cells(5).Value, ";")
            Dim ctrl As Control
            ' Any name not starting with "Label_" is loaded as a PictureBox barcode.
            If Mid(DataGridView5.Rows(i).Cells(1).Value, 1, 6) = "Label_" Then
                ctrl = New Label
                ctrl.Text = DataGridView5.Rows(i).Cells(3).Value
                ' A label's font and colors are taken from the style of its Cells(3), which is
                ' where SablonKaydet stores them.
                ctrl.Font = DataGridView5(3, i).Style.Font
                ctrl.ForeColor = DataGridView5(3, i).Style.ForeColor
                ctrl.BackColor = DataGridView5(3, i).Style.BackColor
                CType(ctrl, Label).AutoSize = True
            Else
                ctrl = New PictureBox
                ' The Tag is rebuilt from cells 2 to 4 in the same Chr(2) layout that obje_MouseUp
                ' and BarkodAyari split.
                ctrl.Tag = DataGridView5.Rows(i).Cells(2).Value & Chr(2) & DataGridView5.Rows(i).Cells(3).Value & Chr(2) & DataGridView5.Rows(i).Cells(4).Value
                ' If the barcode file cannot be read, the PictureBox is still added, but without
                ' an image.
                Try
                    ' The folder is found by the same rule as in pic_kopyala: the project file
                    ' path minus its last 4 characters. Cells(2) names the barcode's file inside
                    ' it.
                    Dim yol As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
                    Using fs As New IO.FileStream(yol & "\" & DataGridView5.Rows(i).Cells(2).Value, IO.FileMode.Open)
                        ' The barcode is loaded into BarcodeWizard's shared builder, which is
                        ' replaced for each row. Its image is copied into the PictureBox right
                        ' away.
                        BarcodeWizard.BarcodeBuilderUI1.Barcode = (New Runtime.Serialization.Formatters.Binary.BinaryFormatter() With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}).Deserialize(fs)
                    End Using
                    CType(ctrl, PictureBox).Image = BarcodeWizard.BarcodeBuilderUI1.Barcode.Image
                    CType(ctrl, PictureBox).SizeMode = PictureBoxSizeMode.AutoSize
                Catch ex As Exception
                End Try
            End If
            ctrl.Name = DataGridView5.Rows(i).Cells(1).Value
            ctrl.Location = New Point(Val(konum(0)), Val(konum(1)))
            AddHandler ctrl.MouseUp, AddressOf obje_MouseUp
            AddHandler ctrl.MouseDown, AddressOf obje_MouseDown
            AddHandler ctrl.MouseMove, AddressOf obje_MouseMove
            Panel2.Controls.Add(ctrl)
            ctrl.BringToFront()
            ToolTip1.SetToolTip(ctrl, ctrl.Name)
        Next
    End Sub

    Private Sub TemplateCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemplateCombo.SelectedIndexChanged
        ' The panel is rebuilt from the grids first. Then TempCrossReferance lists what
        ' FonksiyonKullananlar returns for "PrintDocument/<name>".
        panel2refresh()
        TempCrossReferance.Items.Clear()
        If TemplateCombo.SelectedIndex > -1 Then TempCrossReferance.Items.AddRange(FonksiyonKullananlar("PrintDocument/" & TemplateCombo.SelectedItem).ToArray)
    End Sub

    ''' <summary>
    ''' Writes Panel2 as the template ad: one DataGridView4 row (printer, background, height, width,
    ''' print folder, resolution, orientation) and a DataGridView5 row per label and barcode.
    ''' </summary>
    Private Sub SablonKaydet(ByVal ad As String)
        ' The marker is taken out so it is not saved as a row. It is not added back here.
        Panel2.Controls.Remove(işaret)
        ' Rows are removed from the last to the first, so RemoveAt does not skip the row after
        ' each removed one.
        For i As Integer = DataGridView4.RowCount - 1 To 0 Step -1
            If DataGridView4.Rows(i).Cells(0).Value = ad Then DataGridView4.Rows.RemoveAt(i)
        Next
        For i As Integer = DataGridView5.RowCount - 1 To 0 Step -1
            If DataGridView5.Rows(i).Cells(0).Value = ad Then DataGridView5.Rows.RemoveAt(i)
        Next
        ' The column order is the one panel2refresh reads: name, printer, background, height,
        ' width, folder, resolution, orientation. An empty orientation is saved as "Portrait".
        DataGridView4.Rows.Add(ad, PrinterCombo.Text, BackImgPath, Panel2.Height, Panel2.Width, FolderBrowserDialog1.SelectedPath, PrintResolution.Text, IIf(PrinterLandspace.Text = "", "Portrait", PrinterLandspace.Text))
        For Each ctrl As Control In Panel2.Controls
            ' The position is written as "X;Y"; a control at (120,45) gives "120;45".
            Dim konum As String = ctrl.Location.X & ";" & ctrl.Location.Y
            If Mid(ctrl.Name, 1, 6) = "Label_" Then
                ' Label rows leave cells 2 and 4 empty and keep their text in cell 3. Controls
                ' with any other name prefix are not saved.
                Dim n As Integer = DataGridView5.Rows.Add(ad, ctrl.Name, "", ctrl.Text, "", konum)
                DataGridView5(3, n).Style.Font = ctrl.Font
                DataGridView5(3, n).Style.ForeColor = ctrl.ForeColor
                DataGridView5(3, n).Style.BackColor = ctrl.BackColor
            ElseIf Mid(ctrl.Name, 1, 6) = "Barcod" Then
                Dim bilgi() As String = Split(ctrl.Tag, Chr(2))
                ' The project file keeps a font for every row (AnaSayfa.profil_kaydet).
                Dim n As Integer = DataGridView5.Rows.Add(ad, ctrl.Name, bilgi(0), bilgi(1), bilgi(2), konum)
                DataGridView5(3, n).Style.Font = ctrl.Font
            End If
        Next
    End Sub

    Private Sub SaveTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTemplate.Click
        ' With no template chosen, Save behaves like Save As.
        If TemplateCombo.SelectedIndex < 0 Then
            SaveAsTemplate.PerformClick()
        Else
            SablonKaydet(TemplateCombo.SelectedItem)
        End If
    End Sub

    Private Sub SaveAsTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsTemplate.Click
        Template_.Kime = "Print"
        If Template_.ShowDialog <> DialogResult.OK Then Exit Sub
        ' A name already in the combo is refused before any rows are written.
        If TemplateCombo.Items.Contains(Template_.TextBox1.Text) Then
            MsgBox(Template_.TextBox1.Text & " already exists!")
            Exit Sub
        End If
        ' The rows are written before the name is added. Setting SelectedItem then raises
        ' SelectedIndexChanged, which reloads the panel from those new rows.
        SablonKaydet(Template_.TextBox1.Text)
        TemplateCombo.Items.Add(Template_.TextBox1.Text)
        TemplateCombo.SelectedItem = Template_.TextBox1.Text
    End Sub

    Private Sub DeleteTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTemplate.Click
        If TemplateCombo.SelectedIndex < 0 Then Exit Sub
        ' TempCrossReferance is filled when the template is selected. A template with any listed
        ' users is kept.
        If TempCrossReferance.Items.Count > 0 Then
            MsgBox("Template cannot delete! Because using.")
            Exit Sub
        End If
        Dim ad As String = TemplateCombo.SelectedItem
        For i As Integer = DataGridView4.RowCount - 1 To 0 Step -1
            If DataGridView4.Rows(i).Cells(0).Value = ad Then DataGridView4.Rows.RemoveAt(i)
        Next
        For i As Integer = DataGridView5.RowCount - 1 To 0 Step -1
            If DataGridView5.Rows(i).Cells(0).Value = ad Then DataGridView5.Rows.RemoveAt(i)
        Next
        TemplateCombo.Items.Remove(ad)
        ' With no template selected, panel2refresh leaves an empty panel.
        TemplateCombo.SelectedIndex = -1
        panel2refresh()
    End Sub

    Private Sub SelectObjectSec_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectObjectSec.DropDownClosed
        If SelectObjectSec.SelectedIndex < 0 Then Exit Sub
        For Each ctrl As Control In Panel2.Controls
            ' The list's selected item is matched against control names, and the marker is never
            ' selected.
            If ctrl.Name = SelectObjectSec.SelectedItem And ctrl.Name <> "işaret" Then
                obje = ctrl
                ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
                ToolStripStatusLabel5.Text = "Object Name: " & obje.name
                Exit For
            End If
        Next
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Or binds tighter than OrElse, so when obje is Nothing the condition stops before Mid
        ' reads its name. getirblok blocks the write-back while obje_MouseUp fills the combo.
        If getirblok Or obje Is Nothing OrElse Mid(obje.Name, 1, 6) <> "Label_" Then Exit Sub
        obje.Text = ToolStripComboBox1.SelectedItem
        ' The label is AutoSize, so new text changes its size, and the frame is redrawn to match.
        ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
    End Sub

    Private Sub Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Font.Click
        If obje Is Nothing Then Exit Sub
        ' The dialog opens with the object's current font. Cancel leaves the font unchanged.
        FontDialog1.Font = obje.Font
        If FontDialog1.ShowDialog = DialogResult.OK Then obje.Font = FontDialog1.Font
    End Sub

    Private Sub ForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeColor.Click
        If obje Is Nothing Then Exit Sub
        If ColorDialog1.ShowDialog = DialogResult.OK Then obje.ForeColor = ColorDialog1.Color
    End Sub

    Private Sub BackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackColor.Click
        If obje Is Nothing Then Exit Sub
        If ColorDialog1.ShowDialog = DialogResult.OK Then obje.BackColor = ColorDialog1.Color
    End Sub

    Private Sub TagDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagDelete.Click
        If obje Is Nothing Then Exit Sub
        ' The object and the marker are removed but not disposed. Clearing obje makes the font and
        ' color handlers exit.
        Panel2.Controls.Remove(obje)
        Panel2.Controls.Remove(işaret)
        obje = Nothing
    End Sub

    ''' <summary>
    ''' The barcode's template (SelectTemplate, "&lt;name&gt;.Dat"), code tag (ValueTagSec) and text tag
    ''' (TextTagSec) are kept in its Tag; the picture is drawn again with the tags' values.
    ''' </summary>
    Private Sub BarkodAyari(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectTemplate.SelectedIndexChanged, ValueTagSec.SelectedIndexChanged, TextTagSec.SelectedIndexChanged
        ' The same guard as for labels applies. Only objects named "Barcod..." are changed, and
        ' never while obje_MouseUp is filling the combos.
        If getirblok Or obje Is Nothing OrElse Mid(obje.Name, 1, 6) <> "Barcod" Then Exit Sub
        Dim bilgi() As String = Split(obje.Tag, Chr(2))
        ' Only fields whose combo has a selection are replaced; the others keep their values from
        ' the Tag. The Tag is rewritten before the picture is loaded, so it keeps the new choices
        ' even if loading fails.
        If SelectTemplate.SelectedIndex > -1 Then bilgi(0) = SelectTemplate.SelectedItem & ".Dat"
        If ValueTagSec.SelectedIndex > -1 Then bilgi(1) = ValueTagSec.SelectedItem
        If TextTagSec.SelectedIndex > -1 Then bilgi(2) = TextTagSec.SelectedItem
        obje.Tag = bilgi(0) & Chr(2) & bilgi(1) & Chr(2) & bilgi(2)
        Try
            Dim yol As String = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
            Using fs As New IO.FileStream(yol & "\" & bilgi(0), IO.FileMode.Open)
                BarcodeWizard.BarcodeBuilderUI1.Barcode = (New Runtime.Serialization.Formatters.Binary.BinaryFormatter() With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}).Deserialize(fs)
            End Using
            ' "NotSet" keeps the code stored in the template. Any other tag is replaced by
            ' PrintPanel.ValueGetir's value for it.
            If bilgi(1) <> "NotSet" Then BarcodeWizard.BarcodeBuilderUI1.Barcode.Code = PrintPanel.ValueGetir(bilgi(1))
            If bilgi(2) <> "NotSet" Then BarcodeWizard.BarcodeBuilderUI1.Barcode.Text = PrintPanel.ValueGetir(bilgi(2))
            ' obje is accessed late-bound, and the picture comes from the builder just loaded and
            ' filled.
            obje.Image = BarcodeWizard.BarcodeBuilderUI1.Barcode.Image
            ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
        Catch ex As Exception
            ' Errors are shown by message only, and the object keeps its previous picture.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
