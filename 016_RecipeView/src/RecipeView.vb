Imports System.Net.Sockets
Imports System.IO
Imports Microsoft.Win32
Imports OfficeOpenXml
Imports System.Globalization
Partial Public Class RecipeView
    Inherits System.Windows.Forms.UserControl

    Private Sub SaveAs_Click(sender As System.Object, e As System.EventArgs) Handles SaveAs.Click

        ' While an Excel export is running, ProgressBar1 is visible, so saving is refused until it
        ' finishes.
        If ProgressBar1.Visible = True Then Exit Sub

        If Kategori.SelectedIndex < 0 Then
            MsgBox("First of all selection Category!")
            Exit Sub
        End If

        'text yazıldıktan sonra hemen okumuyor bu hücre değeri sürekli değişince okuyor o yüzden veriyi okumadan işlem yapılır
        If hata_kontrol() = False Then
            MsgBox("Recipe is wrong")
            Exit Sub
        End If

        ' The on-screen keyboard is started before the name dialog so the user can type the recipe
        ' name.
        If onscrkeyboard = True Then OskStart()


        If RecipeName.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        If RecipeName.TextBox1.Text = "" Then MsgBox("Recipe name empty not possible") : Exit Sub
        'textchanged  event komutunun tamamlanmış olması lazım
        If karekter(RecipeName.TextBox1.Text) = False Then Exit Sub


        Dim dosya_list() As String
        Dim tag_arr() As String
        dosya_list = Directory.GetFiles(proje_klasor)
        For Each _file In dosya_list

            If Mid(_file, _file.Length - 2, 3) = "rcp" Then

                tag_arr = Split(_file, Path.DirectorySeparatorChar)

                ' Only the file name after the last separator is compared, so a recipe with the
                ' same name in another category does not count as a duplicate.
                If tag_arr(tag_arr.Length - 1) = Kategori.SelectedItem & "@" & RecipeName.TextBox1.Text & ".rcp" Then

                    MsgBox("Same recipe name found! Recipe cannot saved.")
                    Exit Sub
                End If
            End If
        Next

        'savebutton change_algılamayı bloklar
        blok = True
        RecipeSelect.Items.Add(RecipeName.TextBox1.Text)
        RecipeSelect.SelectedItem = RecipeName.TextBox1.Text
        ' The write to disk is done by the Save button's own handler, which runs against the name
        ' just selected.
        Save.PerformClick()
    End Sub
    Private Sub Delete_Click(sender As System.Object, e As System.EventArgs) Handles Delete.Click

        If ProgressBar1.Visible = True Then Exit Sub

        ' Listeners get the "Category\Recipe" key before the file is removed.
        RaiseEvent recipe_delete(Me, Kategori.SelectedItem & "\" & RecipeSelect.SelectedItem)

        Dim dosya As String
        dosya = proje_klasor & Kategori.SelectedItem & "@" & RecipeSelect.SelectedItem & ".rcp"

        File.Delete(dosya)
        ' kategori_yenile is called after the file is gone so the lists are rebuilt without the
        ' deleted recipe.
        kategori_yenile()

    End Sub
    Private Sub AddTagSeç_DropDownClosed(sender As System.Object, e As System.EventArgs) Handles AddTagSeç.SelectedIndexChanged

        If Kategori.SelectedIndex < 0 Then
            MsgBox("First of all selection Category!")
            Exit Sub
        End If

        If AddTagSeç.SelectedIndex < 0 Then Exit Sub


        ' A tag may appear in the grid only once; the match is on column 0, the tag name.
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(0).Value = AddTagSeç.SelectedItem.ToString Then
                MsgBox("Same Tag name found!")
                Exit Sub
            End If
        Next

        ' hata_blok stops DataGridView1_CellEnter from running hata_kontrol on the new row before
        ' its type and default value are filled in.
        hata_blok = True

        DataGridView1.Rows.Add()
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = AddTagSeç.SelectedItem

        Dim tipp As String
        ' tag_type is indexed in step with the AddTagSeç item list, so the selected index gives
        ' the tag's type.
        tipp = tag_type(AddTagSeç.SelectedIndex)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = tipp

        'bu datagrid celltype textbox olduğu için set etmeye gerek yoktur
        'If datagridview alanında dataerroroccured algılanamadığı için datagrid kendi içinde değer düzenleyecek
        If tipp = "Boolean" Or tipp = "Usigned int16" Or tipp = "Signed int16" Or tipp = "Usigned int32" Or tipp = "Signed int32" Or tipp = "Floatpoint" Then DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = 0
        If tipp = "Date Time" Then DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = Now

        hata_blok = False

        ' Runs the full check once the row is complete, so any error text on the new row shows at
        ' once.
        hata_kontrol()

    End Sub
    Private Sub DataGridView1_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter
        ' Skipped while AddTagSeç is filling a row, see hata_blok there.
        If hata_blok = True Then Exit Sub
        hata_kontrol()
    End Sub
    Function hata_kontrol()
        ' Validate commits the edit in progress, so the value just typed into a cell is the one
        ' checked below.
        Validate()

        Dim error_bool As Boolean


        For i = 0 To DataGridView1.RowCount - 1

            ' tag_list and tag_type are parallel arrays: the index of the name match is also the
            ' index of the expected type.
            For j = 0 To tag_list.Length - 1
                If tag_list(j) = DataGridView1.Rows(i).Cells(0).Value Then
                    DataGridView1.Rows(i).Cells(0).ErrorText = String.Empty
                    If DataGridView1.Rows(i).Cells(1).Value = tag_type(j) Then DataGridView1.Rows(i).Cells(1).ErrorText = String.Empty Else DataGridView1.Rows(i).Cells(1).ErrorText = "Different Value Type!"
                    ' A found tag jumps past the "Tag Not Found" line; falling out of the loop
                    ' means no name matched.
                    GoTo devam
                End If
            Next

            DataGridView1.Rows(i).Cells(0).ErrorText = "Tag Not Found"

devam:

            ' Only this value check sets error_bool, so unknown tags or type mismatches show error
            ' text but do not change the return value.
            If integer_kontrol(DataGridView1.Rows(i).Cells(1).Value, DataGridView1.Rows(i).Cells(3).Value) = False Then
                DataGridView1.Rows(i).Cells(3).ErrorText = "Wrong Value!"
                error_bool = True
            Else
                ' A valid value is written back in the form integer_kontrol produced, e.g. a
                ' Floatpoint "5" becomes "5" plus the decimal separator and "0".
                DataGridView1.Rows(i).Cells(3).Value = Ret_Sayi
                DataGridView1.Rows(i).Cells(3).ErrorText = String.Empty
            End If
        Next

        If error_bool = True Then Return False Else Return True
        'Hata kontrollü datagridview izni için setcellvalue komutu bilgisayardaki harf değeriyle yapılmalyıdı doğrudan sayı değeri yapıldığında sayıyı tekrar kendi
        'değeri arıyor ve en sonunda sonsuz döngüye giriyor.Bu yüzden birden fazla ters dönüşüm yapılmıştır
        'dataerroroccured izini ile çalışamıyor o hücre haricindeki diğer hücrelerin değerlerinin işlenmesine izin vermiyor
        'o yüzden kontrol alanımız kendimiz sağlıyoruz programla
    End Function
    ''' <summary>
    ''' Returns True or False for whether textt is valid for the type name in tip, and on success
    ''' leaves the text to display in Ret_Sayi; the type names must match the exact strings used
    ''' here, including "Usigned".
    ''' </summary>
    Function integer_kontrol(ByVal [tip] As String, ByVal textt As String)

        If tip = "String" Then
            ' Any text, including empty, is valid for String.
            Ret_Sayi = textt
            Return True
        End If

        If tip = "Date Time" Then
            Try
                Dim date_bufor As Date
                ' The implicit conversion throws on text that is not a date, which is reported as
                ' invalid.
                date_bufor = textt
                Ret_Sayi = date_bufor
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If

        Dim min, max As String
        ' These defaults apply to any type not matched below, such as Boolean, so such values must
        ' fall in 0 to 1: "1" passes, "2" fails.
        min = 0
        max = 1

        If textt = "" Then Return False
        ' A trailing space, "-" or "+" is rejected before IsNumeric, so a half-typed value like
        ' "12-" counts as wrong.
        If Mid(textt, textt.Length, 1) = " " Then Return False
        If Mid(textt, textt.Length, 1) = "-" Then Return False
        If Mid(textt, textt.Length, 1) = "+" Then Return False

        If tip = "Floatpoint" Then

            Dim separatorr As String
            ' The current culture's separator is used both to find a decimal part and to append
            ' one, so "," and "." behave differently across machines.
            separatorr = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

            If textt = "" Then Return False
            If Mid(textt, textt.Length, 1) = " " Then Return False
            If Mid(textt, textt.Length, 1) = "-" Then Return False
            If Mid(textt, textt.Length, 1) = "+" Then Return False

            If IsNumeric(textt) = True Then

                ' If the text already holds the separator it is converted as is; otherwise
                ' separator and "0" are appended, e.g. "7" becomes "7.0" under a "." culture.
                For i = 1 To textt.Length
                    If Mid(textt, i, 1) = separatorr Then GoTo devam
                Next

                textt = textt & separatorr & "0"


devam:

                Try

                    ' Conversion to Single can round long inputs, and the rounded number's text is
                    ' what ends up in Ret_Sayi.
                    Dim sayi As Single = textt
                    Ret_Sayi = sayi
                    ' If the converted number prints without a separator, as a whole number does,
                    ' separator and "0" are added back so the grid always shows a decimal part.
                    For i = 1 To Ret_Sayi.Length
                        If Mid(Ret_Sayi, i, 1) = separatorr Then
                            Return True

                        End If
                    Next

                    Ret_Sayi = Ret_Sayi & separatorr & "0"

                    Return True

                Catch ex As Exception
                    Return False
                End Try

            Else
                Return False
            End If
        End If


        If tip = "Usigned int16" Then
            min = 0
            max = 65535
        End If
        If tip = "Signed int16" Then
            min = -32768
            max = 32767
        End If
        If tip = "Usigned int32" Then
            min = 0
            max = 4294967295
        End If
        If tip = "Signed int32" Then
            min = -2147483648
            max = 2147483647
        End If

        ' For integer types the text must be numeric with no exponent and no "," or ".", so "1e3"
        ' and "2.0" are both rejected even though IsNumeric accepts them.
        If IsNumeric(textt) = True Then

            For i = 1 To textt.Length
                If Mid(textt, i, 1) = "e" Or Mid(textt, i, 1) = "E" Then Return False
                If Mid(textt, i, 1) = "," Or Mid(textt, i, 1) = "." Then Return False
            Next


            ' Val compares the bounds as numbers, e.g. "70000" for Usigned int16 gives 70000 >
            ' 65535 and fails, while "-1" for Usigned int32 fails the lower bound.
            If Val(textt) > Val(max) Then Return False
            If Val(textt) < Val(min) Then Return False


            'textbox da görünen sayı
            Ret_Sayi = textt

            Return True
        End If


        Return False
    End Function

    Private Sub FixKatogoriSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles FixKatogoriSeç.SelectedIndexChanged
        ' Only an index above 0 locks the category; index 0 or no selection leaves Kategori free
        ' to change.
        If FixKatogoriSeç.SelectedIndex > 0 Then
            Kategori.SelectedItem = FixKatogoriSeç.SelectedItem
            Kategori.Enabled = False
        Else
            Kategori.Enabled = True
        End If
    End Sub
    Private Sub Deletekategori_Click(sender As System.Object, e As System.EventArgs) Handles Deletekategori.Click

        DataGridView1.Rows.Clear()

        ' The loop runs once per original item but always takes item 0, deleting that recipe's
        ' file and removing it, so the list is empty at the end.
        For i = 0 To RecipeSelect.Items.Count - 1
            Dim orta_fayil As String
            orta_fayil = proje_klasor & Kategori.SelectedItem & "@" & RecipeSelect.Items(0).ToString & ".rcp"

            If My.Computer.FileSystem.FileExists(orta_fayil) Then File.Delete(orta_fayil)
            RecipeSelect.Items.Remove(RecipeSelect.Items(0).ToString)
        Next

        Dim fayil As String
        ' After its recipes, the category's own .ctg file is deleted if present, then the category
        ' leaves the list.
        fayil = proje_klasor & Kategori.SelectedItem & ".ctg"
        If My.Computer.FileSystem.FileExists(fayil) Then File.Delete(fayil)

        Kategori.Items.Remove(Kategori.SelectedItem)

    End Sub
    Private Sub AddKategori_Click(sender As System.Object, e As System.EventArgs) Handles AddKategori.Click
        ' The colour marks the box as being edited; ToolStrip1_MouseDown sets it back to white.
        AddKategori.BackColor = Color.LemonChiffon
    End Sub
    Private Sub AddKategori_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AddKategori.KeyDown

        If e.KeyCode = Keys.Enter Then

            ' karekter rejecting the name leaves the colour unchanged.
            If karekter(AddKategori.Text) = False Then Exit Sub

            ' Duplicate category names are refused and marked in salmon; a new name is added to
            ' both category lists and marked green.
            For i = 0 To Kategori.Items.Count - 1
                If AddKategori.Text = Kategori.Items(i).ToString Then
                    AddKategori.BackColor = Color.Salmon
                    Exit Sub

                End If
            Next

            Kategori.Items.Add(AddKategori.Text)
            FixKatogoriSeç.Items.Add(AddKategori.Text)
            AddKategori.BackColor = Color.LightGreen
        End If
    End Sub
    Private Sub Excel_Click(sender As System.Object, e As System.EventArgs) Handles Excel.Click

        ' Export is off in property mode and when the grid has no rows.
        If property_mode = True Then Exit Sub

        If DataGridView1.RowCount = 0 Then Exit Sub

        Try
            Dim dialog As SaveFileDialog = New SaveFileDialog()
            dialog.Filter = "Excel files (*.xlsx)|*.xlsx"


            If dialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                Using pack As ExcelPackage = New ExcelPackage()
                Dim SHeet As ExcelWorksheet = pack.Workbook.Worksheets.Add("Sheet 1")

                ProgressBar1.Value = 0
                ProgressBar1.Visible = True
                ' Maximum is RowCount-1 because the value runs over row indexes 0 to RowCount-1.
                ProgressBar1.Maximum = DataGridView1.RowCount - 1


                SHeet.Cells(1, 1).Value = "Tag Name"
                SHeet.Cells(1, 2).Value = "Value Type"
                SHeet.Cells(1, 3).Value = "Info Text"
                SHeet.Cells(1, 4).Value = "Recipe Value"
                SHeet.Cells(1, 5).Value = "Actual Value"

                ' Grid row i goes to sheet row i+2 because row 1 holds the headers; every cell is
                ' written as text.
                For i = 0 To DataGridView1.RowCount - 1
                    SHeet.Cells(i + 2, 1).Value = Convert.ToString(DataGridView1.Rows(i).Cells(0).Value)
                    SHeet.Cells(i + 2, 2).Value = Convert.ToString(DataGridView1.Rows(i).Cells(1).Value)
                    SHeet.Cells(i + 2, 3).Value = Convert.ToString(DataGridView1.Rows(i).Cells(2).Value)
                    SHeet.Cells(i + 2, 4).Value = Convert.ToString(DataGridView1.Rows(i).Cells(3).Value)
                    SHeet.Cells(i + 2, 5).Value = Convert.ToString(DataGridView1.Rows(i).Cells(4).Value)

                    ProgressBar1.Value = i
                Next

                ProgressBar1.Visible = False

                ' SaveAs writes the package to the chosen path inside the Using block, before the
                ' package is disposed.
                Dim file As FileInfo = New FileInfo(dialog.FileName)
                pack.SaveAs(file)
                End Using

                ' Excel is opened only if the Excel.Application class key exists under
                ' HKEY_CLASSES_ROOT, and the path is quoted so spaces survive.
                Dim reg As RegistryKey = Registry.ClassesRoot.OpenSubKey("Excel.Application")

                If Not reg Is Nothing Then
                    System.Diagnostics.Process.Start("EXCEL.EXE", """" & dialog.FileName & """")
                    reg.Close()

                End If
            End If
        Catch ex As Exception
            ' Any failure during the dialog, export or launch is shown to the user and the
            ' progress bar is hidden so save and delete work again.
            MsgBox(ex.ToString)
            ProgressBar1.Visible = False
        End Try

    End Sub
    Private Sub DataGridView1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        ' The right-click menu on the grid is only for property mode.
        If property_mode = False Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(MousePosition)
        End If
    End Sub
    Private Sub TagNameVisSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TagNameVisSeç.SelectedIndexChanged
        ' Each of these handlers shows its column or toolbar item only when the chosen entry is
        ' the text "True"; any other entry hides it.
        If TagNameVisSeç.SelectedItem = "True" Then DataGridView1.Columns(0).Visible = True Else DataGridView1.Columns(0).Visible = False
    End Sub
    Private Sub TagTypeVisSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TagTypeVisSeç.SelectedIndexChanged
        If TagTypeVisSeç.SelectedItem = "True" Then DataGridView1.Columns(1).Visible = True Else DataGridView1.Columns(1).Visible = False
    End Sub
    Private Sub InfoVisSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles InfoVisSeç.SelectedIndexChanged
        If InfoVisSeç.SelectedItem = "True" Then DataGridView1.Columns(2).Visible = True Else DataGridView1.Columns(2).Visible = False
    End Sub
    Private Sub RecipeValVisSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles RecipeValVisSeç.SelectedIndexChanged
        If RecipeValVisSeç.SelectedItem = "True" Then DataGridView1.Columns(3).Visible = True Else DataGridView1.Columns(3).Visible = False
    End Sub
    Private Sub ActualValVisSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ActualValVisSeç.SelectedIndexChanged
        If ActualValVisSeç.SelectedItem = "True" Then DataGridView1.Columns(4).Visible = True Else DataGridView1.Columns(4).Visible = False
    End Sub
    Private Sub ToolStrip1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseDown
        ' Any click on the toolbar clears the add-category colour state.
        AddKategori.BackColor = Color.White

        If property_mode = False Then
            ' Outside property mode the toolbar's mouse-down is passed on to the host as this
            ' control's MouseDown event.
            RaiseEvent MouseDown(Me, e)
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip2.Show(MousePosition)
        End If
    End Sub
    Private Sub CatSelComSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CatSelComSeç.SelectedIndexChanged
        ' Same "True" rule as the column handlers, applied to the category and recipe selectors.
        If CatSelComSeç.SelectedItem = "True" Then Kategori.Visible = True Else Kategori.Visible = False
    End Sub
    Private Sub RecSelComSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles RecSelComSeç.SelectedIndexChanged
        If RecSelComSeç.SelectedItem = "True" Then RecipeSelect.Visible = True Else RecipeSelect.Visible = False
    End Sub
    Private Sub LoadBSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LoadBSeç.SelectedIndexChanged
        ' Same "True" rule, applied to the Load and Upload buttons.
        If LoadBSeç.SelectedItem = "True" Then Load.Visible = True Else Load.Visible = False
    End Sub
    Private Sub UpLoadBSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles UpLoadBSeç.SelectedIndexChanged
        If UpLoadBSeç.SelectedItem = "True" Then Upload.Visible = True Else Upload.Visible = False
    End Sub
    Private Sub Seperator_1Seç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Seperator_1Seç.SelectedIndexChanged
        ' The remaining handlers apply the same rule to the Save, Save As and Delete buttons and
        ' to the four toolbar separators.
        If Seperator_1Seç.SelectedItem = "True" Then ToolStripSeparator1.Visible = True Else ToolStripSeparator1.Visible = False
    End Sub
    Private Sub SaveBSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles SaveBSeç.SelectedIndexChanged
        If SaveBSeç.SelectedItem = "True" Then Save.Visible = True Else Save.Visible = False
    End Sub
    Private Sub Seperator_2Seç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Seperator_2Seç.SelectedIndexChanged
        If Seperator_2Seç.SelectedItem = "True" Then ToolStripSeparator2.Visible = True Else ToolStripSeparator2.Visible = False
    End Sub
    Private Sub SAveAsBSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles SAveAsBSeç.SelectedIndexChanged
        If SAveAsBSeç.SelectedItem = "True" Then SaveAs.Visible = True Else SaveAs.Visible = False
    End Sub
    Private Sub Seperator_3Seç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Seperator_3Seç.SelectedIndexChanged
        If Seperator_3Seç.SelectedItem = "True" Then ToolStripSeparator3.Visible = True Else ToolStripSeparator3.Visible = False
    End Sub
    Private Sub DEleteBSeç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles DEleteBSeç.SelectedIndexChanged
        If DEleteBSeç.SelectedItem = "True" Then Delete.Visible = True Else Delete.Visible = False
    End Sub
    Private Sub Seperator_4Seç_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Seperator_4Seç.SelectedIndexChanged
        If Seperator_4Seç.SelectedItem = "True" Then ToolStripSeparator4.Visible = True Else ToolStripSeparator4.Visible = False
    End Sub
End Class
