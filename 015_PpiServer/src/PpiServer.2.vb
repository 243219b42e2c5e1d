' Turns the rows of DataGridView2 into serial request frames stored as text. Doldur parses one
' row's user address in cell 3 into a type code (cell 10), a size code (cell 8), an address (cell
' 11) and a bit number (cell 12). Query_String then packs those cells into the shared 33-byte
' buffer Byt_ and stores the buffer as a string in cell 13 or 14. Chr, Asc and Acılıs all use code
' page 28591, so each character of a stored frame maps back to exactly one byte. Doldur must run
' on a row before Query_String reads that row's cells 10 and 11.
Option Explicit On
Imports System.Threading
Imports System.Text
Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl


#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Shadows the VB Chr so frame bytes become text through Latin-1 (code page 28591, one
    ''' character for each byte 0-255 on every system), the same encoding Acılıs gives SerialPort1. A value above 255 throws OverflowException when stored into the
    ''' byte.
    ''' </summary>
    Function Chr(ByVal i As Integer) 'Byte kodlarını Karaktere çevirir
        Dim tmpbytearray(0) As Byte
        ' The Integer is narrowed to Byte here, so a negative value fails in the same way as one
        ' above 255.
        tmpbytearray(0) = i
        Chr = Encoding.GetEncoding(28591).GetString(tmpbytearray, 0, 1)

    End Function
    Function Asc(ByVal c As Char) 'Karakteri byte koduna  çevirir
        ' A character with no Latin-1 form is replaced by the encoding's fallback character rather
        ' than throwing, and only the first byte is returned.
        Dim tmpbytearray As [Byte]() = System.Text.Encoding.GetEncoding(28591).GetBytes(CStr(c))
        Asc = tmpbytearray(0)

    End Function
    Private Sub Acılıs()
        SerialPort1.Encoding = System.Text.Encoding.GetEncoding(28591)
        ' Keeps the current culture's decimal separator in Ayrac, since it differs between locales
        ' (for example "," or ".").
        Ayrac = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        DataGridView1.RowHeadersWidth = 50
    End Sub
    Private Sub Doldur(ByVal Satır As Integer)
        ' Kullanıcının girdiği adressi parçalara ayırıyor ve 
        ' veri tipi ve adress bilgilerini ilgili alanlara yazıyor.
        Dim Adress As String

        Adress = DataGridView2.Rows(Satır).Cells(3).Value
        Dim Ayırıcı() As String
        ' Cell 0 must contain an apostrophe with at least two space-separated words after it; the
        ' second word goes to cell 9.
        Ayırıcı = Split(DataGridView2.Rows(Satır).Cells(0).Value, "'")
        Ayırıcı = Split(Ayırıcı(1), " ")
        DataGridView2.Rows(Satır).Cells(9).Value = Ayırıcı(1)

        ' Cell 12 is cleared first, so only addresses that reach the dotted split at the end keep
        ' a bit number.
        DataGridView2.Rows(Satır).Cells(12).Value = ""


        If Mid(Adress, 1, 3) = "AQW" Then

            DataGridView2.Rows(Satır).Cells(10).Value = 7
            DataGridView2.Rows(Satır).Cells(8).Value = 2 'islenmedi
            ' Drops the three-letter prefix and the character after it, so "AQW 16" gives "16".
            DataGridView2.Rows(Satır).Cells(11).Value = Mid(Adress, 5, (Adress.Length - 4))
            Exit Sub
        End If
        If Mid(Adress, 1, 3) = "AIW" Then
            DataGridView2.Rows(Satır).Cells(10).Value = 6
            DataGridView2.Rows(Satır).Cells(8).Value = 2 'islenmedi
            DataGridView2.Rows(Satır).Cells(11).Value = Mid(Adress, 5, (Adress.Length - 4))
            Exit Sub
        End If
        If Mid(Adress, 1, 1) = "C" Then
            DataGridView2.Rows(Satır).Cells(10).Value = 30
            DataGridView2.Rows(Satır).Cells(8).Value = 2 'islenmedi
            ' A single-letter prefix plus one separator is removed, so "C 5" gives "5"; the T
            ' branch below works the same way.
            DataGridView2.Rows(Satır).Cells(11).Value = Mid(Adress, 3, (Adress.Length - 2))
            Exit Sub
        End If
        If Mid(Adress, 1, 1) = "T" Then
            DataGridView2.Rows(Satır).Cells(10).Value = 31
            DataGridView2.Rows(Satır).Cells(8).Value = 2 'islenmedi
            DataGridView2.Rows(Satır).Cells(11).Value = Mid(Adress, 3, (Adress.Length - 2))
            Exit Sub
        End If
        ' SM has to be tested before the one-letter checks, otherwise it would be caught as "S".
        If Mid(Adress, 1, 2) = "SM" Then
            DataGridView2.Rows(Satır).Cells(10).Value = 5
            DataGridView2.Rows(Satır).Cells(11).Value = Mid(Adress, 4, (Adress.Length - 3))

            ' With a space as the third character, the flow falls through to the dotted split. "SM
            ' 0.1" yields cell 11 = " 0" (leading space kept) and cell 12 = "1".
            If Mid(Adress, 3, 1) = " " Then
                DataGridView2.Rows(Satır).Cells(8).Value = 0
            Else
                If Mid(Adress, 3, 1) = "B" Then DataGridView2.Rows(Satır).Cells(8).Value = 1
                If Mid(Adress, 3, 1) = "W" Then DataGridView2.Rows(Satır).Cells(8).Value = 2
                If Mid(Adress, 3, 1) = "D" Then DataGridView2.Rows(Satır).Cells(8).Value = 4

                ' Any third character other than a space exits here, even one outside B, W and D,
                ' which leaves cell 8 unchanged.
                Exit Sub
            End If
        Else
            If Mid(Adress, 1, 1) = "S" Then DataGridView2.Rows(Satır).Cells(10).Value = 4
            If Mid(Adress, 1, 1) = "V" Then DataGridView2.Rows(Satır).Cells(10).Value = 132
            If Mid(Adress, 1, 1) = "M" Then DataGridView2.Rows(Satır).Cells(10).Value = 131
            If Mid(Adress, 1, 1) = "Q" Then DataGridView2.Rows(Satır).Cells(10).Value = 130
            If Mid(Adress, 1, 1) = "I" Then DataGridView2.Rows(Satır).Cells(10).Value = 129

            If Mid(Adress, 2, 1) = " " Then
                DataGridView2.Rows(Satır).Cells(8).Value = 0
            Else
                If Mid(Adress, 2, 1) = "B" Then DataGridView2.Rows(Satır).Cells(8).Value = 1
                If Mid(Adress, 2, 1) = "W" Then DataGridView2.Rows(Satır).Cells(8).Value = 2
                If Mid(Adress, 2, 1) = "D" Then DataGridView2.Rows(Satır).Cells(8).Value = 4
                ' The byte, word or double-word form has no bit part, so "VW 100" gives cell 11 =
                ' "100".
                DataGridView2.Rows(Satır).Cells(11).Value = Mid(Adress, 4, (Adress.Length - 3))
                Exit Sub
            End If
        End If
        Dim Adr() As String
        ' The bit form needs a dot, so "I 0.3" gives "0" and "3"; without a dot, Adr(1) does not
        ' exist.
        Adr = Split(Mid(Adress, 3, (Adress.Length - 2)), ".")

        DataGridView2.Rows(Satır).Cells(11).Value = Adr(0)
        DataGridView2.Rows(Satır).Cells(12).Value = Adr(1)


    End Sub
    Private Sub Query_String() 'Okuma için gönderdiğimiz veri
        Byt_(0) = &H68
        Byt_(1) = &H1B
        Byt_(2) = &H1B
        Byt_(3) = &H68
        Byt_(4) = 2
        Byt_(5) = PcAdress
        Byt_(6) = &H7C
        Byt_(7) = &H32
        Byt_(8) = &H1
        Byt_(9) = 0
        Byt_(10) = 0
        Byt_(11) = 0
        Byt_(12) = 0
        Byt_(13) = 0
        Byt_(14) = &HE
        Byt_(15) = 0
        Byt_(16) = 0
        Byt_(17) = &H4
        Byt_(18) = 1
        Byt_(19) = &H12
        Byt_(20) = &HA
        Byt_(21) = &H10
        Byt_(22) = &H2                      ' her bir okunan değer 2 Byte (Word olacak)
        Byt_(23) = 0


        Byt_(24) = 20                       '<--uzunluk--> Okunacak word sayısı  
        Byt_(25) = 0


        Byt_(26) = 0                        '<--Byt_(27)) kısmıyla birlikte adresin yeridir.  
        Byt_(27) = 3
        Byt_(28) = 0
        Byt_(29) = 0                        '<--Buraya DB adresi girecek
        Byt_(30) = 0
        Byt_(31) = &HA                      'Check sum sonucu
        Byt_(32) = &H16
        '******************************************************************************
        Dim Sira As Integer
        Dim Adress_() As String
        Dim A As Integer
        Dim Kontrol As String
        ' Kontrol only remembers the previous row, so one frame is built each time cell 0 changes
        ' between neighbouring rows. Equal values that are not adjacent get their own frames.
        For Sira = 0 To DataGridView2.RowCount - 1
            If Kontrol <> DataGridView2.Rows(Sira).Cells(0).Value Then
                Adress_ = Split(DataGridView2.Rows(Sira).Cells(0).Value, "'")
                ' Characters 8 to 14 of the text after the apostrophe are converted implicitly
                ' into byte 4.
                Byt_(4) = Mid(Adress_(1), 8, 7)
                ' Bcc is called with 4 and 28 before the buffer is copied out, so whatever it
                ' changes in Byt_ is included in the text.
                Bcc(4, 32 - 4)
                DataGridView2.Rows(Sira).Cells(13).Value = ""
                For A = 0 To 32
                    ' Chr maps each byte to one Latin-1 character, so cell 13 ends up holding
                    ' exactly 33 characters.
                    DataGridView2.Rows(Sira).Cells(13).Value = DataGridView2.Rows(Sira).Cells(13).Value & Chr(Byt_(A))
                Next
                Kontrol = DataGridView2.Rows(Sira).Cells(0).Value
            End If

        Next
        '******************************************************************************
        Byt_(0) = &H68
        Byt_(1) = &H1B
        Byt_(2) = &H1B
        Byt_(3) = &H68
        Byt_(4) = 2
        Byt_(5) = PcAdress 'PC Adres
        Byt_(6) = &H7C
        Byt_(7) = &H32
        Byt_(8) = &H1
        Byt_(9) = 0
        Byt_(10) = 0
        Byt_(11) = 0

        Byt_(12) = 0
        Byt_(13) = 0
        Byt_(14) = &HE
        Byt_(15) = 0
        Byt_(16) = 0
        Byt_(17) = &H4
        Byt_(18) = 1
        Byt_(19) = &H12
        Byt_(20) = &HA
        Byt_(21) = &H10
        Byt_(22) = &H2

        Byt_(23) = 0
        Byt_(24) = &H2                      '<--her zaman 2
        Byt_(25) = 0

        Byt_(26) = 0
        Byt_(27) = &H83                      '<--Buraya veri tipi giriliyor.
        Byt_(28) = 0
        Byt_(29) = 0                        '<--Buraya DB adresi girecek
        Byt_(30) = 0
        Byt_(31) = &H78                     'Check sum sonucu
        Byt_(32) = &H16
        Dim Sira_ As Integer
        For Sira_ = 0 To DataGridView2.RowCount - 1
            Adress_ = Split(DataGridView2.Rows(Sira_).Cells(0).Value, "'")
            Byt_(4) = Mid(Adress_(1), 8, 7)
            Byt_(22) = 2
            ' Byte 22 depends on the type code: 4 for types 6 and 7, the code itself for 30 and
            ' 31, and 2 for all others.
            If DataGridView2.Rows(Sira_).Cells(10).Value = 6 Or DataGridView2.Rows(Sira_).Cells(10).Value = 7 Then Byt_(22) = 4
            If DataGridView2.Rows(Sira_).Cells(10).Value = 30 Then Byt_(22) = 30
            If DataGridView2.Rows(Sira_).Cells(10).Value = 31 Then Byt_(22) = 31
            Byt_(26) = 0
            ' Only type 132 (the V prefix in Doldur) gets a nonzero byte 26.
            If DataGridView2.Rows(Sira_).Cells(10).Value = 132 Then Byt_(26) = 1

            Byt_(27) = DataGridView2.Rows(Sira_).Cells(10).Value
            If Byt_(27) = 30 Or Byt_(27) = 31 Then
                Dim DbBytes() As Byte
                Dim db As UShort
                db = DataGridView2.Rows(Sira_).Cells(11).Value
                ' BitConverter is little-endian on common platforms, so the bytes are stored
                ' swapped. For example, 300 = &H012C gives Byt_(29) = 1 and Byt_(30) = &H2C.
                DbBytes = BitConverter.GetBytes(db)
                Byt_(28) = 0
                Byt_(29) = DbBytes(1)
                Byt_(30) = DbBytes(0)
            Else
                Dim b() As Byte
                Dim q As UInteger
                ' The address is multiplied by 8 and stored as three big-endian bytes. For
                ' example, "100" gives 800 = &H000320, so bytes 28..30 are 0, 3, &H20.
                q = DataGridView2.Rows(Sira_).Cells(11).Value * 8
                b = BitConverter.GetBytes(q)
                Byt_(28) = b(2)
                Byt_(29) = b(1)
                Byt_(30) = b(0)
            End If

            Dim MergedRows As Integer
            MergedRows = DataBoyHesapla((Sira_))

            Byt_(24) = DataGridView2.Rows(Sira_).Cells(15).Value
            ' Cell 16 keeps the count as it was before cell 15 is rescaled below.
            DataGridView2.Rows(Sira_).Cells(16).Value = DataGridView2.Rows(Sira_).Cells(15).Value
            If Byt_(27) = 6 Or Byt_(27) = 7 Then Byt_(24) = DataGridView2.Rows(Sira_).Cells(15).Value / 2
            If Byt_(27) = 31 Then Byt_(24) = DataGridView2.Rows(Sira_).Cells(15).Value / 2
            ' Halving converts to Byte with banker's rounding. For a count of 5 that gives 5/2 =
            ' 2.5, then 2, and cell 15 becomes 10; for type 30, 10 becomes 5 and then 15.
            If Byt_(27) = 31 Then DataGridView2.Rows(Sira_).Cells(15).Value = Byt_(24) * 5
            If Byt_(27) = 30 Then Byt_(24) = DataGridView2.Rows(Sira_).Cells(15).Value / 2
            If Byt_(27) = 30 Then DataGridView2.Rows(Sira_).Cells(15).Value = Byt_(24) * 3
            Bcc(4, 32 - 4)
            DataGridView2.Rows(Sira_).Cells(14).Value = ""
            Dim Z As Integer
            For Z = 0 To 32
                DataGridView2.Rows(Sira_).Cells(14).Value = DataGridView2.Rows(Sira_).Cells(14).Value & Chr(Byt_(Z))
            Next
            ' The For step adds one more, so the rows that DataBoyHesapla reports as merged are
            ' skipped and get no cell 14 frame of their own.
            Sira_ = Sira_ + MergedRows
        Next
    End Sub
End Class
