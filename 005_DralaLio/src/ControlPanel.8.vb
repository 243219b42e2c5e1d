Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a dotted frame with eight square handles (corners and edge midpoints) on a bitmap,
    ''' where boy sets the frame height and en its width. The bitmap is wrapped in a
    ''' PanelTransparent that becomes the new işaret marker on Panel2.
    ''' </summary>
    Private Sub ciz(ByVal boy As Integer, ByVal en As Integer, ByVal locX As Integer, ByVal locY As Integer)
        ' Any failing step is skipped and the rest of the method still runs.
        On Error Resume Next

        Dim a, b As Integer
        Dim p As System.Drawing.Pen
        Dim bit, c
        ' Integer assignment rounds the halves, so an en of 131 gives a of 66.
        a = en / 2
        b = boy / 2
        ' The 6-pixel margin fits the 4-pixel handles drawn at x = en and y = boy.
        bit = New Bitmap(en + 6, boy + 6)
        c = Graphics.FromImage(bit)
        p = New Drawing.Pen(Color.Black)
        p.Width = 1
        p.DashStyle = Drawing2D.DashStyle.Dot
        c.DrawRectangle(p, 2, 2, en, boy)
        p.DashStyle = Drawing2D.DashStyle.Solid
        c.DrawRectangle(p, 0, 0, 4, 4)
        c.DrawRectangle(p, 0, boy, 4, 4)
        c.DrawRectangle(p, en, 0, 4, 4)
        c.DrawRectangle(p, en, boy, 4, 4)
        c.DrawRectangle(p, 0, b, 4, 4)
        c.DrawRectangle(p, a, 0, 4, 4)
        c.DrawRectangle(p, en, b, 4, 4)
        c.DrawRectangle(p, a, boy, 4, 4)
        ' Each fill covers the inside of a 4x4 handle (pixels 1 to 3), so only the black outline
        ' stays visible.
        c.FillRectangle(Brushes.White, New Rectangle(1, 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(1, boy + 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(en + 1, 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(en + 1, boy + 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(1, b + 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(a + 1, 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(en + 1, b + 1, 3, 3))
        c.FillRectangle(Brushes.White, New Rectangle(a + 1, boy + 1, 3, 3))
        c.Dispose()
        p.Dispose()
        Dim pict As PanelTransparent = New PanelTransparent(bit)


        ' The previous marker is removed first, so Panel2 holds one marker at a time.
        Panel2.Controls.Remove(işaret)
        pict.TabStop = False
        ToolTip1.SetToolTip(pict, obje.Name)
        pict.Height = boy + 6
        pict.Width = en + 6
        pict.Name = "işaret"
        Dim konum As Point
        ' The frame is drawn at (2,2) inside the bitmap, so the 2-pixel shift puts it at locX,
        ' locY.
        konum.X = locX - 2
        konum.Y = locY - 2
        pict.Location = konum
        ' The marker gets the same mouse handlers as the objects, so pressing or dragging it goes
        ' through the same code paths.
        AddHandler pict.MouseDown, AddressOf obje_MouseDown
        AddHandler pict.MouseUp, AddressOf obje_MouseUp
        AddHandler pict.MouseMove, AddressOf obje_MouseMove
        Panel2.Controls.Add(pict)
        işaret = pict
    End Sub

    Private Sub BarcodeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarcodeAdd.Click
        Try

            Dim photo As System.Windows.Forms.PictureBox

            'Build, configure  and add the barcode graphic to Panel2
            photo = New System.Windows.Forms.PictureBox()
            photo.Name = CType(obje_no_bul(True), String)
            AddHandler photo.MouseUp, AddressOf obje_MouseUp
            AddHandler photo.MouseDown, AddressOf obje_MouseDown
            AddHandler photo.MouseMove, AddressOf obje_MouseMove

            ' Clamps the click point to at least 5 pixels from the top and left. It also keeps a
            ' 130x52 area inside Panel2; with a width of 400, a tik_X of 350 becomes 270.
            If tik_X < 5 Then tik_X = 5
            If tik_Y < 5 Then tik_Y = 5
            If tik_Y + 52 > Panel2.Height Then tik_Y = Panel2.Height - 52
            If tik_X + 130 > Panel2.Width Then tik_X = Panel2.Width - 130
            Dim nokta As Point
            nokta.X = tik_X
            nokta.Y = tik_Y
            photo.Location = nokta
            Dim path, name As String
            ' Drops the last four characters of the opened file name, so "C:\L\a.lbl" becomes the
            ' folder "C:\L\a" that holds Default.Dat.
            path = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4)
            path = path & "\" & "Default.Dat"
            ' When Default.Dat is missing, it is copied from the application folder and "Default"
            ' is added to SelectTemplate. If the copy fails, the barcode is never added.
            If Not My.Computer.FileSystem.FileExists(path) Then
                name = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Default.Dat")
                Try
                    FileCopy(name, path)
                    SelectTemplate.Items.Add("Default")
                Catch g As Exception
                    MsgBox("Barcode not loading! Default File Canot Found.")
                    Exit Sub
                End Try
            End If

            Using file As New System.IO.FileStream(path, IO.FileMode.Open)
            Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New KnownTypeBinder(GetType(Neodynamic.SDK.BarcodeProfessional))}
            BarcodeWizard.BarcodeBuilderUI1.Barcode = bf.Deserialize(file)
            ' The Tag holds three fields separated by Chr(2): the template file name and two
            ' "NotSet" values.
            photo.Tag = "Default.Dat" & Chr(2) & "NotSet" & Chr(2) & "NotSet"


            file.Close()
            End Using
            photo.Image = BarcodeWizard.BarcodeBuilderUI1.Barcode.Image
            Panel2.Controls.Add(photo)
            photo.BringToFront()
            photo.TabStop = False
            ToolTip1.SetToolTip(photo, photo.Name)
            obje = photo
            obje.AutoSize = True
            obje.Height = obje.Image.Height
            obje.Width = obje.Image.Width
            ' The frame is 5 pixels larger and starts 3 pixels earlier. An image of 120x40 at
            ' (10,10) calls ciz(45,125,7,7), which places the marker at (5,5).
            ciz(obje.Height + 5, obje.Width + 5, obje.Location.X - 3, obje.Location.Y - 3)
            ToolStripStatusLabel5.Text = "Object Name: " & obje.name 'obje no ilk atanan sayı
            ToolStripStatusLabel3.Text = "X: " & obje.Location.X
            ToolStripStatusLabel4.Text = "Y: " & obje.Location.Y
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first free path nameN.Dat (N = 1, 2, ...) in the folder beside the opened file,
    ''' after copying path_giriş there. It returns "" when no file is open or the source is missing.
    ''' </summary>
    Public Function Barcode_kopyala(ByVal path_giriş As String, ByVal name As String)
        Dim x As Integer
        Dim path As String = AnaSayfa.OpenFileDialog1.FileName
        If path = "" Then Return ""
        If Not My.Computer.FileSystem.FileExists(path_giriş) Then Return ""
        Dim path2 As String = Mid(path, 1, path.Length - 4)
        Dim path3 = path2 & "\" & name

        x = 1
        Do
            path = path3 & CType(x, String) & ".Dat"
            If Not My.Computer.FileSystem.FileExists(path) Then
                If path_giriş <> path Then
                    FileCopy(path_giriş, path)
                End If
                Exit Do
            End If
            x += 1
        Loop

        Return path
    End Function

    ''' <summary>
    ''' Removes the selected object and its marker, then renames the object "Label_bos".
    ''' </summary>
    Private Sub DeleteBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteBarcode.Click
        Try
            Panel2.Controls.Remove(obje)
            Panel2.Controls.Remove(işaret)
            obje.name = "Label_bos"
        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
    End Sub


End Class
