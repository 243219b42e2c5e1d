Imports System.IO

''' <summary>
''' Members of RecipeView that its handlers and its host (RuntimeScreen_Client, RecipeViewProperty)
''' use. A category is Kategori.ctg in proje_klasor, one "TagName¶Type¶Info" line per grid row;
''' a recipe of it is Kategori@Recipe.rcp, one "TagName¶Value" line per row.
''' </summary>
Partial Public Class RecipeView
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Shadows Event MouseDown As MouseDownEventHandler
    ''' <summary>Load: the host writes each value to the tag of the same name.</summary>
    Public Event recipe_load(ByVal sender As Object, ByVal tag_name() As String, ByVal tag_value() As String)
    Public Event recipe_category(ByVal sender As Object, ByVal Kategori As String)
    Public Event recipe_recipe_name(ByVal sender As Object, ByVal Recete As String)
    ''' <summary>Save and Delete pass "Category\Recipe".</summary>
    Public Event recipe_save(ByVal sender As Object, ByVal Recete As String)
    Public Event recipe_delete(ByVal sender As Object, ByVal Recete As String)

    ''' <summary>Names and types of the project's tags, at the same index as in the tag table.</summary>
    Public tag_list() As String = {}
    Public tag_type() As String = {}
    Public property_mode As Boolean = False
    Public ExportLicense As Boolean
    Public onscrkeyboard As Boolean
    ''' <summary>The folder of the settings file, ending with its separator.</summary>
    Public proje_klasor As String = ""
    ''' <summary>The last category and recipe chosen; the host keeps them per screen.</summary>
    Public Son_Kategori As String
    Public Son_Recete As String
    Private password_val As Integer
    Private hata_blok As Boolean
    Private blok As Boolean
    Private Ret_Sayi As String
    Private aktif_satir() As Integer = {}

    Private Declare Function Wow64EnableWow64FsRedirection Lib "kernel32.dll" (ByVal Enable As Boolean) As Boolean

    Friend Sub OskStart()
        On Error Resume Next
        Wow64EnableWow64FsRedirection(False)
        System.Diagnostics.Process.Start("osk")
        Wow64EnableWow64FsRedirection(True)
    End Sub

    ''' <summary>False, with a message, for a name that can't stand in a category or recipe file name.</summary>
    Function karekter(ByVal isim As String) As Boolean
        If isim.IndexOfAny("\/:*?""<>|@¶".ToCharArray()) > -1 Then
            MsgBox("Characters \ / : * ? "" < > | @ ¶ can not be used!")
            Return False
        End If
        Return isim <> ""
    End Function

    ''' <summary>Reads the categories and recipes of proje_klasor again, keeping the selection.</summary>
    Sub kategori_yenile()
        Dim secili As Object = Kategori.SelectedItem
        Dim fix As Object = FixKatogoriSeç.SelectedItem
        Kategori.Items.Clear()
        FixKatogoriSeç.Items.Clear()
        FixKatogoriSeç.Items.Add("-")
        If proje_klasor <> "" AndAlso Directory.Exists(proje_klasor) Then
            For Each dosya As String In Directory.GetFiles(proje_klasor, "*.ctg")
                Kategori.Items.Add(Path.GetFileNameWithoutExtension(dosya))
                FixKatogoriSeç.Items.Add(Path.GetFileNameWithoutExtension(dosya))
            Next
        End If
        If fix IsNot Nothing Then FixKatogoriSeç.SelectedItem = fix
        If secili IsNot Nothing Then Kategori.SelectedItem = secili
    End Sub

    Private Sub Kategori_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Kategori.SelectedIndexChanged
        DataGridView1.Rows.Clear()
        RecipeSelect.Items.Clear()
        If Kategori.SelectedIndex < 0 Or proje_klasor = "" Then Exit Sub
        hata_blok = True
        Dim dosya As String = proje_klasor & Kategori.SelectedItem & ".ctg"
        If File.Exists(dosya) Then
            For Each satir As String In File.ReadAllLines(dosya)
                Dim values() As String = Split(satir, "¶")
                If values.Length >= 3 Then DataGridView1.Rows.Add(values(0), values(1), values(2), "", "")
            Next
        End If
        hata_blok = False
        For Each rcp As String In Directory.GetFiles(proje_klasor, Kategori.SelectedItem & "@*.rcp")
            RecipeSelect.Items.Add(Mid(Path.GetFileNameWithoutExtension(rcp), Kategori.SelectedItem.ToString.Length + 2))
        Next
        Son_Kategori = Kategori.SelectedItem
        RaiseEvent recipe_category(Me, Kategori.SelectedItem)
    End Sub

    Private Sub RecipeSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RecipeSelect.SelectedIndexChanged
        ' SaveAs selects a recipe that has no file yet and then saves it.
        If blok Or RecipeSelect.SelectedIndex < 0 Then Exit Sub
        Dim dosya As String = proje_klasor & Kategori.SelectedItem & "@" & RecipeSelect.SelectedItem & ".rcp"
        If Not File.Exists(dosya) Then Exit Sub
        hata_blok = True
        For Each satir As String In File.ReadAllLines(dosya)
            Dim values() As String = Split(satir, "¶")
            For i = 0 To DataGridView1.RowCount - 1
                If values.Length >= 2 AndAlso DataGridView1.Rows(i).Cells(0).Value = values(0) Then DataGridView1.Rows(i).Cells(3).Value = values(1)
            Next
        Next
        hata_blok = False
        Son_Recete = RecipeSelect.SelectedItem
        RaiseEvent recipe_recipe_name(Me, RecipeSelect.SelectedItem)
    End Sub

    Private Sub Save_Click(sender As Object, e As EventArgs) Handles Save.Click
        If ProgressBar1.Visible = True Then Exit Sub
        If Kategori.SelectedIndex < 0 Then
            blok = False
            MsgBox("First of all selection Category!")
            Exit Sub
        End If
        If hata_kontrol() = False Then
            blok = False
            MsgBox("Recipe is wrong")
            Exit Sub
        End If
        Dim ctg As New List(Of String), rcp As New List(Of String)
        For i = 0 To DataGridView1.RowCount - 1
            With DataGridView1.Rows(i)
                ctg.Add(.Cells(0).Value & "¶" & .Cells(1).Value & "¶" & .Cells(2).Value)
                rcp.Add(.Cells(0).Value & "¶" & .Cells(3).Value)
            End With
        Next
        File.WriteAllLines(proje_klasor & Kategori.SelectedItem & ".ctg", ctg)
        If RecipeSelect.SelectedIndex >= 0 Then File.WriteAllLines(proje_klasor & Kategori.SelectedItem & "@" & RecipeSelect.SelectedItem & ".rcp", rcp)
        blok = False
        RaiseEvent recipe_save(Me, Kategori.SelectedItem & "\" & RecipeSelect.SelectedItem)
    End Sub

    Private Sub Load_Click(sender As Object, e As EventArgs) Handles Load.Click
        If DataGridView1.RowCount = 0 Then Exit Sub
        If hata_kontrol() = False Then
            MsgBox("Recipe is wrong")
            Exit Sub
        End If
        Dim tag_name(DataGridView1.RowCount - 1), tag_value(DataGridView1.RowCount - 1) As String
        For i = 0 To DataGridView1.RowCount - 1
            tag_name(i) = DataGridView1.Rows(i).Cells(0).Value
            tag_value(i) = DataGridView1.Rows(i).Cells(3).Value
        Next
        RaiseEvent recipe_load(Me, tag_name, tag_value)
    End Sub

    ''' <summary>The tags' actual values become the recipe values.</summary>
    Private Sub Upload_Click(sender As Object, e As EventArgs) Handles Upload.Click
        For i = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(i).Cells(3).Value = DataGridView1.Rows(i).Cells(4).Value
        Next
        hata_kontrol()
    End Sub

    ''' <summary>The tag-table index of each grid row whose tag exists, for the host's refresh.</summary>
    Public Function Aktif_Tag_List() As Integer()
        Dim indeks As New List(Of Integer), satir As New List(Of Integer)
        For i = 0 To DataGridView1.RowCount - 1
            Dim j As Integer = Array.IndexOf(tag_list, DataGridView1.Rows(i).Cells(0).Value)
            If j > -1 Then
                indeks.Add(j)
                satir.Add(i)
            End If
        Next
        aktif_satir = satir.ToArray()
        Return indeks.ToArray()
    End Function

    ''' <summary>The values of the tags Aktif_Tag_List returned, in its order.</summary>
    Public Sub Tag_value_al(ByVal values() As String)
        For k = 0 To Math.Min(values.Length, aktif_satir.Length) - 1
            If aktif_satir(k) < DataGridView1.RowCount Then DataGridView1.Rows(aktif_satir(k)).Cells(4).Value = values(k)
        Next
    End Sub

    Public Property password_level() As Integer
        Get
            Return password_val
        End Get
        Set(ByVal Value As Integer)
            ' The selected index of each *EnSeç combo is the lowest level that enables its control.
            password_val = Value
            Kategori.Enabled = CategoryEnSeç.SelectedIndex <= password_val And FixKatogoriSeç.SelectedIndex <= 0
            Load.Enabled = LoadEnSeç.SelectedIndex <= password_val
            Upload.Enabled = UpLoadEnSeç.SelectedIndex <= password_val
            Save.Enabled = SaveEnSeç.SelectedIndex <= password_val
            SaveAs.Enabled = SaveAsEnSeç.SelectedIndex <= password_val
            Delete.Enabled = DeleteEnSeç.SelectedIndex <= password_val
        End Set
    End Property

    Private Function VisCombos() As ToolStripComboBox()
        Return New ToolStripComboBox() {TagNameVisSeç, TagTypeVisSeç, InfoVisSeç, RecipeValVisSeç, ActualValVisSeç, CatSelComSeç, RecSelComSeç, LoadBSeç, UpLoadBSeç, Seperator_1Seç, SaveBSeç, Seperator_2Seç, SAveAsBSeç, Seperator_3Seç, DEleteBSeç, Seperator_4Seç, Excel_3Seç, _
            CatSelAlgSeç, RecSelAlgSeç, LoadAlgSeç, UpLoadAlgSeç, SeparatorAlgSeç1, SAveAlgSeç, SeparatorAlgSeç2, SAveAsAlgSeç, SeparatorAlgSeç3, DeleteAlgSeç, SeparatorAlgSeç4, ExcelAlgSeç, _
            CategoryEnSeç, LoadEnSeç, UpLoadEnSeç, SaveEnSeç, SaveAsEnSeç, DeleteEnSeç, FontSizeCombo, ButtonSizeSeç}
    End Function

    Private Function RenameBoxes() As ToolStripTextBox()
        Return New ToolStripTextBox() {RenameTagName, RenameValueType, RenameInfoText, RenameRecipeValue, RenameActualValue}
    End Function

    ''' <summary>
    ''' Settings file: line 1 the five column widths, line 2 the five header texts, line 3 the
    ''' selected item of each VisCombos() combo, line 4 dock index, back colour and fixed category.
    ''' </summary>
    Public Sub ayar_gotur(ByVal path As String)
        Try
            If path = "" Then Exit Sub
            Dim satirlar(3) As String
            For i = 0 To 4
                satirlar(0) &= DataGridView1.Columns(i).Width & "¶"
                satirlar(1) &= DataGridView1.Columns(i).HeaderText & "¶"
            Next
            For Each c As ToolStripComboBox In VisCombos()
                satirlar(2) &= c.SelectedItem & "¶"
            Next
            satirlar(3) = ToolStripDockSeç.SelectedIndex & "¶" & ToolStrip1.BackColor.ToArgb & "¶" & FixKatogoriSeç.SelectedItem
            File.WriteAllLines(path, satirlar)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub ayar_getir(ByVal path As String)
        Try
            If ExportLicense = False Then Excel.Enabled = False
            proje_klasor = Mid(path, 1, Math.Max(InStrRev(path, "\"), InStrRev(path, "/")))
            ' Add Tag offers the tags in tag_list order, so its index is also the tag_type index.
            AddTagSeç.Items.Clear()
            AddTagSeç.Items.AddRange(tag_list)
            kategori_yenile()
            If File.Exists(path) Then
                Dim satirlar() As String = File.ReadAllLines(path)
                If satirlar.Length >= 4 Then
                    Dim values() As String = Split(satirlar(0), "¶")
                    Dim basliklar() As String = Split(satirlar(1), "¶")
                    For i = 0 To Math.Min(4, Math.Min(values.Length, basliklar.Length) - 1)
                        If IsNumeric(values(i)) Then DataGridView1.Columns(i).Width = CInt(values(i))
                        RenameBoxes()(i).Text = basliklar(i)
                    Next
                    values = Split(satirlar(2), "¶")
                    Dim combos() As ToolStripComboBox = VisCombos()
                    For i = 0 To Math.Min(combos.Length, values.Length) - 1
                        If values(i) <> "" Then combos(i).SelectedItem = values(i)
                    Next
                    values = Split(satirlar(3), "¶")
                    If values.Length >= 3 Then
                        If IsNumeric(values(0)) Then ToolStripDockSeç.SelectedIndex = CInt(values(0))
                        If values(1) <> Color.Empty.ToArgb.ToString Then ToolStrip1.BackColor = Color.FromArgb(CInt(values(1))) : BackcolorSeç.BackColor = ToolStrip1.BackColor
                        If values(2) <> "" Then FixKatogoriSeç.SelectedItem = values(2)
                    End If
                End If
            End If
            If Son_Kategori <> "" And Kategori.Enabled Then Kategori.SelectedItem = Son_Kategori
            If Son_Recete <> "" Then RecipeSelect.SelectedItem = Son_Recete
            password_level = password_val
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AlgSeç_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CatSelAlgSeç.SelectedIndexChanged, RecSelAlgSeç.SelectedIndexChanged, LoadAlgSeç.SelectedIndexChanged, UpLoadAlgSeç.SelectedIndexChanged, SeparatorAlgSeç1.SelectedIndexChanged, SAveAlgSeç.SelectedIndexChanged, SeparatorAlgSeç2.SelectedIndexChanged, SAveAsAlgSeç.SelectedIndexChanged, SeparatorAlgSeç3.SelectedIndexChanged, DeleteAlgSeç.SelectedIndexChanged, SeparatorAlgSeç4.SelectedIndexChanged, ExcelAlgSeç.SelectedIndexChanged
        Dim items() As ToolStripItem = {Kategori, RecipeSelect, Load, Upload, ToolStripSeparator1, Save, ToolStripSeparator2, SaveAs, ToolStripSeparator3, Delete, ToolStripSeparator4, Excel}
        Dim item As ToolStripItem = items(Array.IndexOf(VisCombos(), sender) - 17)
        If sender.SelectedItem = "Left" Then item.Alignment = ToolStripItemAlignment.Left Else item.Alignment = ToolStripItemAlignment.Right
    End Sub

    Private Sub Excel_3Seç_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Excel_3Seç.SelectedIndexChanged
        Excel.Visible = Excel_3Seç.SelectedItem = "True"
    End Sub

    Private Sub Rename_TextChanged(sender As Object, e As EventArgs) Handles RenameTagName.TextChanged, RenameValueType.TextChanged, RenameInfoText.TextChanged, RenameRecipeValue.TextChanged, RenameActualValue.TextChanged
        DataGridView1.Columns(Array.IndexOf(RenameBoxes(), sender)).HeaderText = sender.Text
    End Sub

    Private Sub FontSizeCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FontSizeCombo.SelectedIndexChanged
        DataGridView1.Font = New Font(DataGridView1.Font.FontFamily, CSng(FontSizeCombo.SelectedItem))
    End Sub

    Private Sub ButtonSizeSeç_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ButtonSizeSeç.SelectedIndexChanged
        ' Any value other than "Big" gives 16x16 icons.
        If ButtonSizeSeç.SelectedItem = "Big" Then ToolStrip1.ImageScalingSize = New Size(32, 32) Else ToolStrip1.ImageScalingSize = New Size(16, 16)
    End Sub

    Private Sub ToolStripDockSeç_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripDockSeç.SelectedIndexChanged
        ' The items Top, Bottom, Left, Right are DockStyle 1 to 4.
        ToolStrip1.Dock = ToolStripDockSeç.SelectedIndex + 1
    End Sub

    Private Sub DefaultSeç_Click(sender As Object, e As EventArgs) Handles DefaultSeç.Click
        ToolStrip1.BackColor = Nothing
    End Sub

    Private Sub BackcolorSeç_Click(sender As Object, e As EventArgs) Handles BackcolorSeç.Click
        ColorDialog1.Color = BackcolorSeç.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            BackcolorSeç.BackColor = ColorDialog1.Color
            ToolStrip1.BackColor = ColorDialog1.Color
        End If
    End Sub
End Class
