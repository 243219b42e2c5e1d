' Pushes operator changes on gauge elements back to tags. For one row of DataGridView1,
' gauge_value_yaz splits several cells into parallel lists. For each listed element linked to a
' tag, it reads the pointer or knob value on obje and compares it with the value held in that
' tag's row of Tag_Creator.DataGridView1. Only when they differ does it report the change through
' RuntimeScreen.UserEvent and then hand the value to val_gir. Errors for one element are
' swallowed, so the remaining elements are still processed.
Option Strict Off
Imports System.Threading.Thread
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Receives a UserEvent call for each changed value that gauge_value_yaz finds.
    ''' </summary>
    Dim RuntimeScreen As RuntimeScreen
    ''' <summary>
    ''' Its tooltip text for obje is passed as the third argument of each UserEvent call.
    ''' </summary>
    Dim ToolTip1 As ToolTip

    Private Sub gauge_value_yaz(ByVal obje_row As Integer)
        Dim gauge_names() As String
        Dim element_names() As String
        Dim i As Integer
        Dim gadres As Integer
        ' Cells 2, 9, 10 and 20 hold Chr(2)-separated lists that are read in step. Item i of each
        ' list describes the same element: its kind, gauge name, element name and row index in
        ' Tag_Creator.DataGridView1.
        Dim gauge_kinds() As String = Split(DataGridView1.Rows.Item(obje_row).Cells(2).Value, Chr(2))
        gauge_names = Split(DataGridView1.Rows.Item(obje_row).Cells(9).Value, Chr(2))
        element_names = Split(DataGridView1.Rows.Item(obje_row).Cells(10).Value, Chr(2))
        Dim tagadres() As String = Split(DataGridView1.Rows.Item(obje_row).Cells(20).Value, Chr(2))

        ' The loop stops one short of the last split item. A list stored as Circular, Chr(2),
        ' Linear, Chr(2) splits into three items with the third empty, so only i = 0 and 1 are
        ' visited.
        For i = 0 To gauge_kinds.Length - 2 Step 1
            If gauge_kinds(i) = "Circular" Then
                ' -1 marks an element with no tag. The string item is converted for this
                ' comparison, which runs before the Try.
                If tagadres(i) <> -1 Then
                    gadres = tagadres(i)
                    ' A missing gauge or element name, a bad row index or a failed conversion ends
                    ' only this element's handling, and the loop moves on to the next item.
                    Try

                        ' Integer tag types take the value through a Long before comparing and
                        ' sending it.
                        If Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Usigned int16" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Signed int16" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Usigned int32" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Signed int32" Then

                            ' Assigning to Long rounds to the nearest integer, with halves going
                            ' to even, so 12.5 becomes 12 and 13.5 becomes 14. This rounded value
                            ' is both compared and sent.
                            Dim pointer_deger As Long = obje.CircularGauges(gauge_names(i)).Pointers(element_names(i)).Value

                            ' Cell 3 holds the tag's current value. Equal values raise nothing, so
                            ' an unchanged gauge sends nothing.
                            If pointer_deger <> Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(3).Value Then
                                RuntimeScreen.UserEvent(Me.Text, obje.Name, Me.ToolTip1.GetToolTip(obje), pointer_deger)

                                ' The change is reported to RuntimeScreen before val_gir receives
                                ' the value. In this method every val_gir call passes an empty
                                ' string as its third argument.
                                val_gir(gadres, pointer_deger, "") ' bunu diger messageta yapmıyorum cunku bunları onluk sisteme cevirmek zorundayım 

                            End If
                        Else
                            ' Other tag types compare and send the element's value without
                            ' rounding.
                            If obje.CircularGauges(gauge_names(i)).Pointers(element_names(i)).Value <> Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(3).Value Then
                                RuntimeScreen.UserEvent(Me.Text, obje.Name, Me.ToolTip1.GetToolTip(obje), obje.CircularGauges(gauge_names(i)).Pointers(element_names(i)).Value)

                                val_gir(gadres, obje.CircularGauges(gauge_names(i)).Pointers(element_names(i)).Value, "") ' bunu diger messageta yapmıyorum cunku bunları onluk sisteme cevirmek zorundayım 

                            End If

                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Knobs are looked up on the circular gauge named by gauge_names(i).
            If gauge_kinds(i) = "Knobs" Then
                If tagadres(i) <> -1 Then
                    gadres = tagadres(i)
                    Try

                        ' The same type split and Long rounding as the pointer branch, applied to
                        ' the knob's value.
                        If Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Usigned int16" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Signed int16" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Usigned int32" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Signed int32" Then

                            Dim knob_deger As Long = obje.CircularGauges(gauge_names(i)).Knobs(element_names(i)).Value

                            If knob_deger <> Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(3).Value Then
                                RuntimeScreen.UserEvent(Me.Text, obje.Name, Me.ToolTip1.GetToolTip(obje), knob_deger)

                                val_gir(gadres, knob_deger, "") ' bunu diger messageta yapmıyorum cunku bunları onluk sisteme cevirmek zorundayım 

                            End If
                        Else
                            If obje.CircularGauges(gauge_names(i)).Knobs(element_names(i)).Value <> Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(3).Value Then
                                RuntimeScreen.UserEvent(Me.Text, obje.Name, Me.ToolTip1.GetToolTip(obje), obje.CircularGauges(gauge_names(i)).Knobs(element_names(i)).Value)

                                val_gir(gadres, obje.CircularGauges(gauge_names(i)).Knobs(element_names(i)).Value, "") ' bunu diger messageta yapmıyorum cunku bunları onluk sisteme cevirmek zorundayım 

                            End If

                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Linear entries look the name up in obje.LinearGauges instead, with the same tag
            ' check, rounding and change test.
            If gauge_kinds(i) = "Linear" Then
                If tagadres(i) <> -1 Then
                    gadres = tagadres(i)
                    Try

                        If Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Usigned int16" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Signed int16" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Usigned int32" Or Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(2).Value = "Signed int32" Then

                            ' Only Pointers are read for Linear entries, so a Linear row naming a
                            ' knob fails the lookup and is skipped by the Catch.
                            Dim Pointers_deger As Long = obje.LinearGauges(gauge_names(i)).Pointers(element_names(i)).Value

                            If Pointers_deger <> Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(3).Value Then
                                RuntimeScreen.UserEvent(Me.Text, obje.Name, Me.ToolTip1.GetToolTip(obje), Pointers_deger)

                                val_gir(gadres, Pointers_deger, "") ' bunu diger messageta yapmıyorum cunku bunları onluk sisteme cevirmek zorundayım 

                            End If
                        Else
                            If obje.LinearGauges(gauge_names(i)).Pointers(element_names(i)).Value <> Tag_Creator.DataGridView1.Rows.Item(gadres).Cells(3).Value Then
                                RuntimeScreen.UserEvent(Me.Text, obje.Name, Me.ToolTip1.GetToolTip(obje), obje.LinearGauges(gauge_names(i)).Pointers(element_names(i)).Value)

                                val_gir(gadres, obje.LinearGauges(gauge_names(i)).Pointers(element_names(i)).Value, "") ' bunu diger messageta yapmıyorum cunku bunları onluk sisteme cevirmek zorundayım 

                            End If

                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next
    End Sub

End Class
