' Helpers for a user control that validate names and typed values, format millisecond counts as
' time text, and load a group's rows into the editing grid. The Boolean-returning validators
' integer_kontrol and S5Time write their normalized text into the shared Ret_Sayi field, so a
' caller reads Ret_Sayi only after a True result. TimeOfDay and Time return their strings
' directly. Every time string joins its fields with the separator held in AyracTime. GroupGetir
' walks the same three-level TreeView that GroupNameKontrol checks, then fills DataGridView1 from
' DataGridView2.
Imports System.IO.Ports
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns True when isim may be used as a group name. A name is taken if it matches the name
    ''' part of any third-level node, meaning the text before the first apostrophe.
    ''' </summary>
    Function GroupNameKontrol(ByVal isim As String)
        Dim s() As String = Split(TreeView1.SelectedNode.Text, "'")
        ' Needs a selected node. A match with the selected node's own name returns True before the
        ' scan, so that node's current name is never reported as taken.
        If isim = s(0) Then
            Return True
        Else
            For t = 0 To TreeView1.Nodes.Count - 1
                For g = 0 To TreeView1.Nodes.Item(t).Nodes.Count - 1
                    ' Only third-level nodes are compared, so names on the first two levels never
                    ' block a group name.
                    For u = 0 To TreeView1.Nodes.Item(t).Nodes.Item(g).Nodes.Count - 1
                        s = Split(TreeView1.Nodes.Item(t).Nodes.Item(g).Nodes.Item(u).Text, "'")
                        If isim = s(0) Then
                            Return False
                        End If
                    Next
                Next
            Next
            Return True
        End If
    End Function
    ''' <summary>
    ''' Rejects empty text and any separator character, raising GenericErr_ with the first one found.
    ''' The apostrophe must be excluded because node text is split on it.
    ''' </summary>
    Function karekter(ByVal str As String)
        Dim i As Integer
        If str = "" Then
            Return False
        End If
        For i = 1 To str.Length
            If Mid(str, i, 1) = "," Then Exit For
            If Mid(str, i, 1) = "'" Then Exit For
            If Mid(str, i, 1) = "/" Then Exit For
            If Mid(str, i, 1) = "\" Then Exit For
            If Mid(str, i, 1) = Chr(2) Then Exit For
            If Mid(str, i, 1) = "¶" Then Exit For
        Next
        ' A completed For leaves i at Length + 1, which separates "no bad character" from an early
        ' exit. For "ab", i ends at 3 and the result is True; for "a/b", it stops at 2 and "/" is
        ' reported.
        If i > str.Length Then Return True
        str = Mid(str, i, 1) + " Illegal Character"
        RaiseEvent GenericErr_(Me, str)
        Return False
    End Function
    ''' <summary>
    ''' Checks textt against the type named by tip and returns True or False. On success the
    ''' normalized form is stored in Ret_Sayi.
    ''' </summary>
    Function integer_kontrol(ByVal tip As String, ByVal textt As String)
        Dim sayi As String, min As String
        If tip = "Date" Then
            Try
                Dim d As Date = CDate(textt)
                ' Both bounds are exclusive, so only years 1991 through 2167 are accepted.
                If d.Year > 1990 And d.Year < 2168 Then
                    Ret_Sayi = d.ToShortDateString
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        ElseIf tip = "Time Of Day" Then
            Try
                Dim t As Date = CDate(textt)
                ' Only milliseconds are zero-padded. For 7:05:09.042 this gives 7, 5 and 9.042
                ' joined by AyracTime.
                Ret_Sayi = CStr(t.Hour) & AyracTime & t.Minute & AyracTime & t.Second & "." & Mid(t.Millisecond.ToString("000"), 1, 3)
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            ' min and sayi are Strings that are read back through Val. A type name not matched
            ' below keeps the range 0 to 1.
            min = 0
            sayi = 1


            ' Empty text, or text ending in a space, "-" or "+", fails before any type-specific
            ' parse.
            If textt = "" Then Return False
            If Mid(textt, textt.Length, 1) = " " Then Return False
            If Mid(textt, textt.Length, 1) = "-" Then Return False
            If Mid(textt, textt.Length, 1) = "+" Then Return False


            ' Floatpoint skips the whole integer branch and continues to the single-precision
            ' check after it.
            If tip = "Floatpoint" Then
            Else
                If tip = "Boolean" Then
                    If IsNumeric(textt) Then
                        ' Any numeric text whose Val is 0 or 1 maps to False or True, so "1.0"
                        ' counts as True. Other numbers fall through to the word checks and fail.
                        If Val(textt) = 0 Then
                            Ret_Sayi = CStr(False)
                            Return True
                        End If
                        If Val(textt) = 1 Then
                            Ret_Sayi = CStr(True)
                            Return True
                        End If
                    End If
                    ' Only these exact casings are accepted, so text such as "tRue" returns False.
                    If textt = "false" Then textt = "False"
                    If textt = "FALSE" Then textt = "False"
                    If textt = "true" Then textt = "True"
                    If textt = "TRUE" Then textt = "True"
                    If textt = "False" Then
                        Ret_Sayi = CStr(False)
                        Return True
                    End If
                    If textt = "True" Then
                        Ret_Sayi = CStr(True)
                        Return True
                    End If
                    Return False
                End If
                If tip = "Bcd" Then
                    min = 0
                    sayi = 9999
                End If
                If tip = "Long Bcd" Then
                    min = 0
                    sayi = 99999999
                End If
                If tip = "Usigned int16" Then
                    min = 0
                    sayi = 65535
                End If
                If tip = "Signed int16" Then
                    min = -32768
                    sayi = 32767
                End If
                If tip = "Usigned int32" Then
                    min = 0
                    sayi = 4294967295
                End If
                If tip = "Signed int32" Then
                    min = -2147483648
                    sayi = 2147483647
                End If

                ' IsNumeric accepts exponents and decimals, so the loop then rejects "e", "E", ","
                ' and ".", letting only whole numbers pass. For Signed int16, "-40000" fails
                ' because -40000 is below -32768.
                If IsNumeric(textt) Then
                    For i = 1 To textt.Length
                        If Mid(textt, i, 1) = "e" Or Mid(textt, i, 1) = "E" Then Return False
                        If Mid(textt, i, 1) = "," Or Mid(textt, i, 1) = "." Then Return False
                    Next
                    If Val(textt) > Val(sayi) Then Return False
                    If Val(textt) < Val(min) Then Return False

                    ' The accepted text is stored exactly as typed, not reformatted.
                    Ret_Sayi = textt
                    Return True
                End If
                Return False
            End If

            ' Only Floatpoint reaches this point, because every other path above has already
            ' returned.
            If textt = "" Then Return False
            If Mid(textt, textt.Length, 1) = " " Then Return False
            If Mid(textt, textt.Length, 1) = "-" Then Return False
            If Mid(textt, textt.Length, 1) = "+" Then Return False

            If IsNumeric(textt) Then
                Try
                    ' The value is rendered back by CStr, so Ret_Sayi holds the Single's own text
                    ' rather than the typed form.
                    Dim f As Single = CSng(textt)
                    Ret_Sayi = CStr(f)
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Formats a millisecond count as hours, minutes, seconds and a fraction into Ret_Sayi.
    ''' Precision coarsens as the value grows. Each tier's cutoff is the last count whose rounding
    ''' stays below the next tier: 994 rounds to 990, but 995 would round to 1000.
    ''' </summary>
    Function S5Time(ByVal TotalMiliSec As UInt32)
        Try
            If TotalMiliSec > 9990000 Then Return False
            ' This tier rounds to 10 s. For 1,234,567: tt = 1,230,000, t1 = 0, t2 = CInt(20.5) =
            ' 20, t3 = 30, giving 0, 20, 30.0.
            If TotalMiliSec > 999499 Then
                Dim tt As Long = CLng(TotalMiliSec / 10000)
                tt = tt * 10000

                ' CInt rounds rather than truncates, so each field is stepped back by one if its
                ' rounded value overshoots the input.
                Dim t1 As Integer = CInt(TotalMiliSec / (60 * 60 * 1000))
                If t1 * 3600000 > TotalMiliSec Then t1 = t1 - 1
                Dim t2 As Integer = CInt((tt - (t1 * 3600000)) / 60000)
                If t2 * 60000 + t1 * 3600000 > TotalMiliSec Then t2 = t2 - 1
                Dim t3 As Integer = CInt((tt - (t2 * 60000) - t1 * 3600000) / 1000)
                If t3 > 59 Then t3 = 0 : t2 = t2 + 1
                If t2 > 59 Then t2 = 0 : t1 = t1 + 1
                Ret_Sayi = CStr(t1) & AyracTime & t2 & AyracTime & t3 & ".0"
                Return True
            End If

            ' This tier rounds to whole seconds with the hour fixed at 0. For 125,600: tt =
            ' 126,000, t2 = 2, t3 = 6, giving 0, 2, 6.0.
            If TotalMiliSec > 99949 Then
                Dim tt As Long = CLng(TotalMiliSec / 1000)
                tt = tt * 1000
                Ret_Sayi = "0" & AyracTime
                Dim t2 As Integer = CInt((TotalMiliSec) / 60000)
                If t2 * 60000 > TotalMiliSec Then t2 = t2 - 1
                Dim t3 As Integer = CInt((tt - (t2 * 60000)) / 1000)
                If t3 > 59 Then t3 = 0 : t2 = t2 + 1
                Ret_Sayi = Ret_Sayi & t2 & AyracTime & t3 & ".0"
                Return True
            End If

            ' This tier rounds to 100 ms. For 12,345: tt = 12,300, t3 = 12, and the remainder 300
            ' is appended, giving 0, 0, 12.300.
            If TotalMiliSec > 994 Then
                Dim tt As Long = CLng(TotalMiliSec / 100)
                tt = tt * 100
                Ret_Sayi = "0" & AyracTime
                Dim t2 As Integer = CInt((TotalMiliSec) / 60000)
                If t2 * 60000 > TotalMiliSec Then t2 = t2 - 1
                Dim t3 As Integer = CInt((tt - (t2 * 60000)) / 1000)
                If t3 * 1000 + t2 * 60000 > TotalMiliSec Then t3 = t3 - 1
                tt = tt - (t2 * 60000) - (t3 * 1000)
                ' A remainder over 900 is carried into the seconds, and below, full seconds are
                ' carried into the minutes.
                If tt > 900 Then tt = 0 : t3 = t3 + 1
                If t3 > 59 Then t3 = 0 : t2 = t2 + 1
                Ret_Sayi = Ret_Sayi & t2 & AyracTime & t3 & "." & tt
                Return True
            End If

            ' Counts up to 994 round to 10 ms. For 994, x = 990 and the text is 0, 0, 0.990.
            Dim x As Long = CLng(TotalMiliSec / 10)
            x = x * 10
            Ret_Sayi = "0" & AyracTime & "0" & AyracTime & "0." & x
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Splits a time of day in milliseconds into hours, minutes, seconds and milliseconds, and
    ''' returns the text directly.
    ''' </summary>
    Function TimeOfDay(ByVal TotalMiliSec As UInt32)
        Dim t1, t2, t3 As Byte
        ' Anything past 86,399,999, the last millisecond of a day, returns an all-zero time.
        If TotalMiliSec > 86399999 Then Return "0" & AyracTime & "0" & AyracTime & "0.0"
        t1 = CByte(TotalMiliSec / (60 * 60 * 1000))
        ' CByte rounds, so each field is corrected down. For 45,296,789: 12.58 rounds to 13 and
        ' drops to 12, 34.95 drops to 34, 56.79 drops to 56, and the remainder is 789.
        If t1 * 3600000 > TotalMiliSec Then t1 = t1 - 1
        t2 = CByte((TotalMiliSec - (t1 * 3600000)) / 60000)
        If t2 * 60000 + t1 * 3600000 > TotalMiliSec Then t2 = t2 - 1
        t3 = CByte((TotalMiliSec - (t2 * 60000) - t1 * 3600000) / 1000)
        If t3 * 1000 + t2 * 60000 + t1 * 3600000 > TotalMiliSec Then t3 = t3 - 1
        Dim tt As Int16 = CShort(TotalMiliSec - (t3 * 1000) - (t2 * 60000) - t1 * 3600000)
        ' The millisecond part is not padded, so 5 ms appears as ".5".
        Return CStr(t1) & AyracTime & t2 & AyracTime & t3 & "." & CInt(tt)
    End Function
    ''' <summary>
    ''' Formats a signed duration as days, hours, minutes, seconds and milliseconds, with a leading
    ''' "-" for negative input.
    ''' </summary>
    Function Time(ByVal TotalMiliSec As Int32)
        Dim T1, T2, T3, T4 As Byte, sign As Boolean
        ' The sign is kept aside and the fields are computed on the magnitude. For -90,061,001
        ' this gives -1, 1, 1, 1.1.
        If TotalMiliSec < 0 Then TotalMiliSec = TotalMiliSec * -1 : sign = True
        T1 = CByte(TotalMiliSec / (24 * 60 * 60 * 1000))
        If T1 * 86400000 > TotalMiliSec Then T1 = T1 - 1
        T2 = CByte((TotalMiliSec - (T1 * 86400000)) / (60 * 60 * 1000))
        If T2 * 3600000 + T1 * 86400000 > TotalMiliSec Then T2 = T2 - 1
        T3 = CByte((TotalMiliSec - (T2 * 3600000) - T1 * 86400000) / 60000)
        If T3 * 60000 + T2 * 3600000 + T1 * 86400000 > TotalMiliSec Then T3 = T3 - 1
        T4 = CByte((TotalMiliSec - (T3 * 60000) - (T2 * 3600000) - T1 * 86400000) / 1000)
        If T4 * 1000 + T3 * 60000 + T2 * 3600000 + T1 * 86400000 > TotalMiliSec Then T4 = T4 - 1
        Dim T5 As Int16 = CInt(TotalMiliSec - (T4 * 1000) - (T3 * 60000) - (T2 * 3600000) - T1 * 86400000)
        If sign = False Then
            Return CStr(T1) & AyracTime & CStr(T2) & AyracTime & CStr(T3) & AyracTime & CStr(T4) & "." & CInt(T5)
        Else
            Return "-" & CStr(T1) & AyracTime & CStr(T2) & AyracTime & CStr(T3) & AyracTime & CStr(T4) & "." & CInt(T5)
        End If

    End Function
    ''' <summary>
    ''' Appends to DataGridView1 every DataGridView2 row that belongs to GroupName, then hands off
    ''' to a follow-up step.
    ''' </summary>
    Private Sub GroupGetir(ByVal GroupName As String)
        Dim s() As String = Split(GroupName, "'")
        Dim baslangic As Integer
        Dim FGroupName As String
        ' The station is found as in GroupGotur, so the rows shown are the rows it puts back.
        For Kk = 0 To TreeView1.Nodes.Count - 1
            For Jj = 0 To TreeView1.Nodes(Kk).Nodes.Count - 1
                For Ll = 0 To TreeView1.Nodes(Kk).Nodes(Jj).Nodes.Count - 1
                    ' The full node text must match, and if several nodes match, the last one
                    ' found sets FGroupName.
                    If GroupName = TreeView1.Nodes(Kk).Nodes(Jj).Nodes(Ll).Text Then FGroupName = TreeView1.Nodes(Kk).Nodes(Jj).Text
                Next
            Next
        Next
        ' With AllowUserToAddRows on, the empty new-row placeholder stays last, so the added row
        ' sits second from the end.
        If DataGridView1.AllowUserToAddRows = False Then
            baslangic = 1
        Else
            baslangic = 2
        End If
        For i = 0 To DataGridView2.RowCount - 1
            ' A row belongs to the group when column 1 matches the group name up to the first
            ' apostrophe and column 0 its station. Columns 3 to 7 of DataGridView2 map to columns 0 to 4 here.
            If s(0) = DataGridView2.Rows(i).Cells(1).Value AndAlso FGroupName = DataGridView2.Rows(i).Cells(0).Value Then
                DataGridView1.Rows.Add()
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(0).Value = DataGridView2.Rows(i).Cells(3).Value
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(1).Value = DataGridView2.Rows(i).Cells(4).Value
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(2).Value = DataGridView2.Rows(i).Cells(5).Value
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(3).Value = DataGridView2.Rows(i).Cells(6).Value
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(4).Value = DataGridView2.Rows(i).Cells(7).Value

                ' ErrorText is copied for columns 0, 1, 2 and 4.
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(0).ErrorText = DataGridView2.Rows(i).Cells(3).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(1).ErrorText = DataGridView2.Rows(i).Cells(4).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(2).ErrorText = DataGridView2.Rows(i).Cells(5).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - baslangic).Cells(4).ErrorText = DataGridView2.Rows(i).Cells(7).ErrorText
            End If
        Next

        ' Which follow-up runs depends only on whether the Connect control is enabled.
        If Connect.Enabled = False Then
            SenkronYap()
        Else
            HataKontrol()
        End If
    End Sub
End Class
