Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ' Function page: cell 19 holds "Func/Input\Output" entries, each ended by Chr(2); the
    ' entries before the "MouseUp" marker run on mouse down (and index change), the rest on
    ' mouse up.
    Private Function FuncParca(ByVal s As Screen, ByVal Up As Boolean) As String
        Dim ham As String = CStr(s.DataGridView1.Rows(s.obje_satır).Cells(19).Value)
        Dim i As Integer = InStr(ham, "MouseUp" & Chr(2))
        If i = 0 Then Return If(Up, "", ham)
        Return If(Up, Mid(ham, i + 8), Mid(ham, 1, i - 1))
    End Function

    Sub FunctionGetir(ByVal s As Screen)
        FunctionGroupBox.Visible = True
        If FuncTreeView.SelectedNode Is Nothing Then FuncTreeView.SelectedNode = FuncTreeView.Nodes(0)
        FuncDataGridView.Rows.Clear()
        For Each f As String In Split(FuncParca(s, FuncTreeView.SelectedNode.Text = "Mouse Up"), Chr(2))
            If f <> "" Then
                Dim p() As String = Split(f, "/", 2)
                Dim io() As String = Split(If(p.Length > 1, p(1), ""), "\", 2)
                FuncDataGridView.Rows.Add(p(0), io(0), If(io.Length > 1, io(1), ""))
            End If
        Next
    End Sub

    Sub SymValueGetir(ByVal s As Screen)
        SymValGroupBox.Visible = True
        SymCutValueTagGetir(s.DataGridView1.Rows(s.obje_satır).Cells(20).Value)
    End Sub

    Private Sub FuncTreeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles FuncTreeView.AfterSelect
        If MdiChildren.Count = 0 Then Exit Sub
        FunctionGetir(ActiveMdiChild)
    End Sub

    ' The selected part's list is edited in Fonsiyon and written back around the marker.
    Private Sub FuncOpnButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FuncOpnButton.Click
        If MdiChildren.Count = 0 Then Exit Sub
        Dim s As Screen = ActiveMdiChild
        If s.obje_satır < 0 Then Exit Sub
        Dim Up As Boolean = FuncTreeView.SelectedNode IsNot Nothing AndAlso FuncTreeView.SelectedNode.Text = "Mouse Up"
        Fonsiyon.Input = FuncParca(s, Up)
        Fonsiyon.MyParentForm = s
        If Fonsiyon.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim deger As String = ""
        For i = 0 To Fonsiyon.DataGridView1.RowCount - 1
            deger = deger & Fonsiyon.DataGridView1.Rows.Item(i).Cells(0).Value & "/" & Fonsiyon.DataGridView1.Rows.Item(i).Cells(1).Value
            If Fonsiyon.DataGridView1.Rows.Item(i).Cells(2).Value <> "" Then deger = deger & "\" & Fonsiyon.DataGridView1.Rows.Item(i).Cells(2).Value
            deger += Chr(2)
        Next
        Dim down As String = If(Up, FuncParca(s, False), deger)
        Dim yukari As String = If(Up, deger, FuncParca(s, True))
        s.DataGridView1.Rows(s.obje_satır).Cells(19).Value = down & If(yukari <> "", "MouseUp" & Chr(2) & yukari, "")
        FunctionGetir(s)
    End Sub

    Private Sub FuncDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FuncDataGridView.MouseDoubleClick
        FuncOpnButton.PerformClick()
    End Sub

    Private Sub SizeHNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeHNum.ValueChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        Dim mdichild As Screen = ActiveMdiChild
        mdichild.obje.Height = Convert.ToInt32(SizeHNum.Value)
        mdichild.obje_ciz(mdichild.obje.Height + 5, mdichild.obje.Width + 5, mdichild.obje.Location.X - 3, mdichild.obje.Location.Y - 3)
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(4).Value = mdichild.obje.Height
    End Sub

    Private Sub SizeWNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeWNum.ValueChanged
        If BlokValueChange Then Exit Sub
        On Error Resume Next
        Dim mdichild As Screen = ActiveMdiChild
        mdichild.obje.Width = Convert.ToInt32(SizeWNum.Value)
        mdichild.obje_ciz(mdichild.obje.Height + 5, mdichild.obje.Width + 5, mdichild.obje.Location.X - 3, mdichild.obje.Location.Y - 3)
        mdichild.DataGridView1.Rows(mdichild.obje_satır).Cells(5).Value = mdichild.obje.Width
    End Sub
End Class
