Imports System.IO
Imports Xunit

Public Class RecipeViewTests
    Private Shared Function Button(ByVal view As Control, ByVal name As String) As ToolStripItem
        Return CType(view.Controls("ToolStrip1"), ToolStrip).Items(name)
    End Function

    ' As the runtime uses it: the tags' values reach the Actual column through Aktif_Tag_List and
    ' Tag_value_al, Upload and Save store them as the recipe, and after the tags change, choosing
    ' the recipe and Load hand the saved values back for the tags.
    <Fact>
    Public Sub RecipeSavedFromTagValuesIsLoadedBack()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "recipe" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        File.WriteAllLines(dir & "Mix.ctg", {"Speed¶Signed int16¶rpm", "Temp¶Floatpoint¶°C"})
        File.WriteAllText(dir & "Mix@Summer.rcp", "")
        Dim view As New Global.RecipeView.RecipeView()
        view.tag_list = {"Level", "Speed", "Temp"}
        view.tag_type = {"Boolean", "Signed int16", "Floatpoint"}
        view.password_level = 10
        view.ayar_getir(dir & "RecipeView_1.Xml")
        Dim kategori As ToolStripComboBox = Button(view, "Kategori")
        Dim recete As ToolStripComboBox = Button(view, "RecipeSelect")
        Assert.Equal({"Mix"}, kategori.Items.Cast(Of String)())
        kategori.SelectedItem = "Mix"
        recete.SelectedItem = "Summer"

        Assert.Equal({1, 2}, view.Aktif_Tag_List())
        view.Tag_value_al({"120", "4.5"})
        Button(view, "Upload").PerformClick()
        Button(view, "Save").PerformClick()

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
End Class
