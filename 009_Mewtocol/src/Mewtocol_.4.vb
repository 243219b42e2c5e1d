' Builds read commands for a serial PLC link from a grid of tag rows, and handles the connect
' buttons, port settings and serial input. QueryYap sizes each row by its data type. It then
' groups rows that share station and column 1, sit in one memory area at adjacent addresses and
' fit that area's size limit. For each group it writes one command, with checksum and carriage
' return, into the group's first row. IlkSatır fills the shared Query character array with the
' header and area code for a group's first row and returns its start address. QueryYap must call
' it before building that group's text, because the command is read back from Query.
Imports System.IO.Ports
Imports System.Threading
Partial Public Class Mewtocol_
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Column 9 holds a size. The first pass writes bytes per type, and after grouping the first
    ''' row of each group gets the group's total. Column 8 gets the finished command on those rows
    ''' only.
    ''' </summary>
    Sub QueryYap()
        Dim word_list_index, i_word, baslangic_word_byte_adres As Integer
        Dim temp_query As String
        Dim toplam_uzunluk As Integer = 0
        Dim yeni_satır_index As Integer = 0
        For satır = 0 To DataGridView2.RowCount - 1
            ' Boolean rows get size 0 here, because their bytes are added while grouping, once per
            ' word they touch. Each one is also appended to bit_word_list with its address and a
            ' value of 0.
            If DataGridView2.Rows(satır).Cells(5).Value = "Boolean" Then
                DataGridView2.Rows(satır).Cells(9).Value = 0
                bit_word_list(word_list_index) = DataGridView2.Rows(satır).Cells(3).Value
                bit_word_val(word_list_index) = 0
                word_list_index += 1
            End If
            If DataGridView2.Rows(satır).Cells(5).Value = "Usigned int16" Then DataGridView2.Rows(satır).Cells(9).Value = 2
            If DataGridView2.Rows(satır).Cells(5).Value = "Signed int16" Then DataGridView2.Rows(satır).Cells(9).Value = 2
            If DataGridView2.Rows(satır).Cells(5).Value = "Bcd" Then DataGridView2.Rows(satır).Cells(9).Value = 2
            If DataGridView2.Rows(satır).Cells(5).Value = "Usigned int32" Then DataGridView2.Rows(satır).Cells(9).Value = 4
            If DataGridView2.Rows(satır).Cells(5).Value = "Signed int32" Then DataGridView2.Rows(satır).Cells(9).Value = 4
            If DataGridView2.Rows(satır).Cells(5).Value = "Long Bcd" Then DataGridView2.Rows(satır).Cells(9).Value = 4
            If DataGridView2.Rows(satır).Cells(5).Value = "Floatpoint" Then DataGridView2.Rows(satır).Cells(9).Value = 4
            If DataGridView2.Rows(satır).Cells(5).Value = "Time Of Day" Then DataGridView2.Rows(satır).Cells(9).Value = 4
            If DataGridView2.Rows(satır).Cells(5).Value = "Date" Then DataGridView2.Rows(satır).Cells(9).Value = 2
        Next
        ' Sets Query for row 0's area and gives the first group's start address before grouping
        ' begins.
        baslangic_word_byte_adres = IlkSatır(0)
        For satır = 0 To (DataGridView2.RowCount - 1)
            DataGridView2.Rows(satır).Cells(8).Value = ""
            ' True only on the last row, which always closes the group. A Boolean there is sized
            ' as one word (2 bytes) so the range covers it, or as one contact of T and C.
            If (DataGridView2.RowCount - 1) <= satır Then
                If DataGridView2.Rows(satır).Cells(9).Value = 0 Then
                    toplam_uzunluk += If(DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("T") Or DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("C"), 1, 2)
                Else
                    toplam_uzunluk = DataGridView2.Rows(satır).Cells(9).Value + toplam_uzunluk
                End If
            Else
                ' toplam_uzunluk is the running size of the open group, in bytes for word areas
                ' and in contacts for T and C.
                toplam_uzunluk = DataGridView2.Rows(satır).Cells(9).Value + toplam_uzunluk
                ' A change of column 0 (station) or column 1 from the group's first row closes the
                ' group at this row.
                If DataGridView2.Rows(yeni_satır_index).Cells(0).Value <> DataGridView2.Rows(satır + 1).Cells(0).Value Then
                    If DataGridView2.Rows(satır).Cells(9).Value = 0 Then toplam_uzunluk += If(DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("T") Or DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("C"), 1, 2)
                    GoTo yenileştir
                End If
                If DataGridView2.Rows(yeni_satır_index).Cells(1).Value <> DataGridView2.Rows(satır + 1).Cells(1).Value Then
                    If DataGridView2.Rows(satır).Cells(9).Value = 0 Then toplam_uzunluk += If(DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("T") Or DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("C"), 1, 2)
                    GoTo yenileştir
                End If
                ' Addresses look like "D 100" or "R 10.05". The part before the dot is the word,
                ' so a row with no dot is a word value and a row with a dot is one bit.
                Dim temp_txt As String() = Split(DataGridView2.Rows(satır).Cells(3).Value, " ") 'Bölgeyi alalım, örnek: D100
                Dim temp_adres As String() = Split(temp_txt(1), ".") ' ".00" kısmından kurtarıyapım
                temp_txt = Split(DataGridView2.Rows(satır + 1).Cells(3).Value, " ")
                Dim temp_adres1 As String() = Split(temp_txt(1), ".")
                ' For a word row, the next row must follow directly: one contact on for T and C,
                ' one word on for a 2-byte value, two words on for a 4-byte value. For example, an
                ' int32 at D 100 is followed only by D 102.
                If temp_adres.Length = 1 Then 'ilk kelime bit ya da byte değil kelimediğerinde olacak.
                    If DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("T") Or DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("C") Then
                        toplam_uzunluk += 1
                        If Mid(DataGridView2.Rows(satır).Cells(3).Value, 1, 1) <> Mid(DataGridView2.Rows(satır + 1).Cells(3).Value, 1, 1) Then GoTo yenileştir
                        If temp_adres(0) + 1 <> temp_adres1(0) Then GoTo yenileştir
                    Else
                        If DataGridView2.Rows(satır).Cells(9).Value = 2 Then
                            If temp_adres(0) + 1 <> temp_adres1(0) Then GoTo yenileştir
                        Else
                            If temp_adres(0) + 2 <> temp_adres1(0) Then GoTo yenileştir
                        End If
                    End If
                ElseIf temp_adres1.Length = 1 Then ' bu da son kelimysse
                    ' The current bit's word ends here because the next row is a whole word, so
                    ' its 2 bytes are added and the next word must come right after it.
                    toplam_uzunluk += 2
                    If temp_adres(0) + 1 <> temp_adres1(0) Then GoTo yenileştir
                Else
                    ' Both rows are bits, and a bit word's 2 bytes are counted only when the next
                    ' bit leaves it. So R 10.00 to R 10.05 adds nothing, while R 10.05 to R 11.00
                    ' adds 2.
                    If Mid(DataGridView2.Rows(satır).Cells(3).Value, 1, 1) <> Mid(DataGridView2.Rows(satır + 1).Cells(3).Value, 1, 1) Then
                        toplam_uzunluk += 2
                        GoTo yenileştir
                    End If
                    If temp_adres(0) <> temp_adres1(0) Then
                        toplam_uzunluk += 2
                        If temp_adres(0) + 1 <> temp_adres1(0) Then GoTo yenileştir
                    End If
                End If
                ' Before taking in the next row, the group plus that row's size must stay within
                ' the area's limit: 15 for X, Y and R, 128 for T and C, 53 for D and F, 47 for S
                ' and E.
                If DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("X") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 15 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("Y") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 15 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("R") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 15 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("T") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 128 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("C") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 128 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("D") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 53 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("S") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 47 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("E") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 47 Then GoTo yenileştir
                ElseIf DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("F") Then
                    If toplam_uzunluk + DataGridView2.Rows(satır + 1).Cells(9).Value > 53 Then GoTo yenileştir
                End If
                ' A different area letter on the next row always closes the group. Reaching
                ' Continue For keeps the group open.
                If Mid(DataGridView2.Rows(satır).Cells(3).Value, 1, 1) <> Mid(DataGridView2.Rows(satır + 1).Cells(3).Value, 1, 1) Then GoTo yenileştir
                Continue For
            End If
' Closing a group builds the text from the header and area code, the start address, the end
' address, the checksum and a carriage return.
yenileştir:
            Dim hex_byte_adres As String = baslangic_word_byte_adres
            Dim uzunluk As Byte = 4
            ' D and F addresses are padded with zeros to five digits, all others to four. Longer
            ' addresses are left as they are.
            If Query(7) = "D" Or Query(7) = "F" Then uzunluk = 5
            If hex_byte_adres.Length < uzunluk Then
                Do
                    hex_byte_adres = "0" & hex_byte_adres
                Loop Until hex_byte_adres.Length >= uzunluk
            End If
            temp_query = Query(0) & Query(1) & Query(2) & Query(3) & Query(4)
            ' IlkSatır sets unused slots to vbNullChar and they are skipped, so the area code is
            ' one to three characters.
            If Query(5) <> vbNullChar Then temp_query &= Query(5)
            If Query(6) <> vbNullChar Then temp_query &= Query(6)
            If Query(7) <> vbNullChar Then temp_query &= Query(7)
            temp_query &= hex_byte_adres
            ' For T and C the count is in contacts, counted from the start of the first word, so it
            ' is rounded up to whole 16-contact words.
            ' For example, 20 contacts gives 2 words, which is 4 bytes.
            If DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("T") Or DataGridView2.Rows(satır).Cells(3).Value.ToString.StartsWith("C") Then
                ' The first contact's offset inside its word is added. For example, T 20 has
                ' offset 4, so 20 contacts starting there span 24 positions.
                toplam_uzunluk += CInt(Split(DataGridView2.Rows(yeni_satır_index).Cells(3).Value, " ")(1)) Mod 16
                ' Assigning the Double quotient to an Integer rounds to nearest even, and the next
                ' line adds one when that fell short; together they give the ceiling. For example,
                ' 8 contacts gives 0.5, which rounds to 0 and is raised to 1.
                i_word = toplam_uzunluk / 16
                If (i_word * 16) < toplam_uzunluk Then i_word += 1
                toplam_uzunluk = i_word * 2
            End If
            ' The end address is the start plus the word count minus one. For example, an int32 at
            ' D 100 and an int16 at D 102 make 6 bytes, so the end is 100 + 3 - 1 = 102.
            baslangic_word_byte_adres += (toplam_uzunluk / 2) - 1
            hex_byte_adres = baslangic_word_byte_adres
            If hex_byte_adres.Length < uzunluk Then
                Do
                    hex_byte_adres = "0" & hex_byte_adres
                Loop Until hex_byte_adres.Length >= uzunluk
            End If
            temp_query &= hex_byte_adres
            ' Only the group's first row receives the command and total. Later rows keep column 8
            ' empty, as cleared at the start of each pass.
            DataGridView2.Rows(yeni_satır_index).Cells(8).Value = temp_query & Checksum(temp_query) & vbCr
            DataGridView2.Rows(yeni_satır_index).Cells(9).Value = toplam_uzunluk
            yeni_satır_index = satır + 1
            toplam_uzunluk = 0
            ' Query is refilled for the next group's first row. The guard skips this after the
            ' last row.
            If yeni_satır_index < DataGridView2.RowCount Then baslangic_word_byte_adres = IlkSatır(yeni_satır_index)
        Next
    End Sub
    ''' <summary>
    ''' Returns the XOR of every character code as uppercase hex, padded to two digits. For example,
    ''' "%01" gives 0x25 Xor 0x30 Xor 0x31 = 0x24, so "24".
    ''' </summary>
    Function Checksum(ByVal cmd As String)
        Dim xor_val As UInt16
        For i = 1 To cmd.Length
            xor_val = xor_val Xor Asc(CChar(Mid(cmd, i, 1)))
        Next
        Dim sonuc As String = Hex(xor_val)
        If sonuc.Length < 2 Then sonuc = "0" & sonuc
        Return sonuc
    End Function
    ''' <summary>
    ''' The station number follows the first apostrophe in column 0 and ends at the next comma. A
    ''' one-character station is padded with a leading "0", and a longer one contributes its first
    ''' two characters. Sets Query as a side effect and returns the start word address.
    ''' </summary>
    Function IlkSatır(ByVal StartRow As Integer)
        Dim temp_txt As String() = Split(DataGridView2.Rows(StartRow).Cells(0).Value, "'")
        Dim temp_str1 As String() = Split(temp_txt(1), ",")
        Dim plc_stasyon_str As String = temp_str1(0)
        Query(0) = "%"
        If plc_stasyon_str.Length < 2 Then
            Query(1) = "0"
            Query(2) = CChar(plc_stasyon_str)
        Else
            Query(1) = CChar(Mid(plc_stasyon_str, 1, 1))
            Query(2) = CChar(Mid(plc_stasyon_str, 2, 1))
        End If
        temp_txt = Split(DataGridView2.Rows(StartRow).Cells(3).Value, " ")
        Query(3) = "#"
        Query(4) = "R"
        ' A letter not listed here leaves Query(5) to Query(7) as the last call set them.
        Select Case Mid(temp_txt(0), 1, 1)
            Case "X"
                Query(5) = "C"
                Query(6) = "C"
                Query(7) = "X"
            Case "Y"
                Query(5) = "C"
                Query(6) = "C"
                Query(7) = "Y"
            Case "R"
                Query(5) = "C"
                Query(6) = "C"
                Query(7) = "R"
            Case "T"
                Query(5) = "C"
                Query(6) = "C"
                Query(7) = "T"
                ' T and C return a word index rather than the contact number. The quotient rounds
                ' to even, so one is taken off when that went past. For example, T 56 gives 3.5,
                ' which rounds to 4, and since 64 > 56 it drops to 3.
                Dim word_adres_T As Integer = temp_txt(1) / 16
                If word_adres_T * 16 > temp_txt(1) Then word_adres_T = word_adres_T - 1
                Return CInt(word_adres_T)
            Case "C"
                Query(5) = "C"
                Query(6) = "C"
                Query(7) = "C"
                Dim word_adres_C As Integer = temp_txt(1) / 16
                If word_adres_C * 16 > temp_txt(1) Then word_adres_C = word_adres_C - 1
                Return CInt(word_adres_C)
            Case "D"
                Query(5) = vbNullChar
                Query(6) = "D"
                Query(7) = "D"
            Case "S"
                Query(5) = vbNullChar
                Query(6) = vbNullChar
                Query(7) = "S"
            Case "E"
                Query(5) = vbNullChar
                Query(6) = vbNullChar
                Query(7) = "K"
            Case "F"
                Query(5) = vbNullChar
                Query(6) = "D"
                Query(7) = "F"
        End Select
        ' Other areas return the word part of the address and drop any bit part, so "R 10.05"
        ' gives 10.
        Dim diziel As String() = Split(temp_txt(1), ".")
        Return CInt(diziel(0))
    End Function
    ''' <summary>
    ''' Parses like IlkSatır but builds a write header with "W", and Y and R get "CS". Only Y, R, D,
    ''' S, E and F set the area fields, so any other letter keeps earlier values, and the result is
    ''' always the word part of the address.
    ''' </summary>
    Function IlkSatır_yaz(ByVal StartRow As Integer)
        Dim temp_txt As String() = Split(DataGridView2.Rows(StartRow).Cells(0).Value, "'")
        Dim temp_str1 As String() = Split(temp_txt(1), ",")
        Dim plc_stasyon_str As String = temp_str1(0)
        Query(0) = "%"
        If plc_stasyon_str.Length < 2 Then
            Query(1) = "0"
            Query(2) = CChar(plc_stasyon_str)
        Else
            Query(1) = CChar(Mid(plc_stasyon_str, 1, 1))
            Query(2) = CChar(Mid(plc_stasyon_str, 2, 1))
        End If
        temp_txt = Split(DataGridView2.Rows(StartRow).Cells(3).Value, " ")
        Query(3) = "#"
        Query(4) = "W"
        Select Case Mid(temp_txt(0), 1, 1)
            Case "Y"
                Query(5) = "C"
                Query(6) = "S"
                Query(7) = "Y"
            Case "R"
                Query(5) = "C"
                Query(6) = "S"
                Query(7) = "R"
            Case "D"
                Query(5) = vbNullChar
                Query(6) = "D"
                Query(7) = "D"
            Case "S"
                Query(5) = vbNullChar
                Query(6) = vbNullChar
                Query(7) = "S"
            Case "E"
                Query(5) = vbNullChar
                Query(6) = vbNullChar
                Query(7) = "K"
            Case "F"
                Query(5) = vbNullChar
                Query(6) = "D"
                Query(7) = "F"
        End Select
        Dim diziel As String() = Split(temp_txt(1), ".")
        Return CInt(diziel(0))
    End Function
    Private Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect.Click
        ' GroupEnable is emptied before MpiConnect runs.
        ReDim GroupEnable(-1)
        MpiConnect()
    End Sub
    Private Sub NetPropertDoldur()
        ' With On Error Resume Next, a missing field or failed conversion skips only that
        ' assignment, and the node is still turned white.
        On Error Resume Next
        ' The root node text holds eight comma-separated settings after the first apostrophe:
        ' port, baud rate, parity, stop bits, data bits, flow control, poll time and timeout.
        Dim temp_txt As String() = Split(TreeView1.Nodes(0).Text, "'")
        Dim temp_str1 As String() = Split(temp_txt(1), ",")
        PcPort = temp_str1(0)
        PcBaudrate = temp_str1(1)
        PcParity = temp_str1(2)
        PcStopBit = temp_str1(3)
        PcDataBit = temp_str1(4)
        PcFlowCon = temp_str1(5)
        PollTime = temp_str1(6)
        TimeOutTime = temp_str1(7)
        TimeOut.Interval = TimeOutTime
        TreeView1.Nodes(0).BackColor = Color.White
    End Sub
    Private Sub SenkronYap()
        ' ReDim gives RowCount + 1 slots, and this method fills one per DataGridView2 row.
        ' SenkronBlok stays True while the array is rebuilt.
        ReDim Senkron(DataGridView2.RowCount)
        SenkronBlok = True
        Dim hafizaSatırsayisi As Integer = 1
        ' When the grid allows adding rows, its last row is the empty new-row entry, so the loop
        ' stops one row earlier.
        If DataGridView1.AllowUserToAddRows = True Then hafizaSatırsayisi = 2
        Dim List As New ArrayList
        For plcSatır = 0 To DataGridView1.RowCount - hafizaSatırsayisi
            List.Add(DataGridView1.Rows(plcSatır).Cells(1).Value)
        Next
        For asilSatır = 0 To DataGridView2.RowCount - 1
            ' Each entry is the index of the first DataGridView1 row whose column 1 equals this
            ' row's column 4, or -1 when none does.
            Senkron(asilSatır) = List.IndexOf(DataGridView2.Rows(asilSatır).Cells(4).Value)
        Next
        SenkronBlok = False
    End Sub
    Private Sub DisConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisConnect.Click
        ConOff()
    End Sub
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Any arrival of data clears TimeOutSyc.
        TimeOutSyc = False
    End Sub
    ''' <summary>
    ''' Reads what has arrived. Mono raises no DataReceived, so arriving bytes clear TimeOutSyc here
    ''' as well; and its ReadExisting waits for a byte when none has come, so it is only called when
    ''' there are some.
    ''' </summary>
    Private Function Oku() As String
        If SerialPort1.BytesToRead = 0 Then Return ""
        Oku = SerialPort1.ReadExisting
        If Oku <> "" Then TimeOutSyc = False
    End Function
End Class
