Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each row describes one gauge object; cells 2, 9, 10 and 20 hold Chr(2)-separated lists whose
    ''' entries line up by index, one entry per gauge part.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Dim Tag_Creator As Tag_Creator
    Private obje As Object
    Private aktif_obje As String

    ''' <summary>
    ''' Copies tag values into the parts of obje for one grid row, taking each value from column 3
    ''' of the Tag_Creator grid row whose number is stored in cell 20.
    ''' </summary>
    Private Sub gauge_value(obje_row As Integer)

        Dim gauge_kinds() As String = Split(DataGridView1.Rows(obje_row).Cells(2).Value, Chr(2))
        Dim obje_name() As String = Split(DataGridView1.Rows(obje_row).Cells(9).Value, Chr(2))
        Dim Obje_tip() As String = Split(DataGridView1.Rows(obje_row).Cells(10).Value, Chr(2))
        Dim obje_values() As String = Split(DataGridView1.Rows(obje_row).Cells(20).Value, Chr(2))
        Dim objects_count As Integer
        Dim value As Double
        Dim value_no As Integer

        ' The last split element is never processed; for example, "a" & Chr(2) & "b" & Chr(2)
        ' splits into three parts, and only indices 0 and 1 are used.
        For objects_count = 0 To gauge_kinds.Length - 2
            ' A value entry of -1 means the part has no tag row and is skipped.
            If obje_values(objects_count) <> -1 Then
                value_no = obje_values(objects_count)
                On Error GoTo hata
                value = Tag_Creator.DataGridView1.Rows(value_no).Cells(3).Value
                If gauge_kinds(objects_count) = "Circular" Then
                    obje.CircularGauges(obje_name(objects_count)).Pointers(Obje_tip(objects_count)).Value = value
                End If
                If gauge_kinds(objects_count) = "Linear" Then
                    obje.linearGauges(obje_name(objects_count)).Pointers(Obje_tip(objects_count)).Value = value
                End If
                If gauge_kinds(objects_count) = "Numeric" Then
                    obje.NumericIndicators(Obje_tip(objects_count)).Value = value
                End If
                If gauge_kinds(objects_count) = "Knobs" Then
                    ' Knobs on the object named aktif_obje are not overwritten.
                    If obje.name <> aktif_obje Then
                        obje.CircularGauges(obje_name(objects_count)).Knobs(Obje_tip(objects_count)).Value = value
                    End If
                End If
                If gauge_kinds(objects_count) = "Stateindicators" Then
                    obje.StateIndicators(Obje_tip(objects_count)).Value = value
                End If
' After logging, GoTo -1 ends the active error state so that the same handler can catch errors
' again in later iterations.
hata:
                If Err.Number <> 0 Then
                    System.Diagnostics.Trace.TraceWarning("gauge_value row " & obje_row & " item " & objects_count & ": " & Err.Description)
                    On Error GoTo -1
                    Err.Clear()
                End If
            End If
        Next
    End Sub
End Class
