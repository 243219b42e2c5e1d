' Validates and normalizes what the user types into the tag grid of this control. integer_kontrol
' checks a text against a named data type and, on success, leaves the normalized value in the
' shared Ret_Sayi field. Every caller reads Ret_Sayi right after a True result, so nothing that
' overwrites it may run in between. When a value cell is edited, ValueGirildi copies an accepted
' value from DataGridView1 into the matching DataGridView2 row, or restores the stored one. When
' Connect is enabled, one of the HataKontrol routines then rechecks the whole grid for the area
' picked in TreeView1, marking cells through ErrorText instead of throwing.
Option Explicit On

Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Has no declared return type, so it returns an Object holding a Boolean, and callers test it
    ''' with "= True". The only output besides that result is Ret_Sayi, which is set only on
    ''' success.
    ''' </summary>
    Public Function integer_kontrol(ByVal tip As String, ByVal textt As String)


        ' The bounds are kept as strings and compared through Val, which yields Doubles. This lets
        ' limits like 4294967295 be compared without overflowing an Integer.
        Dim max As String
        Dim give_bcd_value As String
        Select Case tip
            Case "Date"
                Try
                    Dim mydate As Date

                    ' Assigning a String to a Date converts by the current culture. Unparsable
                    ' text throws, and the Catch below turns that into False.
                    mydate = textt
                    ' Both bounds are exclusive, so years 1991 through 2167 pass and any date in
                    ' 1990 is rejected.
                    If mydate.Year > 1990 And mydate.Year < 2168 Then
                        ' Ret_Sayi receives the culture's short date text, not a Date value.
                        Ret_Sayi = mydate.ToShortDateString
                        integer_kontrol = True
                    Else
                        integer_kontrol = False
                    End If

                Catch ex As Exception
                    integer_kontrol = False
                End Try
            Case "Time Of Day"
                Try
                    Dim mydate As Date

                    ' Any text that converts to a date-time is accepted, and its date part is
                    ' dropped from the result.
                    mydate = textt

                    ' Hour, minute and second are not zero-padded; milliseconds are. 09:05:03.007
                    ' yields 9, 5 and 3 joined by AyracTime, then "." and "007".
                    Ret_Sayi = mydate.Hour & AyracTime & mydate.Minute & AyracTime & mydate.Second & "." & Mid(mydate.Millisecond.ToString("000"), 1, 3)

                    integer_kontrol = True
                Catch ex As Exception
                    integer_kontrol = False
                End Try
            Case Else
                ' These defaults apply when tip matches no case below, giving an accepted range of
                ' 0 to 1.
                give_bcd_value = 0
                max = 1
                ' These guards run before every non-date type, so empty text and text ending in a
                ' space, "-" or "+" (for example "5-") fail before any parsing.
                If textt = "" Then
                    integer_kontrol = False
                    Exit Function
                End If
                If Mid(textt, textt.Length, 1) = " " Then
                    integer_kontrol = False
                    Exit Function
                End If
                If Mid(textt, textt.Length, 1) = "-" Then
                    integer_kontrol = False
                    Exit Function
                End If
                If Mid(textt, textt.Length, 1) = "+" Then
                    integer_kontrol = False
                    Exit Function
                End If
                Dim i As Integer
                Select Case tip
                    Case "Floatpoint"
                        ' Repeats the guards above, which have already exited on such input, so
                        ' only the IsNumeric test decides here.
                        If textt = "" Then
                            integer_kontrol = False
                        Else
                            If Mid(textt, textt.Length, 1) = " " Then
                                integer_kontrol = False
                            Else
                                If Mid(textt, textt.Length, 1) = "-" Then
                                    integer_kontrol = False
                                Else
                                    If Mid(textt, textt.Length, 1) = "+" Then
                                        integer_kontrol = False
                                    Else
                                        If IsNumeric(textt) Then
                                            Try
                                                Dim snglsayi As Single
                                                ' The implicit conversion to Single keeps only about
                                                ' seven significant digits, so "0.1234567891" is
                                                ' stored rounded. A failed conversion lands in the
                                                ' Catch.
                                                snglsayi = textt
                                                Ret_Sayi = snglsayi
                                                integer_kontrol = True
                                            Catch ex As Exception
                                                integer_kontrol = False
                                            End Try
                                        Else
                                            integer_kontrol = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        Exit Function
                    Case "Boolean"
                        ' Numeric text whose Val is 0 or 1 maps to False or True, so "00" and
                        ' "1.0" are accepted. "2" falls through to the word checks and fails.
                        If IsNumeric(textt) Then
                            If Val(textt) = 0 Then Ret_Sayi = False : integer_kontrol = True : Exit Function
                            If Val(textt) = 1 Then Ret_Sayi = True : integer_kontrol = True : Exit Function
                        End If
                        ' Only these four spellings are folded onto False/True, so mixed case such
                        ' as "tRuE" is rejected.
                        If textt = "false" Then textt = "False"
                        If textt = "FALSE" Then textt = "False"
                        If textt = "true" Then textt = "True"
                        If textt = "TRUE" Then textt = "True"
                        If textt = "False" Then Ret_Sayi = False : integer_kontrol = True : Exit Function
                        If textt = "True" Then Ret_Sayi = True : integer_kontrol = True : Exit Function

                        integer_kontrol = False
                        Exit Function
                    Case "Bcd"
                        ' Bcd limits are decimal only: up to 4 digits, or 8 digits for Long Bcd.
                        give_bcd_value = 0
                        max = 9999
                    Case "Long Bcd"
                        give_bcd_value = 0
                        max = 99999999
                    Case "Usigned int16"
                        give_bcd_value = 0
                        max = 65535
                    Case "Signed int16"
                        give_bcd_value = -32768
                        max = 32767
                    Case "Usigned int32"
                        give_bcd_value = 0
                        max = 4294967295
                    Case "Signed int32"
                        give_bcd_value = -2147483648
                        max = 2147483647
                End Select
                ' IsNumeric alone would pass "1e3" or "12.0". The scan below rejects any exponent
                ' letter or separator, leaving whole numbers with an optional leading sign.
                If IsNumeric(textt) Then
                    For i = 1 To textt.Length
                        If Mid(textt, i, 1) = "e" Or Mid(textt, i, 1) = "E" Then
                            integer_kontrol = False
                            Exit Function
                        ElseIf Mid(textt, i, 1) = "," Or Mid(textt, i, 1) = "." Then
                            integer_kontrol = False
                            Exit Function
                        End If
                    Next
                    ' With "Usigned int16", "65536" gives 65536 > 65535 and fails. With "Signed
                    ' int16", "-32768" equals the minimum and passes.
                    If Val(textt) > Val(max) Then
                        integer_kontrol = False
                    ElseIf Val(textt) < Val(give_bcd_value) Then
                        integer_kontrol = False
                    Else
                        ' Ret_Sayi gets the text exactly as typed, not a converted number, so
                        ' leading zeros such as "007" are kept.
                        Ret_Sayi = textt
                        integer_kontrol = True
                    End If
                Else
                    integer_kontrol = False
                End If
        End Select
    End Function
    ''' <summary>
    ''' Uses the class fields col and row rather than the event arguments to locate the edited cell.
    ''' TagCount is refreshed from DataGridView2's row count first.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        TagCount.Text = DataGridView2.RowCount

        If col = 3 Then
            ValueGirildi(row)
        End If

        ' The recheck is chosen by exact node text, so a selected node whose text matches none of
        ' these four gets no recheck.
        If Connect.Enabled = True Then
            If TreeView1.SelectedNode.Text = "Discrete Output Coils (1-9999)" Then
                HataKontrolOutCoils()
            End If
            If TreeView1.SelectedNode.Text = "Discrete Input Contacts (10001-19999)" Then
                HataKontrolInpContact()
            End If
            If TreeView1.SelectedNode.Text = "Analog Input Registers (30001-39999)" Then
                HataKontrolAnInput()
            End If
            If TreeView1.SelectedNode.Text = "Analog Holding Registers (40001-49999)" Then
                HataKontrolHolding()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when Connect is disabled and the row's address is not in TagAdresArr;
    ''' every other path returns True.
    ''' </summary>
    Public Function ValueGirildi(ByVal index As Integer)
        Dim SameIndis As Integer = -1
        Dim ADDR As UInt16

        ' With Connect disabled, the address is looked up in TagAdresArr and its position is used
        ' directly as the DataGridView2 row. That relies on the array and DataGridView2 keeping
        ' the same order.
        If Connect.Enabled = False Then
            ADDR = DataGridView1.Rows(index).Cells(0).Value
            SameIndis = Array.IndexOf(TagAdresArr, ADDR + 0)
            If SameIndis > -1 Then

                ' On success both grids get the normalized value, so typing "true" stores True in
                ' each.
                If integer_kontrol(DataGridView1.Rows(index).Cells(2).Value, DataGridView1.Rows(index).Cells(3).Value) = True Then
                    DataGridView2.Rows(SameIndis).Cells(4).Value = Ret_Sayi
                    DataGridView1.Rows(index).Cells(3).Value = Ret_Sayi
                Else
                    ' On failure the edit is undone by copying back the value DataGridView2 holds
                    ' for that tag.
                    DataGridView1.Rows(index).Cells(3).Value = DataGridView2.Rows(SameIndis).Cells(4).Value
                End If
            Else

                ' The typed text stays in the cell unchanged, and DataGridView2 is not touched.
                Return False
            End If
        Else
            ' With Connect enabled, rows are matched by scanning DataGridView2's address column,
            ' and every matching row is updated.
            If integer_kontrol(DataGridView1.Rows(index).Cells(2).Value, DataGridView1.Rows(index).Cells(3).Value) = True Then
                DataGridView1.Rows(index).Cells(3).Value = Ret_Sayi
                For i = 0 To DataGridView2.RowCount - 1
                    If DataGridView1.Rows(index).Cells(0).Value = DataGridView2.Rows(i).Cells(1).Value Then
                        DataGridView2.Rows(i).Cells(4).Value = Ret_Sayi
                    End If
                Next
            Else
                ' If several rows match, the last one's value ends in the cell. If none match, the
                ' typed text stays.
                For i = 0 To DataGridView2.RowCount - 1
                    If DataGridView1.Rows(index).Cells(0).Value = DataGridView2.Rows(i).Cells(1).Value Then
                        DataGridView1.Rows(index).Cells(3).Value = DataGridView2.Rows(i).Cells(4).Value
                    End If

                Next
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rechecks every committed row of DataGridView1 as a coil, in address order: address, tag
    ''' name, type, then value.
    ''' </summary>
    Private Sub HataKontrolOutCoils()
        Dim err As Integer
        ' Any exception, such as comparing a cell holding no value, skips just that statement. The
        ' row can therefore end with only part of its checks applied.
        On Error Resume Next
        Dim SonSatir As Integer = 1
        Dim I As Integer
        ' Leaves out the uncommitted new row at the bottom. Three rows plus the new row give
        ' RowCount 4, so the loop runs 0 to 2.
        If DataGridView1.AllowUserToAddRows = True Then
            SonSatir = 2
        End If

        For I = 0 To DataGridView1.RowCount - SonSatir
            ' Cleared first so only messages from this pass remain.
            DataGridView1.Rows(I).Cells(0).ErrorText = String.Empty
            DataGridView1.Rows(I).Cells(1).ErrorText = String.Empty
            DataGridView1.Rows(I).Cells(2).ErrorText = String.Empty
            DataGridView1.Rows(I).Cells(3).ErrorText = String.Empty

            ' AddressControl leaves the normalized address in Ret_Sayi, which is written back
            ' before the range test. Coils accept 1 through 9999.
            If AddressControl(DataGridView1.Rows(I).Cells(0).Value) = True Then
                DataGridView1.Rows(I).Cells(0).Value = Ret_Sayi
                If Ret_Sayi > 0 And Ret_Sayi < 10000 Then
                    If SameAddressCheck(I) = False Then
                        DataGridView1.Rows(I).Cells(0).ErrorText = "Same Address Found!"
                    End If
                Else
                    DataGridView1.Rows(I).Cells(0).ErrorText = "Wrong Address!"
                End If
            Else
                DataGridView1.Rows(I).Cells(0).ErrorText = "Wrong Address!"
            End If

            ' A row with both name and type empty is filled as a Boolean tag with a generated name
            ' and the value False.
            If DataGridView1.Rows(I).Cells(1).Value = "" And DataGridView1.Rows(I).Cells(2).Value = "" Then
                DataGridView1.Rows(I).Cells(1).Value = TagNameBul()
                DataGridView1.Rows(I).Cells(2).Value = "Boolean"
                DataGridView1.Rows(I).Cells(3).Value = "False"
            End If

            ' A leading space counts as an empty name, so " A1" is rejected here.
            If DataGridView1.Rows(I).Cells(1).Value = "" Or Mid(DataGridView1.Rows(I).Cells(1).Value, 1, 1) = " " Then
                DataGridView1.Rows(I).Cells(1).ErrorText = "Tag Name Empty!"
            Else
                If karekter(DataGridView1.Rows(I).Cells(1).Value) = False Then
                    DataGridView1.Rows(I).Cells(1).ErrorText = "Illegal character!"
                Else

                    ' Each of the three duplicate scans stops at its first match and sets the same
                    ' message.
                    For err = 0 To DataGridView1.RowCount - SonSatir
                        If err <> I Then
                            If DataGridView1.Rows(I).Cells(1).Value = DataGridView1.Rows(err).Cells(1).Value Then
                                DataGridView1.Rows(I).Cells(1).ErrorText = "Same Tag name detection!"
                                Exit For
                            End If
                        End If
                    Next
                    ' DataGridView2 rows whose first cell equals the selected node text are
                    ' skipped, so this scan finds clashes only with tags of other areas. Same-area
                    ' clashes are caught by the loop above.
                    For err = 0 To DataGridView2.RowCount - 1
                        If TreeView1.SelectedNode.Text <> DataGridView2.Rows(err).Cells(0).Value Then
                            If DataGridView1.Rows(I).Cells(1).Value = DataGridView2.Rows(err).Cells(2).Value Then
                                DataGridView1.Rows(I).Cells(1).ErrorText = "Same Tag name detection!"
                                Exit For
                            End If
                        End If
                    Next
                    ' A name found in NotAvaTagName is reported as a duplicate.
                    For err = 0 To NotAvaTagName.Length - 1
                        If DataGridView1.Rows(I).Cells(1).Value = NotAvaTagName(err) Then
                            DataGridView1.Rows(I).Cells(1).ErrorText = "Same Tag name detection!"
                            Exit For
                        End If
                    Next
                End If
            End If
            ' A wrong type is only flagged; the cell's type is not changed.
            If DataGridView1.Rows(I).Cells(2).Value <> "Boolean" Then
                DataGridView1.Rows(I).Cells(2).ErrorText = "Wrong value type!"
            End If

            ' The value is always left as a Boolean form: accepted text becomes True or False, and
            ' anything else is reset to "False".
            If integer_kontrol("Boolean", DataGridView1.Rows(I).Cells(3).Value) = True Then
                DataGridView1.Rows(I).Cells(3).Value = Ret_Sayi
            Else
                DataGridView1.Rows(I).Cells(3).Value = "False"
            End If

        Next

    End Sub
    ''' <summary>
    ''' Runs the same checks as the coil routine, except that addresses must lie between 10001 and
    ''' 19999.
    ''' </summary>
    Private Sub HataKontrolInpContact()
        Dim err As Integer
        On Error Resume Next
        Dim SonSatir As Integer = 1
        Dim I As Integer
        If DataGridView1.AllowUserToAddRows = True Then
            SonSatir = 2
        End If


        For I = 0 To DataGridView1.RowCount - SonSatir
            DataGridView1.Rows(I).Cells(0).ErrorText = String.Empty
            DataGridView1.Rows(I).Cells(1).ErrorText = String.Empty
            DataGridView1.Rows(I).Cells(2).ErrorText = String.Empty
            DataGridView1.Rows(I).Cells(3).ErrorText = String.Empty

            If AddressControl(DataGridView1.Rows(I).Cells(0).Value) = True Then
                DataGridView1.Rows(I).Cells(0).Value = Ret_Sayi
                ' Both bounds are exclusive, so 10000 and 20000 are rejected.
                If Ret_Sayi > 10000 And Ret_Sayi < 20000 Then
                    If SameAddressCheck(I) = False Then
                        DataGridView1.Rows(I).Cells(0).ErrorText = "Same Address Found!"
                    End If
                Else
                    DataGridView1.Rows(I).Cells(0).ErrorText = "Wrong Address!"
                End If
            Else
                DataGridView1.Rows(I).Cells(0).ErrorText = "Wrong Address!"
            End If

            If DataGridView1.Rows(I).Cells(1).Value = "" And DataGridView1.Rows(I).Cells(2).Value = "" Then
                DataGridView1.Rows(I).Cells(1).Value = TagNameBul()
                DataGridView1.Rows(I).Cells(2).Value = "Boolean"
                DataGridView1.Rows(I).Cells(3).Value = "False"
            End If

            ' Unlike the coil routine, this check is not followed by an Else. The character and
            ' duplicate checks below still run, and a later message replaces "Tag Name Empty!".
            If DataGridView1.Rows(I).Cells(1).Value = "" Or Mid(DataGridView1.Rows(I).Cells(1).Value, 1, 1) = " " Then
                DataGridView1.Rows(I).Cells(1).ErrorText = "Tag Name Empty!"
            End If

            If karekter(DataGridView1.Rows(I).Cells(1).Value) = False Then
                DataGridView1.Rows(I).Cells(1).ErrorText = "Illegal character!"
            Else

                For err = 0 To DataGridView1.RowCount - SonSatir
                    If err <> I Then
                        If DataGridView1.Rows(I).Cells(1).Value = DataGridView1.Rows(err).Cells(1).Value Then
                            DataGridView1.Rows(I).Cells(1).ErrorText = "Same Tag name detection!"
                            Exit For
                        End If
                    End If
                Next
                For err = 0 To DataGridView2.RowCount - 1
                    If TreeView1.SelectedNode.Text <> DataGridView2.Rows(err).Cells(0).Value Then
                        If DataGridView1.Rows(I).Cells(1).Value = DataGridView2.Rows(err).Cells(2).Value Then
                            DataGridView1.Rows(I).Cells(1).ErrorText = "Same Tag name detection!"
                            Exit For
                        End If
                    End If
                Next
                For err = 0 To NotAvaTagName.Length - 1
                    If DataGridView1.Rows(I).Cells(1).Value = NotAvaTagName(err) Then
                        DataGridView1.Rows(I).Cells(1).ErrorText = "Same Tag name detection!"
                        Exit For
                    End If
                Next
            End If

            If DataGridView1.Rows(I).Cells(2).Value <> "Boolean" Then
                DataGridView1.Rows(I).Cells(2).ErrorText = "Wrong value type!"
            End If

            If integer_kontrol("Boolean", DataGridView1.Rows(I).Cells(3).Value) = True Then
                DataGridView1.Rows(I).Cells(3).Value = Ret_Sayi
            Else
                DataGridView1.Rows(I).Cells(3).Value = "False"
            End If
        Next
    End Sub
End Class
