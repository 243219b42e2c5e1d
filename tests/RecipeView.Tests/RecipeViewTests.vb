Imports System.IO
Imports Xunit

Public Class RecipeViewTests
    Private Shared Function Button(ByVal view As Control, ByVal name As String) As ToolStripItem
        Return CType(view.Controls("ToolStrip1"), ToolStrip).Items(name)
    End Function

    ' As the runtime uses it: the tags' values reach the Actual column through Aktif_Tag_List and
    ' Tag_value_al, Upload and Save As store them as a new recipe, and after the tags change, choosing
    ' the recipe and Load hand the saved values back for the tags.
    <Fact>
    Public Sub RecipeSavedFromTagValuesIsLoadedBack()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "recipe" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        File.WriteAllLines(dir & "Mix.ctg", {"Speed¶Signed int16¶rpm", "Temp¶Floatpoint¶°C"})
        Dim view As New Global.RecipeView.RecipeView()
        view.tag_list = {"Level", "Speed", "Temp"}
        view.tag_type = {"Boolean", "Signed int16", "Floatpoint"}
        view.password_level = 10
        view.ayar_getir(dir & "RecipeView_1.Xml")
        Dim kategori As ToolStripComboBox = Button(view, "Kategori")
        Dim recete As ToolStripComboBox = Button(view, "RecipeSelect")
        Assert.Equal({"Mix"}, kategori.Items.Cast(Of String)())
        kategori.SelectedItem = "Mix"

        Assert.Equal({1, 2}, view.Aktif_Tag_List())
        view.Tag_value_al({"120", "4.5"})
        Button(view, "Upload").PerformClick()
        ' Save As, with the name typed into its dialog once it is open.
        Dim operatorHand As New Timer With {.Interval = 100}
        AddHandler operatorHand.Tick, Sub()
                                          Dim dialog As Form = Application.OpenForms("RecipeName")
                                          If dialog Is Nothing Then Exit Sub
                                          operatorHand.Stop()
                                          dialog.Controls("TextBox1").Text = "Summer"
                                          CType(dialog.Controls("OK_Button"), Button).PerformClick()
                                      End Sub
        operatorHand.Start()
        Button(view, "SaveAs").PerformClick()
        Assert.True(File.Exists(dir & "Mix@Summer.rcp"))

        view.Tag_value_al({"0", "0.0"})
        Button(view, "Upload").PerformClick()
        recete.SelectedIndex = -1
        recete.SelectedItem = "Summer"
        Dim names() As String = Nothing, values() As String = Nothing
        AddHandler view.recipe_load, Sub(s, n, v)
                                         names = n
                                         values = v
                                     End Sub
        Button(view, "Load").PerformClick()
        Assert.Equal({"Speed", "Temp"}, names)
        Assert.Equal({"120", 4.5.ToString("0.0")}, values)
    End Sub
    ' Delete tells the host which recipe goes, removes its file and lists the category again.
    <Fact>
    Public Sub DeleteRemovesTheRecipe()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "recipe" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        File.WriteAllLines(dir & "Mix.ctg", {"Speed¶Signed int16¶rpm"})
        File.WriteAllLines(dir & "Mix@Summer.rcp", {"Speed¶120"})
        File.WriteAllLines(dir & "Mix@Winter.rcp", {"Speed¶80"})
        Dim view As New Global.RecipeView.RecipeView() With {.tag_list = {"Speed"}, .tag_type = {"Signed int16"}}
        view.password_level = 10
        view.ayar_getir(dir & "RecipeView_1.Xml")
        CType(Button(view, "Kategori"), ToolStripComboBox).SelectedItem = "Mix"
        Dim recete As ToolStripComboBox = Button(view, "RecipeSelect")
        recete.SelectedItem = "Summer"
        Dim deleted As String = Nothing
        AddHandler view.recipe_delete, Sub(s, r) deleted = r
        Button(view, "Delete").PerformClick()
        Assert.Equal("Mix\Summer", deleted)
        Assert.False(File.Exists(dir & "Mix@Summer.rcp"))
        Assert.Equal({"Winter"}, recete.Items.Cast(Of String)())
    End Sub
    ''' <summary>An item of the view's property-mode menus.</summary>
    Private Shared Function MenuItem(ByVal view As Control, ByVal name As String) As ToolStripItem
        Return view.GetType().GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(view)
    End Function

    ' In property mode: a category typed into Add (Enter), given a tag from Add Tag and saved,
    ' becomes its file; Delete of the category removes it with its recipes.
    <Fact>
    Public Sub CategoryIsAddedSavedAndDeleted()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "recipe" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Dim view As New Global.RecipeView.RecipeView() With {.tag_list = {"Speed"}, .tag_type = {"Signed int16"}}
        view.password_level = 10
        view.property_mode = True
        view.ayar_getir(dir & "RecipeView_1.Xml")
        Dim add As ToolStripTextBox = MenuItem(view, "AddKategori")
        add.Text = "Mix"
        add.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(add, {New KeyEventArgs(Keys.Enter)})
        Dim kategori As ToolStripComboBox = Button(view, "Kategori")
        kategori.SelectedItem = "Mix"
        Dim addTag As ToolStripComboBox = MenuItem(view, "AddTagSeç")
        addTag.SelectedIndex = 0
        Button(view, "Save").PerformClick()
        Assert.Equal({"Speed¶Signed int16¶"}, File.ReadAllLines(dir & "Mix.ctg"))

        File.WriteAllLines(dir & "Mix@Summer.rcp", {"Speed¶120"})
        kategori.SelectedIndex = -1
        kategori.SelectedItem = "Mix"
        MenuItem(view, "Deletekategori").PerformClick()
        Assert.Empty(Directory.GetFiles(dir))
        Assert.Empty(kategori.Items)
    End Sub
End Class
