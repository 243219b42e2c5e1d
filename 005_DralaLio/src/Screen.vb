''' <summary>
''' The design surface of one screen (the MDI child of ScreenDesigner, or shown alone from
''' AnaSayfa). Each object is a row of DataGridView1 (0 name, 1 settings file or min/on text,
''' 2 text or max, 3 style, 4 height, 5 width, 6 X, 7 Y, 9 align, 10-12 kind options, 14 image,
''' 16 value format, 17 image layout, 18 tool tip, 19 functions, 20-30 tag names or "NotSet";
''' Item(0) style = font and "on" colours, Item(1) style = "off" colours) drawn as a real
''' control. The rows come from and go back to AnaSayfa.DataGridView2 (screen name, then the
''' row) and the screen's own settings to its AnaSayfa.DataGridView1 row.
''' </summary>
Public Class Screen

    Friend obje As Object
    Friend obje_satır As Integer = -1
    Friend screen_satır_no As Integer
    Friend Sag_tol As Integer = 20
    Friend Alt_tol As Integer = 40
    Friend AxProgId As String = ""
    Friend AxPath As String = ""
    Friend AxTypeName As String = ""
    Friend alr_dosya_yolu As String = ""
    Friend RefreshBlok As Boolean
    Friend SaveAsFromMdiForm As Boolean
    Friend grupsecim As Boolean
    Friend OldZoom As Integer = 4
    Friend LastParentObje As Control = Me
    Friend işaret As New Label
    Private Shared ZoomOran() As Single = {4, 2, 1.5, 1.25, 1, 0.75, 0.5}
    Private Surukle As Boolean
    Private SurukleBoyut As Boolean
    Private SurukleNokta As Point
    Private DropAlti As Boolean
    Private Shared Pano As New List(Of Object())

    ''' <summary>Toolbox text → object name prefix (the runtime picks the kind by the first six letters).</summary>
    Friend Shared Function ObjePrefix(ByVal ToolText As String) As String
        Select Case ToolText
            Case "Button" : Return "Button_"
            Case "Check Box" : Return "CheckBox_"
            Case "Combo Box" : Return "ComboBox_"
            Case "Data Grid View" : Return "DataGridView_"
            Case "Date Time Picker" : Return "DateTimePicker_"
            Case "Group Box" : Return "GroupBox_"
            Case "Hor.Scroll Bar" : Return "HScrollBar_"
            Case "Label" : Return "Label_"
            Case "Numeric Up Down" : Return "NumericUpDown_"
            Case "Picture Box" : Return "PictureBox_"
            Case "Progress Bar" : Return "ProgressBar_"
            Case "Radio Button" : Return "RadioButton_"
            Case "Tab Control" : Return "TabControl_"
            Case "Text Box" : Return "TextBox_"
            Case "Tool Strip" : Return "ToolStrip_"
            Case "Ver.Scroll Bar" : Return "VScrollBar_"
            Case "Gauge" : Return "Gauge_"
            Case "Chart" : Return "Chart_"
            Case "Symbol Factory" : Return "SymbolFactory_"
            Case "Cutaway" : Return "Cutaway_"
            Case "Alarm View" : Return "AlarmView_"
            Case "Event View" : Return "EventView_"
            Case "Recipe View" : Return "RecipeView_"
            Case "Line" : Return "Drawing_Line_"
            Case "Circle" : Return "Drawing_Circle_"
            Case "Rectangle" : Return "Drawing_Rectangle_"
            Case "Icon" : Return "PictureIcon_"
            Case "Invisible Button" : Return "Button_Invisible_"
            Case "ActiveX, Ocx, .Net" : Return "ActiveX_"
        End Select
        Return ""
    End Function

    Private Sub Screen_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim a As Integer = AnaSayfa.DataGridView2.ColumnCount - 1
        For i As Integer = DataGridView1.ColumnCount To Math.Max(a, 31) - 1
            DataGridView1.Columns.Add("C" & i, "C" & i)
        Next
        For i As Integer = TSDatagrid.ColumnCount To Math.Max(AnaSayfa.TSDatagrid.ColumnCount - 1, 29) - 1
            TSDatagrid.Columns.Add("C" & i, "C" & i)
        Next
        ScrBackImgLyAç.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        ScreenStyleSeç.Items.AddRange(New Object() {"None", "FixedSingle", "Fixed3D", "FixedDialog", "Sizable", "FixedToolWindow", "SizableToolWindow"})
        ScreenTopMostSeç.Items.AddRange(New Object() {"True", "False"})
        BackImageLayoutSeç.Items.AddRange(New Object() {"None", "Tile", "Center", "Stretch", "Zoom"})
        DecimalPlaceSeç.Items.AddRange(New Object() {"0", "0,0", "0,00", "0,000", "0,0000", "0,00000", "0,000000", "0,0000000", "0,00000000", "0,000000000"})
        DashStyleSeç.Items.AddRange(New Object() {"———————", "– – – – – – – –", "..................", "– ∙ – ∙ – ∙ – ∙ – ", "– ∙ ∙ – ∙ ∙ – ∙ ∙ – ", "∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙∙"})
        For i As Integer = 1 To 50
            LineWidthSeç.Items.Add(CStr(i))
        Next
        For Each cb As ComboBox In New ComboBox() {ThousandSeparatorSec, MultiLineSeç, ReadOnlySeç, EnableAddingSeç, EnableDeletingSeç}
            cb.Items.AddRange(New Object() {"False", "True"})
        Next
        MasterSlaveSeç.Items.AddRange(New Object() {"Local", "Remote"})
        ekran_getir()
        tag_doldur()
        screen_script_doldur()
        DropTimer.Enabled = True
    End Sub

    ' Reads the screen's row of AnaSayfa.DataGridView1 and its object and tool-strip rows.
    Private Sub ekran_getir()
        On Error Resume Next
        Dim r As DataGridViewRow = AnaSayfa.DataGridView1.Rows(screen_satır_no)
        Text = r.Cells(1).Value
        ScreenNameSeç.Text = Text
        If Val(r.Cells(3).Value) > 0 Then Height = r.Cells(3).Value
        If Val(r.Cells(4).Value) > 0 Then Width = r.Cells(4).Value
        BackColor = AnaSayfa.DataGridView1.Item(0, screen_satır_no).Style.BackColor
        If BackColor.IsEmpty Then BackColor = SystemColors.Control
        ScreenBackColorSeç.BackColor = BackColor
        ScreenHeightSeç.Text = Height
        ScreenWidthSeç.Text = Width
        StartLocationXSeç.Text = Val(r.Cells(5).Value)
        StartLocationYSeç.Text = Val(r.Cells(6).Value)
        ScreenStyleSeç.SelectedIndex = Val(r.Cells(8).Value)
        ScreenTopMostSeç.SelectedItem = If(r.Cells(8).Tag = "True", "True", "False")
        ScreenTagValueSeç.Text = r.Cells(9).Value
        ScrBackImgLyAç.SelectedIndex = Val(r.Cells(10).Value)
        RefreshTimeSeç.Text = Val(r.Cells(14).Value)
        Opacity_Seç.Text = Val(r.Cells(15).Value)
        For k As Integer = 0 To AnaSayfa.DataGridView2.RowCount - 1
            If AnaSayfa.DataGridView2.Rows(k).Cells(0).Value = Text Then
                DataGridView1.Rows.Add()
                Dim d As Integer = DataGridView1.RowCount - 1
                For c As Integer = 0 To DataGridView1.ColumnCount - 1
                    DataGridView1.Rows(d).Cells(c).Value = AnaSayfa.DataGridView2.Rows(k).Cells(c + 1).Value
                    DataGridView1.Rows(d).Cells(c).Tag = AnaSayfa.DataGridView2.Rows(k).Cells(c + 1).Tag
                Next
                DataGridView1.Item(0, d).Style = AnaSayfa.DataGridView2.Item(1, k).Style.Clone
                DataGridView1.Item(1, d).Style = AnaSayfa.DataGridView2.Item(2, k).Style.Clone
                obje_satır = d
                obje_getir()
            End If
        Next
        For k As Integer = 0 To AnaSayfa.TSDatagrid.RowCount - 1
            If AnaSayfa.TSDatagrid.Rows(k).Cells(0).Value = Text Then
                TSDatagrid.Rows.Add()
                For c As Integer = 0 To TSDatagrid.ColumnCount - 1
                    TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(c).Value = AnaSayfa.TSDatagrid.Rows(k).Cells(c + 1).Value
                Next
                TSDatagrid.Item(0, TSDatagrid.RowCount - 1).Style = AnaSayfa.TSDatagrid.Item(1, k).Style.Clone
                TSDatagrid.Item(1, TSDatagrid.RowCount - 1).Style = AnaSayfa.TSDatagrid.Item(2, k).Style.Clone
            End If
        Next
        obje = Nothing
        obje_satır = -1
    End Sub

    ''' <summary>
    ''' Writes the screen back: its settings to its AnaSayfa.DataGridView1 row, its objects to
    ''' AnaSayfa.DataGridView2 and its tool-strip items to AnaSayfa.TSDatagrid, each as one block
    ''' of rows where the screen's old rows stood (the runtime reads them as a contiguous block).
    ''' </summary>
    Friend Sub Kaydet_Screen()
        Dim r As DataGridViewRow = AnaSayfa.DataGridView1.Rows(screen_satır_no)
        Dim eskiAd As String = r.Cells(1).Value
        r.Cells(1).Value = Text
        r.Cells(3).Value = Height
        r.Cells(4).Value = Width
        r.Cells(5).Value = CInt(Val(StartLocationXSeç.Text))
        r.Cells(6).Value = CInt(Val(StartLocationYSeç.Text))
        AnaSayfa.DataGridView1.Item(0, screen_satır_no).Style.BackColor = BackColor
        If ScreenStyleSeç.SelectedIndex > -1 Then r.Cells(8).Value = ScreenStyleSeç.SelectedIndex
        If ScreenTopMostSeç.SelectedIndex > -1 Then r.Cells(8).Tag = ScreenTopMostSeç.SelectedItem
        If ScrBackImgLyAç.SelectedIndex > -1 Then r.Cells(10).Value = ScrBackImgLyAç.SelectedIndex
        If ScreenLoadingScriptSeç.Text <> "" Then r.Cells(11).Value = ScreenLoadingScriptSeç.Text
        If ScreenRefreshScriptSeç.Text <> "" Then r.Cells(12).Value = ScreenRefreshScriptSeç.Text
        If ScreenClosingScriptSeç.Text <> "" Then r.Cells(13).Value = ScreenClosingScriptSeç.Text
        If Val(RefreshTimeSeç.Text) > 0 Then r.Cells(14).Value = CInt(Val(RefreshTimeSeç.Text))
        If Val(Opacity_Seç.Text) > 0 Then r.Cells(15).Value = CInt(Val(Opacity_Seç.Text))
        For k As Integer = 0 To DataGridView1.RowCount - 1
            AyarYaz(k)
        Next
        SatirlariYaz(AnaSayfa.DataGridView2, DataGridView1, eskiAd)
        SatirlariYaz(AnaSayfa.TSDatagrid, TSDatagrid, eskiAd)
        AnaSayfa.kayıt_profil = True
    End Sub

    Private Sub SatirlariYaz(ByVal hedef As DataGridView, ByVal kaynak As DataGridView, ByVal eskiAd As String)
        Dim yer As Integer = -1
        For k As Integer = hedef.RowCount - 1 To 0 Step -1
            If hedef.Rows(k).IsNewRow = False AndAlso hedef.Rows(k).Cells(0).Value = eskiAd Then
                hedef.Rows.RemoveAt(k)
                yer = k
            End If
        Next
        If yer = -1 Then yer = hedef.RowCount - If(hedef.AllowUserToAddRows, 1, 0)
        For d As Integer = 0 To kaynak.RowCount - 1
            hedef.Rows.Insert(yer + d, 1)
            Dim h As DataGridViewRow = hedef.Rows(yer + d)
            h.Cells(0).Value = Text
            For c As Integer = 0 To Math.Min(kaynak.ColumnCount, hedef.ColumnCount - 1) - 1
                h.Cells(c + 1).Value = kaynak.Rows(d).Cells(c).Value
                h.Cells(c + 1).Tag = kaynak.Rows(d).Cells(c).Tag
            Next
            hedef.Item(1, yer + d).Style = kaynak.Item(0, d).Style.Clone
            hedef.Item(2, yer + d).Style = kaynak.Item(1, d).Style.Clone
        Next
    End Sub

    ' The timer is no component of the form: it is stopped with it.
    Private Sub Screen_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        DropTimer.Enabled = False
    End Sub

    Private Sub Screen_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        ' A deleted screen (SaveAsFromMdiForm set by the delete command) is not written back.
        If SaveAsFromMdiForm = False Then Kaydet_Screen()
    End Sub

    ' The first free object name of a kind: prefix and the lowest number no object has.
    Private Function BosAd(ByVal prefix As String) As String
        Dim n As Integer = 1
        Do While ObjeSatirBul(prefix & n) > -1
            n += 1
        Loop
        Return prefix & n
    End Function

    ''' <summary>Adds an object of a toolbox kind at a point with the defaults the runtime needs.</summary>
    Friend Function AddObject(ByVal ToolText As String, ByVal X As Integer, ByVal Y As Integer) As Control
        Dim prefix As String = ObjePrefix(ToolText)
        If prefix = "" Then Return Nothing
        If prefix = "ActiveX_" Then
            Dim b As New ActiveXBrowser
            b.MyParentForm = Me
            If b.ShowDialog() <> DialogResult.OK Then Return Nothing
        End If
        Dim ad As String = BosAd(prefix)
        DataGridView1.Rows.Add()
        Dim d As Integer = DataGridView1.RowCount - 1
        With DataGridView1.Rows(d)
            .Cells(0).Value = ad
            .Cells(1).Value = ""
            .Cells(2).Value = If(ToolText = "Label" Or ToolText = "Button" Or ToolText.EndsWith("Box") And ToolText <> "Text Box", ad, "")
            .Cells(3).Value = 0
            .Cells(4).Value = 25
            .Cells(5).Value = 100
            .Cells(6).Value = X
            .Cells(7).Value = Y
            .Cells(9).Value = 0
            .Cells(10).Value = 0
            .Cells(11).Value = 0
            .Cells(12).Value = False
            .Cells(14).Value = ""
            .Cells(16).Value = "0;0;0;100;"
            .Cells(17).Value = 0
            .Cells(18).Value = ""
            .Cells(19).Value = ""
            For c As Integer = 20 To 30
                .Cells(c).Value = "NotSet"
            Next
            Select Case prefix
                Case "Button_", "Button_Invisible_", "CheckBox_", "RadioButton_"
                    .Cells(3).Value = FlatStyle.Standard
                    .Cells(9).Value = ContentAlignment.MiddleCenter
                    .Cells(10).Value = ContentAlignment.MiddleLeft
                    .Cells(11).Value = Appearance.Normal
                Case "Label_"
                    .Cells(9).Value = ContentAlignment.MiddleLeft
                    .Cells(10).Value = "1"
                Case "TextBox_"
                    .Cells(3).Value = BorderStyle.Fixed3D
                    .Cells(11).Value = 32767
                Case "ProgressBar_", "NumericUpDown_", "HScrollBar_", "VScrollBar_"
                    .Cells(1).Value = 0
                    .Cells(2).Value = 100
                    .Cells(9).Value = 1
                    .Cells(10).Value = If(prefix = "NumericUpDown_", 0, 10)
                    .Cells(11).Value = 1
                Case "Drawing_Line_", "Drawing_Circle_", "Drawing_Rectangle_"
                    ' Drawing_yap: cell 1 DashStyle, cell 2 pen width less one, cell 9 the shape.
                    .Cells(1).Value = 0
                    .Cells(2).Value = 0
                    .Cells(9).Value = Mid(prefix, 9).TrimEnd("_"c)
                Case "ActiveX_"
                    .Cells(2).Value = AxProgId & "&" & AxPath & "&" & AxTypeName
                    .Cells(4).Value = 100
                Case "AlarmView_", "EventView_", "RecipeView_", "Chart_", "DataGridView_"
                    .Cells(4).Value = 200
                    .Cells(5).Value = 400
                    If prefix <> "DataGridView_" Then .Cells(1).Value = AyarDosyasi(prefix)
                    If prefix = "DataGridView_" Then
                        ' A grid: rows may be added and deleted ("True"/"False" texts), and it keeps
                        ' its rows in a file of the project folder (cell 12), which the runtime
                        ' reads at start and writes back on closing.
                        .Cells(9).Value = "True"
                        .Cells(10).Value = "True"
                        .Cells(12).Value = AyarDosyasi(prefix)
                        If .Cells(12).Value <> "" Then IO.File.WriteAllText(.Cells(12).Value, "")
                    End If
                Case "Gauge_", "SymbolFactory_", "Cutaway_"
                    ' Save As and Paste copy the settings file of cell 1 (AnaSayfa.ayar_kopyala);
                    ' the runtime loads it: an empty gauge container, no symbol settings yet.
                    .Cells(1).Value = AyarDosyasi(prefix)
                    If .Cells(1).Value <> "" Then IO.File.WriteAllText(.Cells(1).Value, If(prefix = "Gauge_", "<GaugeContainer />", ""))
            End Select
        End With
        DataGridView1.Item(0, d).Style.Font = Font
        DataGridView1.Item(0, d).Style.ForeColor = ForeColor
        DataGridView1.Item(0, d).Style.BackColor = SystemColors.Control
        DataGridView1.Item(1, d).Style.ForeColor = ForeColor
        DataGridView1.Item(1, d).Style.BackColor = If(prefix = "TextBox_", Color.White, SystemColors.Control)
        obje_satır = d
        obje_getir()
        AyarYaz(d)
        Return obje
    End Function

    ' The views keep their layout in the settings file of cell 1.
    Private Sub AyarYaz(ByVal k As Integer)
        Dim yol As String = DataGridView1.Rows(k).Cells(1).Value
        If yol = "" Then Exit Sub
        Dim c() As Control = Controls.Find(DataGridView1.Rows(k).Cells(0).Value, False)
        If c.Length = 0 Then Exit Sub
        If TypeOf c(0) Is AlarmView.AlarmView Then CType(c(0), AlarmView.AlarmView).ayar_gotur(yol)
        If TypeOf c(0) Is EventView.Viewer Then CType(c(0), EventView.Viewer).Ayar_gotur(yol)
        If TypeOf c(0) Is RecipeView.RecipeView Then CType(c(0), RecipeView.RecipeView).ayar_gotur(yol)
    End Sub

    ' A free numbered settings file in the project folder, as AnaSayfa.ayar_kopyala names them.
    Private Function AyarDosyasi(ByVal prefix As String) As String
        Dim p As String = AnaSayfa.OpenFileDialog1.FileName
        If p = "" Then Return ""
        p = Mid(p, 1, p.Length - 4) & "\"
        IO.Directory.CreateDirectory(p)
        Dim i As Integer = 1
        Do While IO.File.Exists(p & prefix & i & ".Xml") OrElse KullanimdaMi(p & prefix & i & ".Xml")
            i += 1
        Loop
        Return p & prefix & i & ".Xml"
    End Function

    Private Function KullanimdaMi(ByVal yol As String) As Boolean
        For k As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(k).Cells(1).Value = yol Then Return True
        Next
        Return False
    End Function

    Friend Function ObjeSatirBul(ByVal ad As String) As Integer
        For k As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(k).Cells(0).Value = ad Then Return k
        Next
        Return -1
    End Function

    ''' <summary>
    ''' (Re)draws the object of row obje_satır as a control of its kind and selects it. Kinds
    ''' that need a settings file or an outside library show as a framed box with their name.
    ''' </summary>
    Friend Sub obje_getir()
        On Error Resume Next
        If obje_satır < 0 Then Exit Sub
        Dim r As DataGridViewRow = DataGridView1.Rows(obje_satır)
        Dim ad As String = r.Cells(0).Value
        Dim c As Control = Nothing
        For Each k As Control In Controls
            If k.Name = ad Then c = k
        Next
        If c Is Nothing Then
            Select Case Mid(ad, 1, 6)
                Case "Button" : c = New Button
                Case "CheckB" : c = New CheckBox
                Case "RadioB" : c = New RadioButton
                Case "TextBo" : c = New TextBox
                Case "Label_" : c = New Label
                Case "Progre" : c = New ProgressBar
                Case "Numeri" : c = New NumericUpDown
                Case "HScrol" : c = New HScrollBar
                Case "VScrol" : c = New VScrollBar
                Case "ComboB" : c = New ComboBox
                Case "DateTi" : c = New DateTimePicker
                Case "GroupB" : c = New GroupBox
                Case "Pictur" : c = New PictureBox
                Case "AlarmV"
                    Dim v As New AlarmView.AlarmView
                    v.property_mode = True
                    If IO.File.Exists(r.Cells(1).Value) Then v.ayar_getir(r.Cells(1).Value)
                    c = v
                Case "EventV"
                    Dim v As New EventView.Viewer
                    v.property_mode = True
                    If IO.File.Exists(r.Cells(1).Value) Then v.AyarGetir(r.Cells(1).Value)
                    c = v
                Case "Recipe"
                    Dim v As New RecipeView.RecipeView
                    v.property_mode = True
                    If IO.File.Exists(r.Cells(1).Value) Then v.ayar_getir(r.Cells(1).Value)
                    c = v
                Case Else
                    c = New Label
                    CType(c, Label).BorderStyle = BorderStyle.FixedSingle
                    CType(c, Label).TextAlign = ContentAlignment.MiddleCenter
            End Select
            c.Name = ad
            AddHandler c.MouseDown, AddressOf Obje_MouseDown
            AddHandler c.MouseMove, AddressOf Obje_MouseMove
            AddHandler c.MouseUp, AddressOf Obje_MouseUp
            Controls.Add(c)
        End If
        c.Location = New Point(Val(r.Cells(6).Value), Val(r.Cells(7).Value))
        c.Height = Val(r.Cells(4).Value)
        c.Width = Val(r.Cells(5).Value)
        c.Font = DataGridView1.Item(0, obje_satır).Style.Font
        c.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
        c.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
        Select Case Mid(ad, 1, 6)
            Case "Button", "CheckB", "RadioB", "TextBo", "Label_", "GroupB", "ComboB"
                c.Text = r.Cells(2).Value
            Case "Progre", "Numeri", "HScrol", "VScrol"
                CObj(c).Minimum = Val(r.Cells(1).Value)
                CObj(c).Maximum = Val(r.Cells(2).Value)
            Case "DateTi", "Pictur", "AlarmV", "EventV", "Recipe"
            Case Else
                c.Text = ad
        End Select
        c.BringToFront()
        obje = c
        işaret_ciz()
    End Sub

    ' The selection frame: a small grip at the bottom-right corner of the object, dragged to resize.
    Private Sub işaret_ciz()
        If obje Is Nothing Then işaret.Visible = False : Exit Sub
        If işaret.IsDisposed Then işaret = New Label
        If işaret.Parent Is Nothing Then
            işaret.Size = New Size(7, 7)
            işaret.BackColor = Color.Black
            işaret.Cursor = Cursors.SizeNWSE
            AddHandler işaret.MouseDown, AddressOf işaret_MouseDown
            AddHandler işaret.MouseMove, AddressOf işaret_MouseMove
            AddHandler işaret.MouseUp, AddressOf işaret_MouseUp
            Controls.Add(işaret)
        End If
        işaret.Location = New Point(obje.Right, obje.Bottom)
        işaret.Visible = True
        işaret.BringToFront()
    End Sub

    ''' <summary>Moves/resizes the selected object to the given frame (height, width, X, Y of the frame, 3 pixels outside the object).</summary>
    Friend Sub obje_ciz(ByVal H As Integer, ByVal W As Integer, ByVal X As Integer, ByVal Y As Integer)
        If obje Is Nothing Or obje_satır < 0 Then Exit Sub
        DataGridView1.Rows(obje_satır).Cells(4).Value = H - 5
        DataGridView1.Rows(obje_satır).Cells(5).Value = W - 5
        DataGridView1.Rows(obje_satır).Cells(6).Value = X + 3
        DataGridView1.Rows(obje_satır).Cells(7).Value = Y + 3
        obje_getir()
    End Sub

    Friend Sub Obje_Sec(ByVal c As Control)
        obje = c
        obje_satır = ObjeSatirBul(c.Name)
        işaret_ciz()
        KombolariDoldur()
        If RefreshBlok = False And TypeOf MdiParent Is ScreenDesigner Then
            Dim sd As ScreenDesigner = MdiParent
            sd.CutCopyPast(True)
            Obje_Property_Getir()
        End If
    End Sub

    Private Sub Obje_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Control.ModifierKeys = Keys.Control Then GrupEkle(sender) : Exit Sub
        If grupsecim Then Screen_MouseDownFunc(e)
        Obje_Sec(sender)
        Surukle = (e.Button = MouseButtons.Left)
        SurukleNokta = e.Location
    End Sub

    Private Sub Obje_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Surukle = False Or obje Is Nothing Then Exit Sub
        obje.Location = New Point(obje.Left + e.X - SurukleNokta.X, obje.Top + e.Y - SurukleNokta.Y)
        işaret_ciz()
    End Sub

    Private Sub Obje_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Surukle And Not obje Is Nothing Then
            Surukle = False
            DataGridView1.Rows(obje_satır).Cells(6).Value = obje.Left
            DataGridView1.Rows(obje_satır).Cells(7).Value = obje.Top
        End If
    End Sub

    Private Sub işaret_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        SurukleBoyut = True
    End Sub

    Private Sub işaret_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If SurukleBoyut = False Or obje Is Nothing Then Exit Sub
        obje.Width = Math.Max(5, obje.Width + e.X)
        obje.Height = Math.Max(5, obje.Height + e.Y)
        işaret.Location = New Point(obje.Right, obje.Bottom)
    End Sub

    Private Sub işaret_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If SurukleBoyut And Not obje Is Nothing Then
            SurukleBoyut = False
            DataGridView1.Rows(obje_satır).Cells(4).Value = obje.Height
            DataGridView1.Rows(obje_satır).Cells(5).Value = obje.Width
        End If
    End Sub

    ''' <summary>A click on the empty screen clears the selection (the designer sends one before each command).</summary>
    Friend Sub Screen_MouseDownFunc(ByVal e As MouseEventArgs)
        obje = Nothing
        obje_satır = -1
        If Not işaret.IsDisposed Then işaret.Visible = False
        grupsecim = False
        Grup.Clear()
        For Each c As Control In GrupIsaretleri()
            Controls.Remove(c)
            c.Dispose()
        Next
    End Sub

    ' ---- Group selection: Ctrl+click marks objects with a "GrupIsaret_<object>" marker, which
    ' ScreenDesigner.GroupSelect counts to offer the align, spacing and sizing commands ----
    Private Function GrupIsaretleri() As List(Of Control)
        Dim l As New List(Of Control)
        For Each c As Control In Controls
            If c.Name.StartsWith("GrupIsaret_") Then l.Add(c)
        Next
        Return l
    End Function

    ' The group in the order it was gathered.
    Private Grup As New List(Of Control)

    Friend Function GrupObjeleri() As List(Of Control)
        Return Grup.Where(Function(c) Not c.IsDisposed).ToList
    End Function

    Friend Sub GrupEkle(ByVal c As Control)
        If grupsecim = False And Not obje Is Nothing Then
            Dim ilk As Control = obje
            If Not işaret.IsDisposed Then işaret.Visible = False
            grupsecim = True
            If ilk IsNot c Then GrupEkle(ilk)
        End If
        grupsecim = True
        If Controls.Find("GrupIsaret_" & c.Name, False).Length = 0 Then
            Dim m As New Label
            m.Name = "GrupIsaret_" & c.Name
            m.Size = New Size(6, 6)
            m.BackColor = Color.Blue
            Controls.Add(m)
            Grup.Add(c)
        End If
        GrupIsaretCiz()
        If TypeOf MdiParent Is ScreenDesigner Then CType(MdiParent, ScreenDesigner).GroupSelect()
    End Sub

    Private Sub GrupIsaretCiz()
        For Each m As Control In GrupIsaretleri()
            Dim k() As Control = Controls.Find(Mid(m.Name, 12), False)
            If k.Length > 0 Then m.Location = New Point(k(0).Left - 6, k(0).Top - 6) : m.BringToFront()
        Next
    End Sub

    Private Sub Screen_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseDown
        Screen_MouseDownFunc(e)
    End Sub

    ' A toolbox kind held in ScreenDesigner (ObjeTut) is dropped where the button is released
    ' over this screen.
    Private Sub DropTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DropTimer.Tick
        If IsDisposed Or Disposing Then DropTimer.Enabled = False : Exit Sub
        If Not TypeOf MdiParent Is ScreenDesigner Then Exit Sub
        Dim sd As ScreenDesigner = MdiParent
        Dim p As Point = PointToClient(Control.MousePosition)
        Dim ustunde As Boolean = ClientRectangle.Contains(p)
        If sd.ObjeTut And Control.MouseButtons = MouseButtons.Left Then
            DropAlti = ustunde
        ElseIf DropAlti Then
            DropAlti = False
            If ustunde And Not sd.TreeView1.SelectedNode Is Nothing Then
                AddObject(sd.TreeView1.SelectedNode.Text, p.X, p.Y)
                Obje_Sec(obje)
            End If
        End If
    End Sub

    ''' <summary>Fills the tag editors with the tag names of Tag_Creator ("NotSet" first).</summary>
    Friend Sub tag_doldur()
        On Error Resume Next
        Dim liste As New List(Of Object)
        liste.Add("NotSet")
        For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
            If Tag_Creator.DataGridView1.Rows(i).Cells(1).Value <> "" Then liste.Add(Tag_Creator.DataGridView1.Rows(i).Cells(1).Value)
        Next
        For Each cb As ComboBox In New ComboBox() {TextTag, BackColorTag, ForeColorTag, EnableTagSeç, ImageTag, VisibleTagSeç, ValueTagSeç,
                HeightSeç, WidthSeç, LocationXSeç, LocationYSeç, CutLevSeç, CutMaxLevSeç, CutMinLevSeç, SymFacAnalogTagSeç, SymFacDisc_TSeç, AxisMinumumTagSeç, XChartTagSeç}
            cb.Items.Clear()
            cb.Items.AddRange(liste.ToArray)
        Next
    End Sub

    ''' <summary>Fills the screen script editors with the project's scripts, by name as script_run takes them.</summary>
    Friend Sub screen_script_doldur()
        On Error Resume Next
        Dim r As DataGridViewRow = AnaSayfa.DataGridView1.Rows(screen_satır_no)
        For Each cb As ComboBox In New ComboBox() {ScreenLoadingScriptSeç, ScreenRefreshScriptSeç, ScreenClosingScriptSeç}
            cb.Items.Clear()
            cb.Items.Add("NotSet")
            For Each f As String In IO.Directory.GetFiles(AnaSayfa.project_folder)
                If f.ToLower.EndsWith(".vbs") Or f.ToLower.EndsWith(".css") Then cb.Items.Add(IO.Path.GetFileNameWithoutExtension(f))
            Next
        Next
        ScreenLoadingScriptSeç.SelectedItem = r.Cells(11).Value
        ScreenRefreshScriptSeç.SelectedItem = r.Cells(12).Value
        ScreenClosingScriptSeç.SelectedItem = r.Cells(13).Value
    End Sub

    ''' <summary>Lists the property pages of the selected object in ScreenDesigner.TreeView2 and shows the first.</summary>
    Friend Sub Obje_Property_Getir()
        On Error Resume Next
        If Not TypeOf MdiParent Is ScreenDesigner Or obje Is Nothing Then Exit Sub
        Dim sd As ScreenDesigner = MdiParent
        Dim sayfalar As String() = {"Text", "Fore Color", "Back Color", "Layout", "Function", "Enable", "Animation"}
        Select Case Mid(obje.Name, 1, 6)
            Case "TextBo", "Label_", "Numeri", "HScrol", "VScrol", "Progre"
                sayfalar = {"Text", "Fore Color", "Back Color", "Value", "Layout", "Function", "Enable", "Animation"}
            Case "AlarmV", "EventV", "Recipe", "Active"
                sayfalar = {"Layout", "Properties"}
        End Select
        sd.TreeView2.Nodes.Clear()
        For Each ad As String In sayfalar
            For Each n As TreeNode In sd.TreeView2Copy.Nodes
                If n.Text = ad Then sd.TreeView2.Nodes.Add(n.Clone) : Exit For
            Next
        Next
        sd.TreeView2.SelectedNode = sd.TreeView2.Nodes(0)
        sd.GetPropertyDetail()
    End Sub

    Friend Sub GetObjectFromSelect(ByVal ad As String)
        For Each c As Control In Controls
            If c.Name = ad Then Obje_Sec(c)
        Next
    End Sub

    Friend Sub ObjectListCreate()
        If Not TypeOf MdiParent Is ScreenDesigner Then Exit Sub
        Dim sd As ScreenDesigner = MdiParent
        sd.FindComboBox.Items.Clear()
        For k As Integer = 0 To DataGridView1.RowCount - 1
            sd.FindComboBox.Items.Add(DataGridView1.Rows(k).Cells(0).Value)
        Next
    End Sub

    ''' <summary>Zoom index of ScreenDesigner.ZoomCombo (or a resize percentage): scales the screen and its objects.</summary>
    Friend Sub Zoom(ByVal Index As Integer, ByVal Sessiz As Boolean, ByVal Yuzde As Boolean)
        On Error Resume Next
        Dim oran As Single
        If Yuzde Then
            oran = Index / 100
        Else
            oran = ZoomOran(Index) / ZoomOran(OldZoom)
            OldZoom = Index
        End If
        For k As Integer = 0 To DataGridView1.RowCount - 1
            For Each c As Integer In New Integer() {4, 5, 6, 7}
                DataGridView1.Rows(k).Cells(c).Value = CInt(Val(DataGridView1.Rows(k).Cells(c).Value) * oran)
            Next
            obje_satır = k
            obje_getir()
        Next
        Width = CInt(Width * oran)
        Height = CInt(Height * oran)
        Screen_MouseDownFunc(Nothing)
    End Sub

    ' ---- Edit commands (ScreenDesigner's toolbar) ----
    Friend Sub CopyObje()
        If obje_satır < 0 Then Exit Sub
        Pano = New List(Of Object())
        PanoyaKopyala(obje_satır)
    End Sub

    Private Sub PanoyaKopyala(ByVal k As Integer)
        Dim satir(DataGridView1.ColumnCount + 1) As Object
        For c As Integer = 0 To DataGridView1.ColumnCount - 1
            satir(c) = DataGridView1.Rows(k).Cells(c).Value
        Next
        satir(DataGridView1.ColumnCount) = DataGridView1.Item(0, k).Style.Clone
        satir(DataGridView1.ColumnCount + 1) = DataGridView1.Item(1, k).Style.Clone
        Pano.Add(satir)
        Clipboard.SetData("DralaLio_Obje", "objekopyala")
    End Sub

    Friend Sub CopyGroup(ByVal Kes As Boolean)
        If grupsecim = False Then CopyObje() : Exit Sub
        Pano = New List(Of Object())
        For Each c As Control In GrupObjeleri()
            PanoyaKopyala(ObjeSatirBul(c.Name))
        Next
    End Sub

    Friend Sub Paste(ByVal Grup As Boolean)
        For Each satir As Object() In Pano
            Dim ad As String = satir(0)
            Dim yeni As String = BosAd(ad.TrimEnd("0123456789".ToCharArray))
            DataGridView1.Rows.Add()
            Dim d As Integer = DataGridView1.RowCount - 1
            For c As Integer = 0 To DataGridView1.ColumnCount - 1
                DataGridView1.Rows(d).Cells(c).Value = satir(c)
            Next
            DataGridView1.Rows(d).Cells(0).Value = yeni
            DataGridView1.Rows(d).Cells(6).Value = Val(satir(6)) + 10
            DataGridView1.Rows(d).Cells(7).Value = Val(satir(7)) + 10
            DataGridView1.Item(0, d).Style = satir(DataGridView1.ColumnCount).Clone
            DataGridView1.Item(1, d).Style = satir(DataGridView1.ColumnCount + 1).Clone
            obje_satır = d
            obje_getir()
        Next
    End Sub

    Friend Sub Ts_Paste()
    End Sub

    Friend Sub DeleteObject_Click_sil()
        If obje Is Nothing Or obje_satır < 0 Then Exit Sub
        Controls.Remove(obje)
        obje.Dispose()
        DataGridView1.Rows.RemoveAt(obje_satır)
        Screen_MouseDownFunc(Nothing)
    End Sub

    ' Deletes the group (or the single selection).
    Friend Sub DeleteToolStripMenuItem_Click()
        If grupsecim = False Then DeleteObject_Click_sil() : Exit Sub
        For Each c As Control In GrupObjeleri()
            DataGridView1.Rows.RemoveAt(ObjeSatirBul(c.Name))
            Controls.Remove(c)
            c.Dispose()
        Next
        Screen_MouseDownFunc(Nothing)
    End Sub

    ' Writes a group object's frame (cells 4-7) and redraws it.
    Private Sub GrupYaz(ByVal c As Control, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer)
        obje_satır = ObjeSatirBul(c.Name)
        DataGridView1.Rows(obje_satır).Cells(4).Value = H
        DataGridView1.Rows(obje_satır).Cells(5).Value = W
        DataGridView1.Rows(obje_satır).Cells(6).Value = X
        DataGridView1.Rows(obje_satır).Cells(7).Value = Y
        obje_getir()
        işaret.Visible = False
    End Sub

    ' Aligning and equal sizing follow the first object of the group.
    Private Sub Hizala(ByVal Kenar As String)
        Dim g As List(Of Control) = GrupObjeleri()
        If g.Count < 2 Then Exit Sub
        Dim r As Control = g(0)
        For Each c As Control In g
            Select Case Kenar
                Case "Left" : GrupYaz(c, r.Left, c.Top, c.Width, c.Height)
                Case "Right" : GrupYaz(c, r.Right - c.Width, c.Top, c.Width, c.Height)
                Case "Top" : GrupYaz(c, c.Left, r.Top, c.Width, c.Height)
                Case "Bottom" : GrupYaz(c, c.Left, r.Bottom - c.Height, c.Width, c.Height)
                Case "Width" : GrupYaz(c, c.Left, c.Top, r.Width, c.Height)
                Case "Height" : GrupYaz(c, c.Left, c.Top, c.Width, r.Height)
            End Select
        Next
        GrupIsaretCiz()
    End Sub

    ' Equal gaps between the first and the last object (in position order) of the group.
    Private Sub Aralikla(ByVal Yatay As Boolean)
        Dim g As List(Of Control) = GrupObjeleri()
        If g.Count < 3 Then Exit Sub
        g = g.OrderBy(Function(c) If(Yatay, c.Left, c.Top)).ToList
        Dim toplam As Integer = g.Sum(Function(c) If(Yatay, c.Width, c.Height))
        Dim bosluk As Double = ((If(Yatay, g(g.Count - 1).Right - g(0).Left, g(g.Count - 1).Bottom - g(0).Top)) - toplam) / (g.Count - 1)
        Dim yer As Double = If(Yatay, g(0).Left, g(0).Top)
        For Each c As Control In g
            If Yatay Then GrupYaz(c, CInt(yer), c.Top, c.Width, c.Height) Else GrupYaz(c, c.Left, CInt(yer), c.Width, c.Height)
            yer += If(Yatay, c.Width, c.Height) + bosluk
        Next
        GrupIsaretCiz()
    End Sub

    Friend Sub LeftClick()
        Hizala("Left")
    End Sub
    Friend Sub RightClick()
        Hizala("Right")
    End Sub
    Friend Sub TopClick()
        Hizala("Top")
    End Sub
    Friend Sub BottomClick()
        Hizala("Bottom")
    End Sub
    Friend Sub SpaceObjectHorizontalEqualClick()
        Aralikla(True)
    End Sub
    Friend Sub SpaceObjectVerticalEqualClick()
        Aralikla(False)
    End Sub
    Friend Sub SizeObjectHorizontalEqualClick()
        Hizala("Width")
    End Sub
    Friend Sub SizeObjectVerticalEqualClick()
        Hizala("Height")
    End Sub

    Friend Sub AddQuickObjectFunction()
    End Sub

    ''' <summary>Tags the object uses: lists of property name, tag, cell number and three tag lists.</summary>
    Friend Function GetTagUsage(ByVal ad As String) As Object
        Dim k As Integer = ObjeSatirBul(ad)
        If k < 0 Then Return Nothing
        Dim l As New ArrayList
        For i As Integer = 0 To 5
            l.Add(New ArrayList)
        Next
        For c As Integer = 20 To 30
            Dim t As String = DataGridView1.Rows(k).Cells(c).Value
            If t <> "" And t <> "NotSet" Then
                l(0).Add("Cell " & c) : l(1).Add(t) : l(2).Add(c) : l(3).Add(k) : l(4).Add(c) : l(5).Add(t)
            End If
        Next
        Return l
    End Function

    Friend Function TagUsageChange(ByVal grid As DataGridView, ByVal a As Integer, ByVal col As Integer, ByVal row As Integer) As Boolean
        If row < 0 Then Return False
        TagDialog.ComboBox1.Items.Clear()
        TagDialog.ComboBox1.Items.AddRange(TextTag.Items.Cast(Of Object).ToArray)
        TagDialog.ComboBox1.SelectedItem = grid.Rows(row).Cells(1).Value
        If TagDialog.ShowDialog() <> DialogResult.OK Then Return False
        DataGridView1.Rows(grid.Rows(row).Cells(0).Tag).Cells(CInt(grid.Rows(row).Cells(1).Tag)).Value = TagDialog.ComboBox1.Text
        Return True
    End Function

    ' ---- Property editors: ScreenDesigner sets the editor's text and calls its handler ----
    Private Sub HucreYaz(ByVal c As Integer, ByVal deger As Object)
        If obje_satır < 0 Then Exit Sub
        DataGridView1.Rows(obje_satır).Cells(c).Value = deger
        obje_getir()
    End Sub

    ' The value format of text boxes and labels: "decimals;thousands;min;max;unit".
    Private Sub FormatYaz(ByVal alan As Integer, ByVal deger As String)
        Dim v() As String = Split(DataGridView1.Rows(obje_satır).Cells(16).Value & ";;;;", ";")
        v(alan) = deger
        DataGridView1.Rows(obje_satır).Cells(16).Value = v(0) & ";" & v(1) & ";" & v(2) & ";" & v(3) & ";" & v(4)
    End Sub

    ' Numbers only; a rejected entry is marked Salmon and left unstored.
    Private Function SayiMi(ByVal t As TextBox, ByVal e As KeyEventArgs) As Boolean
        If e.KeyCode <> Keys.Enter Or obje_satır < 0 Then Return False
        If IsNumeric(t.Text) Then t.BackColor = Color.White : Return True
        t.BackColor = Color.Salmon
        Return False
    End Function

    Friend Sub MaxValueSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MaxValueSeç.KeyDown
        If Not SayiMi(MaxValueSeç, e) Then Exit Sub
        If obje.Name.StartsWith("TextBo") Or obje.Name.StartsWith("Label") Then FormatYaz(3, MaxValueSeç.Text) Else HucreYaz(2, MaxValueSeç.Text)
    End Sub

    Friend Sub MinValueSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MinValueSeç.KeyDown
        If Not SayiMi(MinValueSeç, e) Then Exit Sub
        If obje.Name.StartsWith("TextBo") Or obje.Name.StartsWith("Label") Then FormatYaz(2, MinValueSeç.Text) Else HucreYaz(1, MinValueSeç.Text)
    End Sub

    Friend Sub SmallChangeSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SmallChangeSeç.KeyDown
        If SayiMi(SmallChangeSeç, e) Then HucreYaz(9, SmallChangeSeç.Text)
    End Sub

    Friend Sub LargeChangeSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LargeChangeSeç.KeyDown
        If SayiMi(LargeChangeSeç, e) Then HucreYaz(10, LargeChangeSeç.Text)
    End Sub

    Friend Sub IncDecStepSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles IncDecStepSeç.KeyDown
        If SayiMi(IncDecStepSeç, e) Then HucreYaz(11, IncDecStepSeç.Text)
    End Sub

    Friend Sub MaximumLeghtSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MaximumLeghtSeç.KeyDown
        If SayiMi(MaximumLeghtSeç, e) Then HucreYaz(11, MaximumLeghtSeç.Text)
    End Sub

    Friend Sub AxisMinumumFixSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles AxisMinumumFixSeç.KeyDown
        If SayiMi(AxisMinumumFixSeç, e) Then AxisMinumumFixSeç.Tag = AxisMinumumFixSeç.Text
    End Sub

    Friend Sub UnitSeç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UnitSeç.KeyDown
        If e.KeyCode = Keys.Enter And obje_satır > -1 Then FormatYaz(4, UnitSeç.Text)
    End Sub

    Friend Sub Obje_ToolTipSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Obje_ToolTipSeç.KeyDown
        If e.KeyCode = Keys.Enter Then HucreYaz(18, Obje_ToolTipSeç.Text)
    End Sub

    Friend Sub OnText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles OnText.KeyDown
        If e.KeyCode = Keys.Enter Then HucreYaz(1, OnText.Text)
    End Sub

    Friend Sub OffText_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles OffText.KeyDown
        If e.KeyCode = Keys.Enter Then HucreYaz(2, OffText.Text)
    End Sub

    ' Charts keep their data source in cell 2 as the runtime (obje_yap, grafik_yenile) and
    ' ScreenDesigner.ChartStyleGetir read it: "Local|Remote", server, database, user, password, table.
    Private Sub KaynakYaz(ByVal alan As Integer, ByVal deger As String)
        Dim v() As String = Split(DataGridView1.Rows(obje_satır).Cells(2).Value & Chr(2) & Chr(2) & Chr(2) & Chr(2) & Chr(2) & Chr(2), Chr(2))
        v(alan) = deger
        DataGridView1.Rows(obje_satır).Cells(2).Value = Join(v.Take(6).ToArray, Chr(2))
    End Sub

    Private Sub SqlYaz(ByVal alan As Integer, ByVal t As TextBox, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter Or obje_satır < 0 Then Exit Sub
        KaynakYaz(alan, t.Text)
    End Sub

    Friend Sub ServerAddressSeç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ServerAddressSeç.KeyDown
        SqlYaz(1, ServerAddressSeç, e)
    End Sub
    Friend Sub ServerDatabaseSeç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ServerDatabaseSeç.KeyDown
        SqlYaz(2, ServerDatabaseSeç, e)
    End Sub
    Friend Sub TableNameSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TableNameSec.KeyDown
        SqlYaz(5, TableNameSec, e)
    End Sub
    Friend Sub UserNameSeç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles UserNameSeç.KeyDown
        SqlYaz(3, UserNameSeç, e)
    End Sub
    Friend Sub PasswordSeç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles PasswordSeç.KeyDown
        SqlYaz(4, PasswordSeç, e)
    End Sub

    Friend Sub TestConnection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestConnection.Click
        Try
            Using cn As New SqlClient.SqlConnection("Server=" & ServerAddressSeç.Text & ";uid=" & UserNameSeç.Text & ";pwd=" & PasswordSeç.Text & ";database=" & ServerDatabaseSeç.Text)
                cn.Open()
            End Using
            MsgBox("Server connection successful.")
        Catch ex As Exception
            MsgBox("Not Connected Message: " + ex.Message)
        End Try
    End Sub

    ' Screen settings; Kaydet_Screen writes them to the screen's row.
    Friend Sub ScreenNameSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ScreenNameSeç.KeyDown
        If e.KeyCode = Keys.Enter And ScreenNameSeç.Text <> "" Then Text = ScreenNameSeç.Text
    End Sub
    Friend Sub ScreenHeightSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ScreenHeightSeç.KeyDown
        If SayiMiEkran(ScreenHeightSeç, e) Then Height = ScreenHeightSeç.Text
    End Sub
    Friend Sub ScreenWidthSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ScreenWidthSeç.KeyDown
        If SayiMiEkran(ScreenWidthSeç, e) Then Width = ScreenWidthSeç.Text
    End Sub
    Friend Sub StartLocationXSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles StartLocationXSeç.KeyDown
        SayiMiEkran(StartLocationXSeç, e)
    End Sub
    Friend Sub StartLocationYSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles StartLocationYSeç.KeyDown
        SayiMiEkran(StartLocationYSeç, e)
    End Sub
    Friend Sub Opacity_Seç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Opacity_Seç.KeyDown
        SayiMiEkran(Opacity_Seç, e)
    End Sub
    Friend Sub RefreshTimeSeç_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RefreshTimeSeç.KeyDown
        SayiMiEkran(RefreshTimeSeç, e)
    End Sub
    Friend Sub ScreenTagValueSec_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ScreenTagValueSeç.KeyDown
        If SayiMiEkran(ScreenTagValueSeç, e) Then AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(9).Value = ScreenTagValueSeç.Text
    End Sub

    Private Function SayiMiEkran(ByVal t As TextBox, ByVal e As KeyEventArgs) As Boolean
        If e.KeyCode <> Keys.Enter Then Return False
        t.BackColor = If(IsNumeric(t.Text), Color.White, Color.Salmon)
        Return IsNumeric(t.Text)
    End Function

    Friend Sub MasterSlaveSeç_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles MasterSlaveSeç.DropDownClosed
        If obje_satır > -1 And MasterSlaveSeç.SelectedIndex > -1 Then KaynakYaz(0, MasterSlaveSeç.SelectedItem)
    End Sub

    ' ---- Colours, images, order ----
    Private Function RenkSec(ByVal eski As Color) As Color
        Dim cd As New ColorDialog
        cd.Color = eski
        If cd.ShowDialog() = DialogResult.OK Then Return cd.Color
        Return eski
    End Function

    Private Sub RenkYaz(ByVal Kolon As Integer, ByVal On_Back As Boolean, ByVal Zemin As Boolean)
        If obje_satır < 0 Then Exit Sub
        Dim st As DataGridViewCellStyle = DataGridView1.Item(Kolon, obje_satır).Style
        If Zemin Then st.BackColor = RenkSec(st.BackColor) Else st.ForeColor = RenkSec(st.ForeColor)
        obje_getir()
    End Sub

    Friend Sub OnBackColorSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnBackColorSeç.Click
        RenkYaz(0, True, True)
    End Sub
    Friend Sub OffBackColorSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OffBackColorSeç.Click
        RenkYaz(1, False, True)
    End Sub
    Friend Sub OnForeColorSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnForeColorSeç.Click
        RenkYaz(0, True, False)
    End Sub
    Friend Sub OffForeColorSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OffForeColorSeç.Click
        RenkYaz(1, False, False)
    End Sub
    Friend Sub BackColorEmptySec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackColorEmptySeç.Click
        If obje_satır < 0 Then Exit Sub
        DataGridView1.Item(1, obje_satır).Style.BackColor = BackColor
        obje_getir()
    End Sub
    Friend Sub ForeColorEmptySec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ForeColorEmptySeç.Click
        If obje_satır < 0 Then Exit Sub
        DataGridView1.Item(1, obje_satır).Style.ForeColor = ForeColor
        obje_getir()
    End Sub
    Friend Sub ScreenBackColorSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ScreenBackColorSeç.Click
        BackColor = ScreenBackColorSeç.BackColor
    End Sub
    Friend Sub Font_seç_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Font_seç.Click
        If obje_satır < 0 Then Exit Sub
        Dim fd As New FontDialog
        fd.Font = DataGridView1.Item(0, obje_satır).Style.Font
        If fd.ShowDialog() = DialogResult.OK Then
            DataGridView1.Item(0, obje_satır).Style.Font = fd.Font
            obje_getir()
        End If
    End Sub

    Private Function ResimSec() As String
        Dim od As New OpenFileDialog
        od.Filter = "Image|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.ico"
        If od.ShowDialog() = DialogResult.OK Then Return od.FileName
        Return Nothing
    End Function

    Friend Sub OnImageSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OnImageSeç.Click, OnBackGroundImageSeç.Click
        Dim f As String = ResimSec()
        If Not f Is Nothing Then HucreYaz(14, f)
    End Sub
    Friend Sub OffImageSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OffImageSeç.Click, OffBackGroundImageSeç.Click
        Dim f As String = ResimSec()
        If Not f Is Nothing And obje_satır > -1 Then DataGridView1.Rows(obje_satır).Cells(14).Tag = f
    End Sub
    Friend Sub OnBackGroundImageSec_Click(ByVal sender As Object, ByVal e As EventArgs)
        OnImageSec_Click(sender, e)
    End Sub
    Friend Sub OffBackGroundImageSec_Click(ByVal sender As Object, ByVal e As EventArgs)
        OffImageSec_Click(sender, e)
    End Sub
    Friend Sub ClearImageSeç_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearImageSeç.Click
        If obje_satır > -1 Then DataGridView1.Rows(obje_satır).Cells(14).Tag = Nothing
    End Sub
    Friend Sub ClearImageSeçOn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearImageSeçOn.Click
        HucreYaz(14, "")
    End Sub
    Friend Sub ScreenBackGroundSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ScreenBackGroundSeç.Click
        Dim f As String = ResimSec()
        If Not f Is Nothing Then AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(7).Value = f : BackgroundImage = Image.FromFile(f)
    End Sub
    Friend Sub ClearImageScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearImageScreen.Click
        AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(7).Value = ""
        BackgroundImage = Nothing
    End Sub
    Friend Sub ScreenIconSec_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim od As New OpenFileDialog
        od.Filter = "Icon|*.ico"
        If od.ShowDialog() = DialogResult.OK Then AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(2).Value = od.FileName
    End Sub
    Friend Sub DefaultSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DefaultSeç.Click
        If obje_satır < 0 Then Exit Sub
        DataGridView1.Item(0, obje_satır).Style.Font = Font
        DataGridView1.Item(1, obje_satır).Style.ForeColor = ForeColor
        DataGridView1.Item(1, obje_satır).Style.BackColor = SystemColors.Control
        obje_getir()
    End Sub

    ' Z-order is the row order: rows are drawn in turn, so a later row is on top.
    Private Sub SiraDegistir(ByVal yeni As Integer)
        If obje_satır < 0 Then Exit Sub
        yeni = Math.Max(0, Math.Min(DataGridView1.RowCount - 1, yeni))
        Dim r As DataGridViewRow = DataGridView1.Rows(obje_satır)
        DataGridView1.Rows.RemoveAt(obje_satır)
        DataGridView1.Rows.Insert(yeni, r)
        For k As Integer = 0 To DataGridView1.RowCount - 1
            obje_satır = k
            obje_getir()
        Next
        obje_satır = yeni
        obje_getir()
    End Sub
    Friend Sub BringToFrontSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BringToFrontSeç.Click
        SiraDegistir(DataGridView1.RowCount - 1)
    End Sub
    Friend Sub SentToBackSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SentToBackSeç.Click
        SiraDegistir(0)
    End Sub
    Friend Sub BringToFrontOneLevelSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BringToFrontOneLevelSeç.Click
        SiraDegistir(obje_satır + 1)
    End Sub
    Friend Sub SentToBackOneLevelSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SentToBackOneLevelSeç.Click
        SiraDegistir(obje_satır - 1)
    End Sub

    ''' <summary>Settings dialogs of the kinds that keep their settings in a file (cell 1).</summary>
    Private Sub WizardSeç_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WizardSeç.Click
        If obje_satır < 0 Then Exit Sub
        alr_dosya_yolu = DataGridView1.Rows(obje_satır).Cells(1).Value
        Select Case Mid(obje.Name, 1, 6)
            Case "Recipe"
                Dim d As New RecipeViewProperty
                d.MyParentForm = Me
                d.ShowDialog()
            Case "Active"
                Dim d As New ActivexForm
                d.MyParentForm = Me
                d.ShowDialog()
        End Select
    End Sub

    ' ---- Choice editors: ScreenDesigner selects the same item here that its own combo shows
    ' (StyleGetir, TextGetir, ValueGetir…); the index or value goes to the cell the runtime reads.
    Private KomboDolum As Boolean
    Private Shared Hizalar As Object() = {"TopLeft", "TopCenter", "TopRight", "MiddleLeft", "MiddleCenter", "MiddleRight", "BottomLeft", "BottomCenter", "BottomRight"}

    Private Function Tur() As String
        If obje Is Nothing Or obje_satır < 0 Then Return ""
        Return Mid(obje.Name, 1, 6)
    End Function

    ' The lists that depend on the kind of the selected object, in the order of their enums.
    Private Sub KombolariDoldur()
        KomboDolum = True
        Dim t As String = Tur()
        Dim stil As Object() = {}
        Select Case t
            Case "ToolSt" : stil = {"StackWithOverflow", "HorizontalStackWithOverflow", "VerticalStackWithOverflow", "Flow", "Table"}
            Case "HScrol" : stil = {"Left", "Right"}
            Case "VScrol" : stil = {"Top", "Bottom"}
            Case "DataGr", "TabPag", "Pictur", "Numeri", "TextBo", "Label_" : stil = {"None", "FixedSingle", "Fixed3D"}
            Case "TabCon" : stil = {"Normal", "Buttons", "FlatButtons"}
            Case "DateTi" : stil = {"Long", "Short", "Time"}
            Case "ComboB", "Button", "CheckB", "RadioB" : stil = {"Flat", "Popup", "Standart", "System"}
            Case "Progre" : stil = {"Block", "Continuous", "Marquee"}
            Case "Chart_" : stil = {"Standart Chart", "XY Chart"}
        End Select
        Dim gorunum As Object() = {}
        If t = "ToolSt" Then gorunum = {"System", "Professional", "ManagerRenderMode"}
        If t = "CheckB" Or t = "RadioB" Then gorunum = {"Normal", "Button"}
        Dim ustAlt As Object() = {}
        Select Case t
            Case "ToolSt" : ustAlt = {"None", "Top", "Bottom", "Left", "Right"}
            Case "Numeri" : ustAlt = {"Left", "Right"}
            Case "Pictur" : ustAlt = {"Normal", "StretchImage", "AutoSize", "CenterImage", "Zoom"}
            Case "ComboB" : ustAlt = {"Simple", "DropDown", "DropDownList"}
            Case "CheckB", "RadioB" : ustAlt = Hizalar
        End Select
        Dim hiza As Object() = {}
        If t = "Button" Or t = "CheckB" Or t = "RadioB" Or t = "Label_" Then hiza = Hizalar
        If t = "TextBo" Or t = "Numeri" Then hiza = {"Left", "Center", "Right"}
        For Each p As Object() In New Object()() {New Object() {StyleSeç, stil}, New Object() {ApranceSeç, gorunum}, New Object() {UpDownAlignSeç, ustAlt}, New Object() {TextAlignSeç, hiza}}
            p(0).Items.Clear()
            p(0).Items.AddRange(p(1))
        Next
        For Each cb As ComboBox In New ComboBox() {StyleSeç, ApranceSeç, UpDownAlignSeç, TextAlignSeç, DecimalPlaceSeç, ThousandSeparatorSec, MultiLineSeç,
                ReadOnlySeç, EnableAddingSeç, EnableDeletingSeç, DashStyleSeç, LineWidthSeç, BackImageLayoutSeç}
            cb.SelectedIndex = -1
        Next
        KomboDolum = False
    End Sub

    Private Function KomboSecim(ByVal cb As ComboBox) As Integer
        If KomboDolum Or obje_satır < 0 Or obje Is Nothing Then Return -1
        Return cb.SelectedIndex
    End Function

    Private Sub StyleSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles StyleSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(StyleSeç)
        If i > -1 Then HucreYaz(If(Tur() = "HScrol" Or Tur() = "VScrol", 11, 3), i)
    End Sub

    Private Sub ApranceSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ApranceSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(ApranceSeç)
        If i < 0 Then Exit Sub
        If Tur() = "ToolSt" Then HucreYaz(2, i + 1) Else HucreYaz(11, i)
    End Sub

    Private Sub UpDownAlignSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UpDownAlignSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(UpDownAlignSeç)
        If i < 0 Then Exit Sub
        Select Case Tur()
            Case "ToolSt" : HucreYaz(1, i)
            Case "Numeri" : HucreYaz(12, i)
            Case "CheckB", "RadioB" : HucreYaz(10, CInt([Enum].Parse(GetType(ContentAlignment), UpDownAlignSeç.SelectedItem)))
            Case Else : HucreYaz(11, i)
        End Select
    End Sub

    Private Sub TextAlignSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextAlignSeç.SelectedIndexChanged
        If KomboSecim(TextAlignSeç) < 0 Then Exit Sub
        Dim tip As Type = If(Tur() = "TextBo" Or Tur() = "Numeri", GetType(HorizontalAlignment), GetType(ContentAlignment))
        HucreYaz(9, CInt([Enum].Parse(tip, TextAlignSeç.SelectedItem)))
    End Sub

    ' Text boxes and labels keep decimals and thousands in the value format of cell 16.
    Private Sub DecimalPlaceSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DecimalPlaceSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(DecimalPlaceSeç)
        If i < 0 Then Exit Sub
        If Tur() = "Numeri" Then HucreYaz(10, i) Else FormatYaz(0, i)
    End Sub

    Private Sub ThousandSeparatorSec_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ThousandSeparatorSec.SelectedIndexChanged
        Dim i As Integer = KomboSecim(ThousandSeparatorSec)
        If i < 0 Then Exit Sub
        If Tur() = "Numeri" Then HucreYaz(17, ThousandSeparatorSec.SelectedItem) Else FormatYaz(1, i)
    End Sub

    Private Sub MultiLineSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MultiLineSeç.SelectedIndexChanged
        If KomboSecim(MultiLineSeç) > -1 Then HucreYaz(12, MultiLineSeç.SelectedItem)
    End Sub

    Private Sub ReadOnlySeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ReadOnlySeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(ReadOnlySeç)
        If i > -1 Then HucreYaz(10, CStr(i))
    End Sub

    Private Sub EnableAddingSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles EnableAddingSeç.SelectedIndexChanged
        If KomboSecim(EnableAddingSeç) > -1 Then HucreYaz(9, EnableAddingSeç.SelectedItem)
    End Sub

    Private Sub EnableDeletingSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles EnableDeletingSeç.SelectedIndexChanged
        If KomboSecim(EnableDeletingSeç) > -1 Then HucreYaz(10, EnableDeletingSeç.SelectedItem)
    End Sub

    ' Drawings: cell 1 the DashStyle, cell 2 the pen width less one.
    Private Sub DashStyleSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DashStyleSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(DashStyleSeç)
        If i > -1 Then HucreYaz(1, i)
    End Sub

    Private Sub LineWidthSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LineWidthSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(LineWidthSeç)
        If i > -1 Then HucreYaz(2, i)
    End Sub

    Private Sub BackImageLayoutSeç_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BackImageLayoutSeç.SelectedIndexChanged
        Dim i As Integer = KomboSecim(BackImageLayoutSeç)
        If i > -1 Then HucreYaz(17, i)
    End Sub

    ''' <summary>Combo index writers shared with ScreenDesigner (imported there).</summary>
    Friend Class CBoxIndexYaz
    End Class
End Class
