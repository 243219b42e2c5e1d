Imports Xunit
Imports DralaLio

' The tag editor, the control panel and the alarm definitions, through the program's own forms
' (default instances, as the program reaches them).
<Collection("DralaLio forms")>
Public Class TagsControlPanelTests

    Private Shared Function Forms() As DralaLio.My.MyProject.MyForms
        Return DralaLio.My.MyProject.Forms
    End Function

    <Fact>
    Public Sub TagEditorAddsInsertsAndDeletesInternalTags()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.AddToolStripMenuItem1.PerformClick()
        tc.AddToolStripMenuItem1.PerformClick()
        tc.DataGridView1.CurrentCell = tc.DataGridView1.Rows(1).Cells(1)
        tc.InsertToolStripMenuItem1.PerformClick()
        Assert.Equal(3, tc.DataGridView1.RowCount)
        Assert.Equal("Tag_3", CStr(tc.DataGridView1.Rows(1).Cells(1).Value))
        Assert.Equal("Internal", CStr(tc.DataGridView1.Rows(1).Cells(0).Value))
        tc.DataGridView1.ClearSelection()
        tc.DataGridView1.Rows(0).Cells(1).Selected = True
        tc.DeleteTag.PerformClick()
        Assert.Equal(New String() {"Tag_3", "Tag_2"}, tc.TagTableTagName)
    End Sub
End Class
