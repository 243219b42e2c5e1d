''' <summary>
''' Dialog for editing the settings of a RecipeView control that belongs to a parent screen. Load
''' fills it with the tag names and types from Tag_Creator's grid, switches it to property mode and
''' calls ayar_getir with the parent's alr_dosya_yolu. OK calls ayar_gotur with the same path before
''' closing. MyParentForm must be set before the dialog is shown, because both Load and OK read it.
''' </summary>
Public Class RecipeViewProperty
    Friend MyParentForm As Screen
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' When HelpLanguages is 0, the language dialog is shown and the loop repeats, so help
            ' opens once a language is chosen. The F1 key is still passed on to the base handler
            ' afterwards.
            Do
                Select Case AnaSayfa.HelpLanguages
                    Case 0
                        Languages_.ShowDialog()
                    Case 1
                        Help.ShowHelp(Me, "DralaLio_En_Help.chm", "RecipeView_En.html")
                        Exit Do
                    Case 2
                        Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "RecipeView.html")
                        Exit Do
                    Case Else
                        Exit Do
                End Select
            Loop
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        RecipeView1.ayar_gotur(MyParentForm.alr_dosya_yolu)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()


    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub RecipeViewProperty_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Parallel arrays where index i holds the name (column 1) and type (column 2) of the same
        ' grid row. Zero rows gives empty arrays.
        Dim l_tag_list(Tag_Creator.DataGridView1.RowCount - 1) As String
        Dim l_tag_type(Tag_Creator.DataGridView1.RowCount - 1) As String
        For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
            l_tag_list(i) = Tag_Creator.DataGridView1.Rows(i).Cells(1).Value
            l_tag_type(i) = Tag_Creator.DataGridView1.Rows(i).Cells(2).Value
        Next
        RecipeView1.tag_list = l_tag_list
        RecipeView1.tag_type = l_tag_type
        ' These properties are set before ayar_getir runs, so the loaded settings use this level
        ' and mode.
        RecipeView1.password_level = 10
        RecipeView1.property_mode = True
        RecipeView1.ayar_getir(MyParentForm.alr_dosya_yolu)

    End Sub
End Class
