' Validates the tag grid, handles the project's New, Open, Save and Save As buttons, and writes
' the project to a text file whose fields are separated by ¶. HataKontrol has two modes. While
' Connect is enabled it re-checks every row of DataGridView1: address, name, type, initial value
' and write value. Otherwise, when col is 4, it checks the one edited write value, copies it to
' the matching DataGridView2 row and reserves a write slot in YazVar/YazRowNo. Kaydet writes a
' header of flags, then the tree nodes, then one Tag line per DataGridView2 row, and
' GetStreamReader picks the encoding for reading FileName_ back.
Imports System.IO.Ports
Imports System.Text
Imports System.Security.Cryptography
Imports System.TimeSpan
Imports System.IO
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl

    Private Sub HataKontrol()
        ' Any runtime error before the per-row loop, such as TreeView1 having no selected node,
        ' jumps to Cik and ends the sub without changes.
        On Error GoTo Cik
        TagCount.Text = DataGridView2.RowCount
        Dim Liste1 As ArrayList
        Dim Varmiz As String
        Dim N As Integer
        Dim i As Integer
        Dim B As Integer
        Dim BAdr As String
        Dim Deger_ As String
        ' Varmiz keeps the selected node text up to the first apostrophe; it is compared later
        ' with column 1 of DataGridView2 rows.
        Dim Varmi() As String = Split(TreeView1.SelectedNode.Text, "'")
        Varmiz = Varmi(0)
        If Connect.Enabled = True Then
            B = 1
            ' When the placeholder new row is shown, B=2 stops the loops at RowCount-2 so that
            ' empty row is not checked.
            If DataGridView1.AllowUserToAddRows = True Then B = 2
            Dim Varmi2 As String()
            Dim Liste As New ArrayList
            ' Liste is a snapshot of names taken before any row is changed, so names filled in by
            ' TagNameBul during this pass are not in it.
            For i = 0 To DataGridView1.RowCount - B
                Liste.Add(DataGridView1.Rows(i).Cells(1).Value)
            Next
            Liste1 = New ArrayList
            For i = 0 To DataGridView2.RowCount - 1
                Liste1.Add(DataGridView2.Rows(i).Cells(4).Value)
            Next
            For i = 0 To DataGridView1.RowCount - B
                Deger_ = ""
                DataGridView1.Rows(i).Cells(0).ErrorText = String.Empty
                DataGridView1.Rows(i).Cells(1).ErrorText = String.Empty
                DataGridView1.Rows(i).Cells(2).ErrorText = String.Empty
                DataGridView1.Rows(i).Cells(4).ErrorText = String.Empty
                ' Inside the loop, errors jump to Dongu_Devam, so an address that cannot be split
                ' or compared marks only this row as wrong instead of ending the sub.
                On Error GoTo Dongu_Devam
                BAdr = Me.DataGridView1.Rows(i).Cells(0).Value '  таблицы проверка адрес
                ' An empty address, or one starting with a space, is wrong.
                If BAdr = "" Or Mid(BAdr, 1, 1) = " " Then GoTo Dongu_Devam
                ' Uppercases the address one character at a time through Mid statement assignment.
                For N = 1 To BAdr.Length
                    Mid(BAdr, N, 1) = Mid(BAdr, N, 1).ToUpper
                Next
                ' The second character chooses the kind: D gives Deger_ 3, W gives Deger_ 2, and
                ' anything else is treated as a bit address with Deger_ 1. Example: "xd10" becomes
                ' "XD10", then "XD 10", splits into "XD" and "10", passes 10 ≤ 996, and is valid.
                If Mid(BAdr, 2, 1) = "D" Then ' таблицу адресов обработка ошибок адрес
                    ' Inserts a space after the two-letter prefix, so "DD100" becomes "DD 100"
                    ' before splitting.
                    If Mid(BAdr, 3, 1) <> " " Then BAdr = Mid(BAdr, 1, 2) & " " & Mid(BAdr, 3, BAdr.Length)
                    Deger_ = 3
                    Varmi = Split(BAdr, " ")
                    If Not Varmi.Length = 2 Then GoTo Dongu_Devam
                    If Not IsNumeric(Varmi(1)) Then GoTo Dongu_Devam
                    If Varmi(1) < 0 Then GoTo Dongu_Devam
                    ' The D-kind upper limits sit two below the W-kind limits (996 against 998),
                    ' except for F (30714 against 30715).
                    If BAdr.StartsWith("X") Then If Varmi(1) > 996 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("Y") Then If Varmi(1) > 996 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("R") Then If Varmi(1) > 996 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("D") Then If Varmi(1) > 99996 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("S") Then If Varmi(1) > 9996 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("E") Then If Varmi(1) > 9996 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("F") Then If Varmi(1) > 30714 Then GoTo Dongu_Devam
                    If Not BAdr.StartsWith("X") And Not BAdr.StartsWith("Y") And Not BAdr.StartsWith("R") And Not BAdr.StartsWith("D") And Not BAdr.StartsWith("S") And _
                      Not BAdr.StartsWith("E") And Not BAdr.StartsWith("F") Then GoTo Dongu_Devam
                    ' A number with a decimal point is rejected here, because word and double-word
                    ' addresses take no bit part.
                    Varmi2 = Split(Varmi(1), ".")
                    If Varmi2.Length > 1 Then GoTo Dongu_Devam
                ElseIf Mid(BAdr, 2, 1) = "W" Then ' таблицу адресов обработка ошибок адрес
                    If Mid(BAdr, 3, 1) <> " " Then BAdr = Mid(BAdr, 1, 2) & " " & Mid(BAdr, 3, BAdr.Length)
                    Deger_ = 2
                    Varmi = Split(BAdr, " ")
                    If Not Varmi.Length = 2 Then GoTo Dongu_Devam
                    If Not IsNumeric(Varmi(1)) Then GoTo Dongu_Devam
                    If Varmi(1) < 0 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("X") Then If Varmi(1) > 998 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("Y") Then If Varmi(1) > 998 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("R") Then If Varmi(1) > 998 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("D") Then If Varmi(1) > 99998 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("S") Then If Varmi(1) > 9998 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("E") Then If Varmi(1) > 9998 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("F") Then If Varmi(1) > 30715 Then GoTo Dongu_Devam
                    If Not BAdr.StartsWith("X") And Not BAdr.StartsWith("Y") And Not BAdr.StartsWith("R") And Not BAdr.StartsWith("D") And Not BAdr.StartsWith("S") And _
                     Not BAdr.StartsWith("E") And Not BAdr.StartsWith("F") Then GoTo Dongu_Devam
                    Varmi2 = Split(Varmi(1), ".")
                    If Varmi2.Length > 1 Then GoTo Dongu_Devam
                Else
                    ' Bit addresses take a one-letter prefix. Example: "r10.3" becomes "R 10.3",
                    ' and "10.3" splits into "10" and "3". R allows 10 ≤ 999 and requires a bit
                    ' part of 0 to 15, so the address is valid.
                    If Mid(BAdr, 2, 1) <> " " Then BAdr = Mid(BAdr, 1, 1) & " " & Mid(BAdr, 2, BAdr.Length)
                    Varmi = Split(BAdr, " ")
                    If Not Varmi.Length = 2 Then GoTo Dongu_Devam
                    Varmi2 = Split(Varmi(1), ".")
                    If Not IsNumeric(Varmi2(0)) Then GoTo Dongu_Devam
                    If Varmi2(0) < 0 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("X") Then If Varmi2(0) > 999 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("Y") Then If Varmi2(0) > 999 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("R") Then If Varmi2(0) > 999 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("T") Then If Varmi2(0) > 9999 Then GoTo Dongu_Devam
                    If BAdr.StartsWith("C") Then If Varmi2(0) > 9999 Then GoTo Dongu_Devam
                    If Not BAdr.StartsWith("X") And Not BAdr.StartsWith("Y") And Not BAdr.StartsWith("R") And Not BAdr.StartsWith("T") And Not BAdr.StartsWith("C") Then GoTo Dongu_Devam
                    Deger_ = 1

                    ' T and C take no bit part, so "T5" passes only as "T 5" with a single number
                    ' part.
                    If BAdr.StartsWith("T") Or BAdr.StartsWith("C") Then
                        If Not Varmi2.Length = 1 Then GoTo Dongu_Devam
                    Else
                        If Not Varmi2.Length = 2 Then GoTo Dongu_Devam
                        If Not IsNumeric(Varmi2(1)) Then GoTo Dongu_Devam
                        If Varmi2(1) < 0 Then GoTo Dongu_Devam
                        If Varmi2(1) > 15 Then GoTo Dongu_Devam
                    End If
                End If

                ' Writes the normalised, uppercased and spaced address back into the cell.
                DataGridView1.Rows(i).Cells(0).Value = BAdr

                GoTo Dongu_Devam_1
' Reached by an address failure; it marks the cell and skips the name, type and value checks for
' this row.
Dongu_Devam:
                DataGridView1.Rows(i).Cells(0).ErrorText = "Wrong Adress!"
                Continue For

Dongu_Devam_1:
                ' From here, runtime errors land on Dongu_Devam_3 and mark the type cell.
                On Error GoTo Dongu_Devam_3
                ' Only when both name and type are empty does the row get a name from TagNameBul
                ' and a default type chosen by Deger_.
                If DataGridView1.Rows(i).Cells(1).Value = "" And DataGridView1.Rows(i).Cells(2).Value = "" Then
                    DataGridView1.Rows(i).Cells(1).Value = TagNameBul()
                    If Deger_ = 1 Then
                        DataGridView1.Rows(i).Cells(2).Value = "Boolean"
                    ElseIf Deger_ = 2 Then
                        DataGridView1.Rows(i).Cells(2).Value = "Usigned int16"
                    ElseIf Deger_ = 3 Then
                        DataGridView1.Rows(i).Cells(2).Value = "Usigned int32"
                    End If
                End If
                ' A name that is empty or starts with a space is flagged.
                If DataGridView1.Rows(i).Cells(1).Value = "" Or Mid(DataGridView1.Rows(i).Cells(1).Value, 1, 1) = " " Then DataGridView1.Rows(i).Cells(1).ErrorText = "Tag Name Empty!"
                If karekter(DataGridView1.Rows(i).Cells(1).Value) = False Then DataGridView1.Rows(i).Cells(1).ErrorText = "Illegal character!"

                ' IndexOf returns the first match, so the first row with a given name has N = i
                ' and passes, and only later copies get the error.
                N = Liste.IndexOf(DataGridView1.Rows(i).Cells(1).Value) 'таблицы одной записи поиск имени
                If N > -1 Then
                    If Not i = N Then
                        DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                    End If
                End If
                ' When SelectNode is 2, a name found in DataGridView2 column 4 clashes unless that
                ' row's column 1 equals Varmiz.
                If SelectNode = 2 Then
                    N = Liste1.IndexOf(DataGridView1.Rows(i).Cells(1).Value)
                    If N > -1 Then
                        If Varmiz <> DataGridView2.Rows(N).Cells(1).Value Then DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"
                    End If
                End If
                ' Names listed in NotAvaTagName are rejected as well.
                N = Array.IndexOf(NotAvaTagName, DataGridView1.Rows(i).Cells(1).Value)
                If N > -1 Then DataGridView1.Rows(i).Cells(1).ErrorText = "Same Tag name detection!"

                BAdr = DataGridView1.Rows(i).Cells(2).Value
                ' The empty branches are the accepted pairs of address kind and type; every other
                ' pair falls into Else.
                If Deger_ = 1 AndAlso BAdr = "Boolean" Then
                ElseIf Deger_ = 2 AndAlso (BAdr = "Usigned int16" Or BAdr = "Signed int16" Or BAdr = "Bcd" Or BAdr = "Date") Then
                ElseIf Deger_ = 3 AndAlso (BAdr = "Usigned int32" Or BAdr = "Signed int32" Or BAdr = "Long Bcd" Or BAdr = "Floatpoint" Or BAdr = "Time Of Day") Then
                Else
Dongu_Devam_3:
                    DataGridView1.Rows(i).Cells(2).ErrorText = "Wrong value type!"
                    GoTo Dongu_Devam_4
                End If
                ' When integer_kontrol rejects the initial value in column 3, a default for the
                ' type is written; when it accepts, the value is taken from Ret_Sayi.
                If integer_kontrol(BAdr, DataGridView1.Rows(i).Cells(3).Value) = False Then
                    If BAdr = "Boolean" Then
                        DataGridView1.Rows(i).Cells(3).Value = False
                    ElseIf BAdr = "Floatpoint" Then
                        DataGridView1.Rows(i).Cells(3).Value = "0" & Ayrac & "0"
                    ElseIf BAdr = "Time Of Day" Then
                        DataGridView1.Rows(i).Cells(3).Value = "0" & AyracTime & "0" & AyracTime & "0.0"
                    ElseIf BAdr = "Date" Then
                        DataGridView1.Rows(i).Cells(3).Value = Now.ToShortDateString
                    Else
                        DataGridView1.Rows(i).Cells(3).Value = 0
                    End If
                Else
                    DataGridView1.Rows(i).Cells(3).Value = Ret_Sayi
                End If
' An empty write value passes, and a lone space jumps straight on. Every path then reaches
' Dongu_Devam_5, so column 4 ends up empty and only its ErrorText stays.
Dongu_Devam_4:
                If DataGridView1.Rows(i).Cells(4).Value = "" Then
                ElseIf DataGridView1.Rows(i).Cells(4).Value = " " Then
                    GoTo Dongu_Devam_5
                ElseIf integer_kontrol(DataGridView1.Rows(i).Cells(2).Value, DataGridView1.Rows(i).Cells(4).Value) = True Then
                    DataGridView1.Rows(i).Cells(4).Value = Ret_Sayi
                    N = 1
                Else
                    DataGridView1.Rows(i).Cells(4).ErrorText = "Wrong Value!"
                End If
Dongu_Devam_5:
                DataGridView1.Rows(i).Cells(4).Value = ""
            Next
            Exit Sub
        End If
        ' Single-cell mode: row and col name the edited cell, and only edits to column 4 are
        ' handled.
        If col = 4 Then
            DataGridView1.Rows(row).Cells(4).ErrorText = String.Empty
            If DataGridView1.Rows(row).Cells(4).Value = "" Or Mid(DataGridView1.Rows(row).Cells(4).Value, 1, 1) = " " Then
                DataGridView1.Rows(row).Cells(4).Value = ""
            ElseIf integer_kontrol(DataGridView1.Rows(row).Cells(2).Value, DataGridView1.Rows(row).Cells(4).Value) = True Then
                DataGridView1.Rows(row).Cells(4).Value = Ret_Sayi
                ' N = 1 marks that a checked value is present and should be queued for writing
                ' below.
                N = 1
            Else
                DataGridView1.Rows(row).Cells(4).ErrorText = "Wrong Value!"
            End If

            ' Finds the DataGridView2 row whose column 4 holds this row's name. When its address
            ' starts with X, T or C, the value is cleared and nothing is queued.
            For i = 0 To DataGridView2.RowCount - 1 ' таблица верификации с помощью ввода
                If DataGridView2.Rows(i).Cells(4).Value = DataGridView1.Rows(row).Cells(1).Value Then
                    If DataGridView2.Rows(i).Cells(3).Value.ToString.StartsWith("X") Then DataGridView1.Rows(row).Cells(4).Value = "" : Exit For
                    If DataGridView2.Rows(i).Cells(3).Value.ToString.StartsWith("T") Then DataGridView1.Rows(row).Cells(4).Value = "" : Exit For
                    If DataGridView2.Rows(i).Cells(3).Value.ToString.StartsWith("C") Then DataGridView1.Rows(row).Cells(4).Value = "" : Exit For
                    If N = 1 Then
                        ' Takes the first free YazVar slot from YazSıra up to the second-last slot
                        ' and resets PollSyc_ to PollTime. It records the row index only if
                        ' YazRowNo does not already hold it, and stops at that first free slot
                        ' either way.
                        For B = YazSıra To YazVar.Length - 2
                            If YazVar(B) = False Then
                                PollSyc_ = PollTime
                                If Array.IndexOf(YazRowNo, i) = -1 Then
                                    YazRowNo(B) = i
                                    YazVar(B) = True

                                End If
                                Exit For
                            End If
                        Next
                    End If
                    ' Column 7 of DataGridView2 receives the value and its error text, including
                    ' an empty value after a rejection.
                    DataGridView2.Rows(i).Cells(7).Value = DataGridView1.Rows(row).Cells(4).Value
                    DataGridView2.Rows(i).Cells(7).ErrorText = DataGridView1.Rows(row).Cells(4).ErrorText
                    Exit For
                End If
            Next
        End If
Cik:
    End Sub


    Private Sub SaveAs_Click(sender As Object, e As EventArgs) Handles SaveAs.Click
        If TreeView1.Nodes.Count = 0 Then
            RaiseEvent GenericErr_(Me, "Project is empty!")
            Exit Sub
        End If
        ' FileName_ changes only when the dialog returns OK, and Kaydet then writes to the new
        ' path.
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Me.FileName_ = SaveFileDialog1.FileName
        Kaydet()
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        If TreeView1.Nodes.Count = 0 Then
            RaiseEvent GenericErr_(Me, "Project is empty!")
            Exit Sub
        End If
        ' Without a file name yet, Save goes through Save As so the user picks a path.
        If FileName_ = "" Then
            SaveAs.PerformClick()
        Else
            Kaydet()
        End If
    End Sub

    Private Sub NewButton_Click(sender As Object, e As EventArgs) Handles NewButton.Click
        NewButtonYrd()
    End Sub

    ''' <summary>
    ''' Resets the control to an empty project and turns off adding and deleting rows in
    ''' DataGridView1 until something turns them on again.
    ''' </summary>
    Private Sub NewButtonYrd()

        DataGridView1.Rows.Clear()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView2.Rows.Clear()

        TreeView1.Nodes.Clear()

        Me.FileName_ = ""
    End Sub
    Private Sub OpenButton_Click(sender As Object, e As EventArgs) Handles OpenButton.Click
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        TreeView1.Nodes.Clear()
        Me.FileName_ = ""
        ' FileName_ must be set before KayitGetir runs, since the file is read from that path.
        Me.FileName_ = OpenFileDialog1.FileName
        KayitGetir()
    End Sub

    Private Sub Kaydet()
        Dim yaz As System.IO.StreamWriter = Nothing
        Dim Satir As String
        Try
            ' GroupGotur runs with the selected node's text before any grid data is written.
            If SelectNode = 2 Then GroupGotur(TreeView1.SelectedNode.Text)
            ' Passing False overwrites any existing file instead of appending to it.
            yaz = My.Computer.FileSystem.OpenTextFileWriter(FileName_, False)
            ' The header is "D¶" followed by six 0/1 flags, each ending in ¶; for example, every
            ' flag on except GroupMenuEnb gives "D¶1¶1¶1¶1¶0¶1¶".
            Satir = "D¶"
            If Not NewButton.Visible Then Satir &= "0¶" Else Satir &= "1¶"
            If Not Connect.Visible Then Satir &= "0¶" Else Satir &= "1¶"
            If Not ToolStrip1.Visible Then Satir &= "0¶" Else Satir &= "1¶"
            If Not StatusStrip1.Visible Then Satir &= "0¶" Else Satir &= "1¶"
            If Not GroupMenuEnb Then Satir &= "0¶" Else Satir &= "1¶"
            If Not DataGridMenuEnb Then Satir &= "0¶" Else Satir &= "1¶"
            yaz.WriteLine(Satir)
            Dim N1, N2, N3 As Integer
            ' Writes the tree depth-first with the prefixes A, B and C for levels one to three;
            ' nodes deeper than three levels are not written.
            For N1 = 0 To TreeView1.Nodes.Count - 1
                Satir = "A¶" & TreeView1.Nodes(N1).Text
                yaz.WriteLine(Satir)
                For N2 = 0 To TreeView1.Nodes(N1).Nodes.Count - 1
                    Satir = "B¶" & TreeView1.Nodes(N1).Nodes(N2).Text
                    yaz.WriteLine(Satir)
                    For N3 = 0 To TreeView1.Nodes(N1).Nodes(N2).Nodes.Count - 1
                        Satir = "C¶" & TreeView1.Nodes(N1).Nodes(N2).Nodes(N3).Text
                        yaz.WriteLine(Satir)
                    Next
                Next
            Next
            For N1 = 0 To DataGridView2.RowCount - 1
                ' Each Tag line holds "Tag" followed by cells 0 to 7 of the row, separated by ¶.
                Satir = "Tag¶" & DataGridView2.Rows(N1).Cells(0).Value & "¶" & DataGridView2.Rows(N1).Cells(1).Value & "¶" & DataGridView2.Rows(N1).Cells(2).Value & "¶" & DataGridView2.Rows(N1).Cells(3).Value & "¶"
                Satir &= DataGridView2.Rows(N1).Cells(4).Value & "¶" & DataGridView2.Rows(N1).Cells(5).Value & "¶" & DataGridView2.Rows(N1).Cells(6).Value & "¶" & DataGridView2.Rows(N1).Cells(7).Value
                yaz.WriteLine(Satir)
            Next
            yaz.Close()
        Catch ex As Exception
            ' On failure the writer is closed if it was opened, errors from Close are ignored, and
            ' the message is reported through GenericErr_.
            If yaz IsNot Nothing Then
                Try
                    yaz.Close()
                Catch
                End Try
            End If
            RaiseEvent GenericErr_(Me, "File Save Error:" & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Reads the first line to choose the encoding and returns a newly opened reader on FileName_,
    ''' which the caller must close. With no As clause, the return type is Object.
    ''' </summary>
    Public Function GetStreamReader()
        On Error GoTo Cik
        Dim oku As System.IO.StreamReader
        Dim Oku_ As String
        oku = My.Computer.FileSystem.OpenTextFileReader(FileName_)
        Oku_ = oku.ReadLine
        Dim Varmi() As String = Split(Oku_, "¶")
        oku.Close()
        ' A first line that splits on ¶ shows the file reads correctly with the default detection,
        ' UTF-8 as StreamWriter writes it. Otherwise, or after an error, the file is reopened with
        ' the system ANSI code page.
        If Varmi.Length > 1 Then
            Return My.Computer.FileSystem.OpenTextFileReader(FileName_)
        Else
Cik:
            Return My.Computer.FileSystem.OpenTextFileReader(FileName_, System.Text.Encoding.Default)
        End If
    End Function
End Class
