' Form code that drives the runtime screen's tag-bound text boxes, charts and grids, using
' TSDatagrid as the per-object table and Tag_Creator.DataGridView1 as the tag table. For a text
' object, column 20 of its TSDatagrid row holds the index of the tag row that receives its value,
' and columns 24 and 23 hold the tag rows that choose its back and fore colors. Input is committed
' by Enter, by validation or by the OnScreenKey dialog; each commit passes through val_gir and
' then TsColorReturn, which restores the normal colors and clears aktif_obje. All handlers do
' nothing while obje_yap_blok is True. Charts and grids open the ChartExport or TransferExcel
' menus and record the clicked control in Last_obje.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the grid or chart that last opened ChartExport or TransferExcel, so the menu's target
    ''' is known after the popup opens.
    ''' </summary>
    Dim Last_obje As Object

    ''' <summary>
    ''' Takes the focus whenever a control whose name starts with "ToolS" is clicked.
    ''' </summary>
    Friend WithEvents ffultekk As System.Windows.Forms.TextBox
    Friend WithEvents ChartExport As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub TS_obje_Text_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim obje_row, datagrid_row As Integer
        If obje_yap_blok = True Then Exit Sub

        ' Sets the editing highlight and marks the object active; TsColorReturn later undoes both.
        If sender.ReadOnly = True Then Exit Sub
        sender.Backcolor = Color.AliceBlue
        sender.Forecolor = Color.Black
        aktif_obje = sender.name
        If ControlPanel.CheckBox2.Checked = True Then

            If sender.name.ToString.StartsWith("TS_Tex") Then
                obje_row = TS_obje_satır_bul(sender.name)
                ' A value of -1 in column 20 means the object has no tag, so there is nothing to
                ' edit and the colors are left as set above.
                If TSDatagrid.Rows(obje_row).Cells(20).Value <> -1 Then

                    datagrid_row = TSDatagrid.Rows(obje_row).Cells(20).Value
                    If datagrid_row >= Tag_Creator.DataGridView1.RowCount Then
                    Else
                        ' Date and text tags open the system keyboard and return at once, so the
                        ' highlight stays until a key press or validation restores it.
                        If Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(2).Value = "Date Time" Or Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(2).Value = "String" Then
                            Process.Start("osk")
                            Exit Sub
                        Else
                            OnScreenKey.TextBox1.Text = sender.Text
                            If OnScreenKey.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' A non-numeric entry is discarded and the text box keeps its old
                                ' value.
                                If IsNumeric(OnScreenKey.TextBox1.Text) = True Then
                                    sender.Text = OnScreenKey.TextBox1.Text
                                    val_gir(datagrid_row, sender.Text, "")
                                End If
                            End If
                        End If
                    End If
                    TsColorReturn(sender, obje_row)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both colors come from the object's own TSDatagrid style cells: column 0 when the controlling
    ''' tag's value is non-zero, column 1 when it is zero or no tag is linked. For example, a tag
    ''' value of "1" selects column 0; "abc" gives Val 0 and selects column 1.
    ''' </summary>
    Private Sub TsColorReturn(ByVal Sender As Object, ByVal obje_row As Integer)
        On Error GoTo hata
        Dim datagrid_row As Integer
        If TSDatagrid.Rows(obje_row).Cells(24).Value <> -1 Then
            datagrid_row = TSDatagrid.Rows(obje_row).Cells(24).Value
            If Val(Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(3).Value) = 0 Then
                Sender.BackColor = TSDatagrid.Item(1, obje_row).Style.BackColor
            Else
                Sender.BackColor = TSDatagrid.Item(0, obje_row).Style.BackColor
            End If
        Else
            Sender.BackColor = TSDatagrid.Item(1, obje_row).Style.BackColor
        End If
        If TSDatagrid.Rows(obje_row).Cells(23).Value <> -1 Then
            datagrid_row = TSDatagrid.Rows(obje_row).Cells(23).Value
            If Val(Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(3).Value) = 0 Then
                Sender.ForeColor = TSDatagrid.Item(1, obje_row).Style.ForeColor
            Else
                Sender.ForeColor = TSDatagrid.Item(0, obje_row).Style.ForeColor
            End If
        Else
            Sender.ForeColor = TSDatagrid.Item(1, obje_row).Style.ForeColor
        End If
' Reached both by normal fall-through and by any error, so aktif_obje is cleared either way.
hata:
        aktif_obje = ""
    End Sub

    Private Sub Ts_obje_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim obje_satır_ As Integer
        Dim datagrid_row As Integer
        If obje_yap_blok = True Then Exit Sub
        If sender.ReadOnly = True Then Exit Sub
        ' Escape drops the edit: the colors are restored and the text is reloaded from the tag's
        ' stored value in column 3.
        If e.KeyCode = Keys.Escape Then
            obje_satır_ = TS_obje_satır_bul(sender.name)
            TsColorReturn(sender, obje_satır_)
            If TSDatagrid.Rows(obje_satır_).Cells(20).Value > -1 Then
                datagrid_row = TSDatagrid.Rows(obje_satır_).Cells(20).Value
                sender.Text = Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(3).Value
            End If
            Exit Sub
        End If
        sender.Backcolor = Color.AliceBlue
        sender.Forecolor = Color.Black
        aktif_obje = sender.name


        ' Any key except Enter only keeps the highlight; Enter commits the edit.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        TS_text_num_value(sender)
    End Sub

    Private Sub TS_obje_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If obje_yap_blok = True Then Exit Sub

        TS_text_num_value(sender)
        ' Reports the change with the form title, object name, tooltip and the text as it stands
        ' after the commit.
        RuntimeScreen.UserEvent(Text, sender.Name, sender.ToolTipText, sender.Text)
    End Sub

    Private Sub TS_text_num_value(ByVal sender As Object)
        On Error GoTo hata
        If sender.ReadOnly = True Then Exit Sub
        Dim obje_satır_, datagrid_row As Integer

        obje_satır_ = TS_obje_satır_bul(sender.name)
        If TSDatagrid.Rows(obje_satır_).Cells(20).Value <> -1 Then
            datagrid_row = TSDatagrid.Rows(obje_satır_).Cells(20).Value
            If (datagrid_row = -1) Then
                Exit Sub
            End If
            ' integer_kontrol judges the text against the tag's type in column 2. Whether it
            ' passes or not, the text is then reloaded from column 3, so the box always shows the
            ' tag table's value.
            If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(2).Value, sender.text) = True Then
                val_gir(datagrid_row, sender.Text, "")
                sender.Text = Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(3).Value
            Else
                sender.Text = Tag_Creator.DataGridView1.Rows(datagrid_row).Cells(3).Value
            End If
        End If
        TsColorReturn(sender, obje_satır_)
        Exit Sub
hata:
        MsgBox(Err.Description)
    End Sub

    Private Sub Obje_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        sender.Select()

        If sender.name.ToString.StartsWith("Chart") Then
            ' For charts, a tag starting with "Bloke" is reset to "BlokeTime:0". Any other tag is
            ' cut to its first two Chr(2) fields, so "a␂b␂c" becomes "a␂b".
            If sender.tag.ToString.StartsWith("Bloke") Then
                sender.tag = "BlokeTime:0"
            ElseIf sender.tag <> "" Then
                Dim blok_time As String()
                blok_time = Split(sender.Tag, Chr(2))
                If blok_time.Length > 2 Then
                    sender.Tag = blok_time(0) & Chr(2) & blok_time(1)
                End If
            End If
        ElseIf sender.name.ToString.StartsWith("ToolS") Then
            ffultekk.Select()
        End If

    End Sub

    Private Sub Obje_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If obje_yap_blok = True Then Exit Sub
        If sender.name.ToString.StartsWith("DataGr") Then
            Last_obje = sender
            TransferExcel.Show(Windows.Forms.Control.MousePosition)
        ElseIf sender.name.ToString.StartsWith("Chart_") Then
            ' obje_satır_bul locates the chart's row; the checks below then read that row through
            ' obje_satır.
            obje_satır_bul(sender.name)
            ' Zoom is offered only when the first series has an x value type of 8, 9 or 10, its
            ' type is neither 15 nor 16, and DissableGrfIndex is False for the row.
            If (sender.Series(0).xvaluetype = 8 Or sender.Series(0).xvaluetype = 9 Or sender.Series(0).xvaluetype = 10) And sender.Series(0).Type <> 15 And sender.Series(0).Type <> 16 And DissableGrfIndex(obje_satır) = False Then
                ZoomToolStripMenuItem.Visible = True
            Else
                ZoomToolStripMenuItem.Visible = False
            End If
            Last_obje = sender
            ' The Series item is hidden when column 3 of the chart's row holds "1".
            If DataGridView1.Rows(obje_satır).Cells(3).Value = "1" Then
                SeriesToolStripMenuItem.Visible = False
            Else
                SeriesToolStripMenuItem.Visible = True
            End If

            ChartExport.Show(Windows.Forms.Control.MousePosition)
        End If
    End Sub
    ''' <summary>
    ''' The source is a Chr(2)-separated list split at the "MouseUp" marker: Up_True passes on the
    ''' fields after the marker, otherwise the fields before it. The last element is skipped, which
    ''' drops the empty field left by a trailing Chr(2). For example, "A␂MouseUp␂B␂" gives "B␂" for
    ''' up and "A␂" for down.
    ''' </summary>
    Private Sub UpDownSelect(sender As Object, source As String, ByVal Up_True As Boolean)
        Dim Fare_bas As String
        If source = "" Then Exit Sub
        If Up_True = True Then
            Dim Fare As String() = Split(source, Chr(2))
            For i As Integer = 0 To Fare.Length - 2

                If Fare(i) = "MouseUp" Then
                    ' Each later "MouseUp" marker starts this copy again, so fields that follow
                    ' more than one marker are added more than once.
                    For u As Integer = i + 1 To Fare.Length - 2

                        Fare_bas = Fare_bas + Fare(u) + Chr(2)

                    Next
                End If
            Next
            ' Fare_bas starts as Nothing, which compares equal to "", so fare_up is not called
            ' when no fields were collected.
            If Fare_bas <> "" Then fare_up(sender, Fare_bas)
        Else
            Dim Fare As String() = Split(source, Chr(2))
            For i As Integer = 0 To Fare.Length - 2

                If Fare(i) = "MouseUp" Then Exit For
                Fare_bas = Fare_bas + Fare(i) + Chr(2)

            Next
            If Fare_bas <> "" Then fare_up(sender, Fare_bas)
        End If
    End Sub
    Friend Sub obje_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Last_obje = sender
            TransferExcel.Show(Windows.Forms.Control.MousePosition)
        Else
            ' Header cells have an index of -1 and never open the keyboard; only editable data
            ' cells do, and only while CheckBox2 is checked.
            If e.RowIndex > -1 And e.ColumnIndex > -1 Then
                If ControlPanel.CheckBox2.Checked = True Then
                    If sender.Columns(e.ColumnIndex).ReadOnly = False Then
                        Process.Start("osk.exe")
                    End If
                End If
            End If
        End If
    End Sub

End Class
