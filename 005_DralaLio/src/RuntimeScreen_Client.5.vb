' Refreshes runtime display objects from the live tag table. Each method reads tag values from
' column 3 of Tag_Creator.DataGridView1, using row indexes, tag names and lists stored in the
' cells of this form's DataGridView1 row that describes the object. datagr_value_yaz writes one
' row of values into obje's grid at a row chosen by a tag, then colours that row from two status
' tags. recipe_value_yaz passes the values of obje's active tags to obje. Xy_Chart appends chart
' points; it reads its describing row from the obje_satır field, which must be set before the
' call.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Dim AnaSayfa As AnaSayfa
    Dim obje_satır As Integer
    ''' <summary>
    ''' Indexed by describing row; Xy_Chart sets an entry to True when drawing that row's chart
    ''' raises an error.
    ''' </summary>
    Friend DissableGrfIndex() As Boolean

#Region "Database Field Adds"
    Private Sub datagr_value_yaz(ByVal obje_row As Integer)
        Dim obje_d_j As Integer
        Dim indeks%, count%
        ' count makes the loop below stop once row obje_d_j is a real data row, not the new-row
        ' placeholder. Example: target 3 with no placeholder adds rows until RowCount is 4.
        If obje.AllowUserToAddRows = False Then count = 1 Else count = 2
        ' Cell 20 holds the index of a tag; while that tag's value is positive the grid is emptied
        ' (only if it has a data row) and nothing is written.
        If DataGridView1.Rows(obje_row).Cells(20).Value > -1 Then
            obje_d_j = DataGridView1.Rows(obje_row).Cells(20).Value
            If Tag_Creator.DataGridView1.Rows(obje_d_j).Cells(3).Value > 0 Then
                If obje.RowCount >= count Then obje.Rows.Clear()
                Exit Sub
            End If
        End If
        ' Cell 28 holds the index of the tag whose value picks the target row; -1 means none.
        If DataGridView1.Rows(obje_row).Cells(28).Value = -1 Then Exit Sub
        obje_d_j = CInt(DataGridView1.Rows(obje_row).Cells(28).Value)
        If Tag_Creator.DataGridView1.Rows(obje_d_j).Cells(3).Value < 0 Then Exit Sub
        obje_d_j = Val(Tag_Creator.DataGridView1.Rows(obje_d_j).Cells(3).Value)
        ' Only target rows 0 to 4095 are filled.
        If obje_d_j > 4095 Then Exit Sub
        If obje_d_j < 0 Then Exit Sub
        Do While obje_d_j > obje.RowCount - count
            obje.Rows.Add()
        Loop
        ' Cell 23 lists tag row indexes separated by Chr(2), one per column. The Length - 2 bound
        ' skips the last item after the final separator, so "5" Chr(2) "7" Chr(2) fills columns 0
        ' and 1. An entry of -1 leaves its column unchanged.
        Dim tag_satirlari() As String = Split(DataGridView1.Rows(obje_row).Cells(23).Value, Chr(2))
        For indeks = 0 To obje.ColumnCount - 1
            ' Exit For leaves only the loop, so when the list has fewer entries than the table
            ' has columns the row colouring below still runs.
            If indeks > tag_satirlari.Length - 2 Then Exit For
            If tag_satirlari(indeks) > -1 Then
                obje.Rows(obje_d_j).Cells(indeks).Value = Tag_Creator.DataGridView1.Rows(tag_satirlari(indeks)).Cells(3).Value
            End If
        Next

        ' Cell 29 indexes a status tag: a value of 0 or less takes the fore colour of column 1 of
        ' the describing row, a positive value takes that of column 0.
        If DataGridView1.Rows(obje_row).Cells(29).Value > -1 Then
            indeks = DataGridView1.Rows(obje_row).Cells(29).Value
            If Val(Tag_Creator.DataGridView1.Rows(indeks).Cells(3).Value) <= 0 Then
                obje.Rows(obje_d_j).DefaultCellStyle.ForeColor = DataGridView1(1, obje_row).Style.ForeColor
                obje.Item(0, obje_d_j).Style.ForeColor = DataGridView1(1, obje_row).Style.ForeColor
            Else
                obje.Rows(obje_d_j).DefaultCellStyle.ForeColor = DataGridView1(0, obje_row).Style.ForeColor
                obje.Item(0, obje_d_j).Style.ForeColor = DataGridView1(0, obje_row).Style.ForeColor
            End If
        End If

        ' Same rule for the back colour, using the tag indexed by cell 30.
        If DataGridView1.Rows(obje_row).Cells(30).Value > -1 Then
            indeks = DataGridView1.Rows(obje_row).Cells(30).Value
            If Val(Tag_Creator.DataGridView1.Rows(indeks).Cells(3).Value) <= 0 Then
                obje.Rows(obje_d_j).DefaultCellStyle.BackColor = DataGridView1(1, obje_row).Style.BackColor
            Else
                obje.Rows(obje_d_j).DefaultCellStyle.BackColor = DataGridView1(0, obje_row).Style.BackColor
            End If
        End If
    End Sub

    Private Sub recipe_value_yaz()
        Dim indeks%
        ' Values are sent in the same order as the active tag list; nothing is sent when it is
        ' Nothing or empty.
        Dim aktif_tagler() As Integer = obje.Aktif_Tag_List
        If Not aktif_tagler Is Nothing Then
            If aktif_tagler.Length > 0 Then
                Dim neyi() As String = New String(aktif_tagler.Length - 1) {}
                For indeks = 0 To aktif_tagler.Length - 1
                    neyi(indeks) = Tag_Creator.DataGridView1.Rows(aktif_tagler(indeks)).Cells(3).Value
                Next
                obje.Tag_value_al(neyi)
            End If
        End If
        If obje.password_level <> AnaSayfa.password Then obje.password_level = AnaSayfa.password
    End Sub
#End Region

#Region " XY Chart"
    Private Sub Xy_Chart(ByVal LastValue As String)
        ' Any failure, such as a bad index or a non-numeric LastValue, goes to Err.
        On Error GoTo Err

        ' obje.tag keeps the largest X value seen and becomes the axis maximum.
        If obje.tag.ToString = "" Then obje.tag = 0

        Dim key_tags() As String = Split(DataGridView1.Rows(obje_satır).Cells(20).Value, Chr(2))
        Dim tags() As String = Split(DataGridView1.Rows(obje_satır).Cells(23).Value, Chr(2))
        ' The first name in cell 23 is the X tag; when it is not found, LastValue supplies X.
        Dim grafik_tag_x As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, tags(0))
        Dim indeks As Integer
        If grafik_tag_x = -1 Then
            For indeks = 0 To obje.Series.Count - 1
                ' Cell 20 names one Y tag per series in order. The loop stops at the trailing
                ' entry, and a series whose name is unknown gets no point.
                If indeks < key_tags.Length - 1 Then
                    Dim tag_index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, key_tags(indeks))
                    If tag_index > -1 Then
                        Dim xvalue As Double = CDbl(LastValue)
                        If obje.tag < xvalue Then obje.tag = xvalue
                        Dim yvalue As Double = Tag_Creator.DataGridView1.Rows(tag_index).Cells(3).Value
                        obje.Series(indeks).Points.AddXY(xvalue, yvalue)
                    End If
                Else
                    Exit For
                End If
            Next
        Else
            For indeks = 0 To obje.Series.Count - 1
                If indeks < key_tags.Length - 1 Then
                    Dim tag_index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, key_tags(indeks))
                    If tag_index > -1 Then
                        Dim xvalue As Double = Tag_Creator.DataGridView1.Rows(grafik_tag_x).Cells(3).Value
                        If obje.tag < xvalue Then obje.tag = xvalue
                        Dim yvalue As Double = Tag_Creator.DataGridView1.Rows(tag_index).Cells(3).Value

                        obje.Series(indeks).Points.AddXY(xvalue, yvalue)
                    End If
                Else
                    Exit For
                End If
            Next
        End If
        Dim grafik_range_left As Double
        Dim sayı As Integer
        ' The window width is fixed by the first entry of cell 10 when cell 9 starts with "0";
        ' otherwise it is the value of the tag indexed by cell 28.
        If DataGridView1.Rows(obje_satır).Cells(9).Value.ToString.StartsWith("0") Then
            Dim gecici() As String = Split(DataGridView1.Rows(obje_satır).Cells(10).Value, Chr(2))
            grafik_range_left = gecici(0)
        Else
            sayı = CInt(Val(DataGridView1.Rows(obje_satır).Cells(28).Value))
            grafik_range_left = Tag_Creator.DataGridView1.Rows(sayı).Cells(3).Value
        End If
        obje.ChartAreas(0).AxisX.Maximum = obje.tag
        ' Example: tag 120 and width 50 show X from 70 to 120.
        obje.ChartAreas(0).AxisX.Minimum = obje.ChartAreas(0).AxisX.Maximum - grafik_range_left
        Exit Sub
Err:    MsgBox(Err.Description)
        ' Resume Next keeps the flagging step from raising a new error inside the handler.
        On Error Resume Next
        DissableGrfIndex(obje_satır) = True
        Exit Sub
    End Sub
#End Region

End Class
