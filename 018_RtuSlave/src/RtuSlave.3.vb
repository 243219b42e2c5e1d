' Translates between Modbus RTU register words and the typed tag values kept as text in
' DataGridView2, whose tag addresses sit in TagAdresArr. ValueYap merges one received word into a
' tag, while Analog_oku builds a read response in the shared buffer Byt_ and seals it with CRC_16.
' A register either starts a tag or is the second word of a four-byte tag listed one address
' lower. WordOrder picks which half of the four bytes each word carries, and the two directions
' mirror each other. BadSay and GoodSay keep the fault flag and the frame counters, and GoodSay
' hands a full counter to ClearCounter.
Imports System.IO.Ports
Imports System.IO
Imports System.Timers


Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Merges one received 16-bit register into the matching row of DataGridView2, where column 3
    ''' names the type and column 4 holds the value as text. Returns False when no supported tag
    ''' owns the register and True otherwise; the cell is rewritten only when the value changes.
    ''' </summary>
    Public Function ValueYap(ByVal adres As UInt16, ByVal BBayt_1 As Byte, ByVal BBayt_2 As Byte) As Object
            Dim Value As String
            Dim Bayt(3) As Byte
            ' This local Byt_ shadows the class buffer used by Analog_oku; BBayt_1 becomes its
            ' first byte, which BitConverter reads as the low byte on little-endian hardware.
            Dim Byt_(1) As Byte
            Dim indis As Integer

            Byt_(0) = BBayt_1
            Byt_(1) = BBayt_2

            ' A hit at adres + 40001 means the register is the first word of its tag, so register
            ' 5 matches a tag listed at 40006.
            indis = Array.IndexOf(TagAdresArr, adres + 40001)
            If indis = -1 Then
                ' Otherwise the register can be the second word of a four-byte tag one address
                ' lower, for example register 6 for the tag at 40006. Only the four-byte types are
                ' accepted on this path.
                indis = Array.IndexOf(TagAdresArr, adres + 40000)
                If indis = -1 Then Return False

                Select Case DataGridView2.Rows(indis).Cells(3).Value
                    Case "Usigned int32"
                        Dim ui32 As UInt32
                        ' The current value is split into bytes so that only one half is replaced
                        ' and the word received for the other half is kept.
                        ui32 = DataGridView2.Rows(indis).Cells(4).Value

                        Bayt = BitConverter.GetBytes(ui32)
                        ' For a second word, WordOrder False replaces the low half and True the
                        ' high half; the first-word branch does the opposite, so a tag's two
                        ' registers always fill complementary halves.
                        If WordOrder = False Then
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        Else
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        End If
                        Value = BitConverter.ToUInt32(Bayt, 0)

                    Case "Signed int32"
                        Dim i32 As Int32
                        i32 = DataGridView2.Rows(indis).Cells(4).Value

                        Bayt = BitConverter.GetBytes(i32)
                        If WordOrder = False Then
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        Else
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        End If

                        Value = BitConverter.ToInt32(Bayt, 0)

                    Case "Floatpoint"
                        Dim floatp As Single
                        floatp = DataGridView2.Rows(indis).Cells(4).Value

                        ' Floats ignore WordOrder: the second word always fills the low half and
                        ' the first word the high half.
                        Bayt = BitConverter.GetBytes(floatp)
                        Bayt(0) = Byt_(0)
                        Bayt(1) = Byt_(1)
                        Value = BitConverter.ToSingle(Bayt, 0)

                    Case "Time Of Day"
                        ' The text is hours, minutes and seconds split by AyracTime, with
                        ' milliseconds after a dot, turned into a millisecond count; 1, 2 and 3.4
                        ' give 3600000 + 120000 + 3000 + 4 = 3723004.
                        Dim tBuff As String() = Split(DataGridView2.Rows(indis).Cells(4).Value, AyracTime)
                        Dim msecDeger As UInt32
                        msecDeger = CDbl(tBuff(0)) * 3600000
                        msecDeger = msecDeger + CDbl(tBuff(1)) * 60000
                        Dim temp As String() = Split(tBuff(2), ".")
                        msecDeger = msecDeger + CDbl(temp(0)) * 1000
                        msecDeger = msecDeger + CDbl(temp(1))

                        Bayt = BitConverter.GetBytes(msecDeger)

                        If WordOrder = False Then
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        Else
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        End If

                        ' TimeOfDay writes the spliced count back in the same text form.
                        Value = TimeOfDay(BitConverter.ToUInt32(Bayt, 0))

                    Case "Long Bcd"
                        Dim BCD1 As Integer
                        ' The cell holds hex digits, so text 12345678 is read as &H12345678; with
                        ' WordOrder False a second word of &H9876 yields 12349876 after Hex.
                        BCD1 = Val("&H" & DataGridView2.Rows(indis).Cells(4).Value)

                        Bayt = BitConverter.GetBytes(BCD1)

                        If WordOrder = False Then
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        Else
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        End If

                        BCD1 = BitConverter.ToInt32(Bayt, 0)
                        Value = Hex(BCD1)

                    Case Else
                        Return False
                End Select

            Else
                ' First-word path: every type is accepted, and the 16-bit types take the word as
                ' their whole value.
                Select Case DataGridView2.Rows(indis).Cells(3).Value
                    Case "Usigned int32"
                        Dim ui32 As UInt32
                        ui32 = DataGridView2.Rows(indis).Cells(4).Value

                        Bayt = BitConverter.GetBytes(ui32)
                        ' WordOrder False places the first register in the high half (bytes 2 and
                        ' 3), True in the low half.
                        If WordOrder = False Then
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        Else
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        End If

                        Value = BitConverter.ToUInt32(Bayt, 0)

                    Case "Signed int32"
                        Dim i32 As Int32
                        i32 = DataGridView2.Rows(indis).Cells(4).Value

                        Bayt = BitConverter.GetBytes(i32)
                        If WordOrder = False Then
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        Else
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        End If

                        Value = BitConverter.ToInt32(Bayt, 0)

                    Case "Floatpoint"
                        Dim floatp As Single
                        floatp = DataGridView2.Rows(indis).Cells(4).Value

                        Bayt = BitConverter.GetBytes(floatp)
                        Bayt(2) = Byt_(0)
                        Bayt(3) = Byt_(1)

                        Value = BitConverter.ToSingle(Bayt, 0)

                    Case "Time Of Day"
                        Dim tBuff As String() = Split(DataGridView2.Rows(indis).Cells(4).Value, AyracTime)
                        Dim msecDeger As UInt32
                        msecDeger = CDbl(tBuff(0)) * 3600000
                        msecDeger = msecDeger + CDbl(tBuff(1)) * 60000
                        Dim temp As String() = Split(tBuff(2), ".")
                        msecDeger = msecDeger + CDbl(temp(0)) * 1000
                        msecDeger = msecDeger + CDbl(temp(1))

                        Bayt = BitConverter.GetBytes(msecDeger)

                        If WordOrder = False Then
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        Else
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        End If

                        Value = TimeOfDay(BitConverter.ToUInt32(Bayt, 0))

                    Case "Long Bcd"

                        Dim BCD1 As Integer
                        BCD1 = Val("&H" & DataGridView2.Rows(indis).Cells(4).Value)

                        Bayt = BitConverter.GetBytes(BCD1)

                        If WordOrder = False Then
                            Bayt(2) = Byt_(0)
                            Bayt(3) = Byt_(1)
                        Else
                            Bayt(0) = Byt_(0)
                            Bayt(1) = Byt_(1)
                        End If

                        BCD1 = BitConverter.ToInt32(Bayt, 0)
                        Value = Hex(BCD1)

                    Case "Date"
                        ' Date words count days from 1 January 1990, so a word of 31 shows 1
                        ' February 1990.
                        Dim d1 As DateTime = #1/1/1990#
                        d1 = d1.AddDays(BitConverter.ToUInt16(Byt_, 0))

                        Value = d1.ToShortDateString.ToString

                    Case "Bcd"
                        Dim Bcd As UInt16

                        ' Bcd shows the word's hex digits, so &H1234 displays as 1234.
                        Bcd = BitConverter.ToUInt16(Byt_, 0)

                        Value = Hex(Bcd)

                    Case "Usigned int16"
                        Dim UI16 As UInt16
                        UI16 = BitConverter.ToUInt16(Byt_, 0)
                        Value = UI16

                    Case "Signed int16"
                        Dim I16 As Int16
                        I16 = BitConverter.ToInt16(Byt_, 0)
                        Value = I16

                    Case Else
                        Return False
                End Select
            End If

            ' On a change the row index is queued in LastRead at LastCnt before the cell is
            ' written.
            If DataGridView2.Rows(indis).Cells(4).Value <> Value Then
                LastRead(LastCnt) = indis
                LastCnt = LastCnt + 1

                DataGridView2.Rows(indis).Cells(4).Value = Value

                ' A row paired through Senkron (index 0 or more) is mirrored into column 3 of
                ' DataGridView1 unless SenkronBlok is set.
                If (( Senkron(indis) > -1) And (Not SenkronBlok)) Then DataGridView1.Rows(Senkron(indis)).Cells(3).Value = DataGridView2.Rows(indis).Cells(4).Value
            End If

            Return True
    End Function

    ''' <summary>
    ''' Builds the reply to a read of boy registers from adres in the shared buffer Byt_: data from
    ''' offset 3, the byte count at offset 2 and the CRC after the data. ofset maps register numbers
    ''' to TagAdresArr addresses. Any failure calls BadSay, shows a reason in RceiveQuery_Reg and
    ''' returns False.
    ''' </summary>
    Public Function Analog_oku(ByVal adres As UInt16, ByVal boy As UInt16, ByVal ofset As UInt16) As Object
            Dim indis As Integer

            ' The last register read is adres + boy - 1, so the sum is capped at 9999; adres 9990
            ' with boy 10 gives 10000 and is rejected.
            If CType(adres + boy, UInt16) > 9999 Then
                BadSay()
                RceiveQuery_Reg.Text = "Invalid register address"
                Return False
            End If

            ' The count byte must hold boy * 2, so at most 127 registers, and the 3 header bytes,
            ' the data and 2 CRC bytes must fit Byt_; 10 registers need 25 bytes.
            If CInt(boy) * 2 > Byte.MaxValue OrElse CInt(boy) * 2 + 5 > Byt_.Length Then
                BadSay()
                RceiveQuery_Reg.Text = "Invalid register count"
                Return False
            End If


            ' BytCnt_ counts data bytes and, plus 3, is the next write position.
            BytCnt_ = 0

            Dim WordByt(1) As Byte
            Dim Bayt(3) As Byte

            For i As Integer = adres To CType(adres + boy, UInt16) - 1
                ' As in ValueYap, a tag at i + ofset owns i as its first word, while a tag at i +
                ' ofset - 1 means i is the second word of a four-byte tag.
                indis = Array.IndexOf(TagAdresArr, i + ofset)
                If indis = -1 Then
                    indis = Array.IndexOf(TagAdresArr, i + ofset - 1)
                    If indis = -1 Then
                        BadSay()
                        RceiveQuery_Reg.Text = "Invalid register address"
                        Return False
                    End If

                    Select Case DataGridView2.Rows(indis).Cells(3).Value
                        Case "Usigned int32"
                            Dim ui32 As UInt32
                            ui32 = DataGridView2.Rows(indis).Cells(4).Value
                            Bayt = BitConverter.GetBytes(ui32)
                            ' Second word: WordOrder True sends the high half and False the low
                            ' half, the reverse of the first-word choice, matching how ValueYap
                            ' splices the words back.
                            If WordOrder = True Then
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            Else
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            End If


                        Case "Signed int32"
                            Dim i32 As Int32
                            i32 = DataGridView2.Rows(indis).Cells(4).Value
                            Bayt = BitConverter.GetBytes(i32)
                            If WordOrder = True Then
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            Else
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            End If

                        Case "Floatpoint"
                            Dim floatp As Single
                            floatp = DataGridView2.Rows(indis).Cells(4).Value
                            Bayt = BitConverter.GetBytes(floatp)
                            ' Floats send the low half as the second word whatever WordOrder is.
                            WordByt(0) = Bayt(0)
                            WordByt(1) = Bayt(1)

                        Case "Time Of Day"
                            ' The text is turned into milliseconds as in ValueYap, and the chosen
                            ' half is sent.
                            Dim tBuff As String() = Split(DataGridView2.Rows(indis).Cells(4).Value, AyracTime)
                            Dim msecDeger As UInt32
                            msecDeger = CDbl(tBuff(0)) * 3600000
                            msecDeger = msecDeger + CDbl(tBuff(1)) * 60000
                            Dim temp As String() = Split(tBuff(2), ".")
                            msecDeger = msecDeger + CDbl(temp(0)) * 1000
                            msecDeger = msecDeger + CDbl(temp(1))

                            Bayt = BitConverter.GetBytes(msecDeger)

                            If WordOrder = True Then
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            Else
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            End If

                        Case "Long Bcd"
                            Dim BCD1 As Integer
                            BCD1 = Val("&H" & DataGridView2.Rows(indis).Cells(4).Value)
                            Bayt = BitConverter.GetBytes(BCD1)

                            ' When the cell compares as at most 9999, the upper two bytes are
                            ' cleared, so the high word is sent as zero.
                            If DataGridView2.Rows(indis).Cells(4).Value <= 9999 Then
                                Bayt(2) = 0
                                Bayt(3) = 0
                            End If

                            If WordOrder = True Then
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            Else
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            End If

                        ' A tag one address lower that is not a four-byte type does not own this
                        ' register, so the read fails.
                        Case Else
                            BadSay()
                            RceiveQuery_Reg.Text = "Invalid register address"
                            Return False
                    End Select

                Else

                    ' First-word path: all types are accepted, and 16-bit types send their whole
                    ' value.
                    Select Case DataGridView2.Rows(indis).Cells(3).Value
                        Case "Usigned int32"
                            Dim ui32 As UInt32
                            ui32 = DataGridView2.Rows(indis).Cells(4).Value
                            Bayt = BitConverter.GetBytes(ui32)
                            If WordOrder = True Then
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            Else
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            End If
                        Case "Signed int32"
                            Dim i32 As Int32
                            i32 = DataGridView2.Rows(indis).Cells(4).Value
                            Bayt = BitConverter.GetBytes(i32)
                            If WordOrder = True Then
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            Else
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            End If

                        Case "Floatpoint"
                            Dim floatp As Single
                            floatp = DataGridView2.Rows(indis).Cells(4).Value
                            Bayt = BitConverter.GetBytes(floatp)
                            ' Floats send the high half as the first word.
                            WordByt(0) = Bayt(2)
                            WordByt(1) = Bayt(3)
                        Case "Time Of Day"
                            Dim tBuff As String() = Split(DataGridView2.Rows(indis).Cells(4).Value, AyracTime)
                            Dim msecDeger As UInt32
                            msecDeger = CDbl(tBuff(0)) * 3600000
                            msecDeger = msecDeger + CDbl(tBuff(1)) * 60000
                            Dim temp As String() = Split(tBuff(2), ".")
                            msecDeger = msecDeger + CDbl(temp(0)) * 1000
                            msecDeger = msecDeger + CDbl(temp(1))

                            Bayt = BitConverter.GetBytes(msecDeger)

                            If WordOrder = True Then
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            Else
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            End If
                        Case "Long Bcd"

                            Dim BCD1 As Integer
                            BCD1 = Val("&H" & DataGridView2.Rows(indis).Cells(4).Value)
                            Bayt = BitConverter.GetBytes(BCD1)

                            If DataGridView2.Rows(indis).Cells(4).Value <= 9999 Then
                                Bayt(2) = 0
                                Bayt(3) = 0
                            End If

                            If WordOrder = True Then
                                WordByt(0) = Bayt(0)
                                WordByt(1) = Bayt(1)
                            Else
                                WordByt(0) = Bayt(2)
                                WordByt(1) = Bayt(3)
                            End If

                        Case "Date"
                            Dim d1 As DateTime = #1/1/1990#
                            Dim d2 As DateTime

                            ' Sent as days since 1 January 1990, so 11 January 1990 becomes 10;
                            ' assigning TotalDays to UInt16 rounds a fractional day count.
                            d2 = DataGridView2.Rows(indis).Cells(4).Value
                            Dim elapsedTime As TimeSpan = d2 - d1
                            Dim UI16 As UInt16

                            UI16 = elapsedTime.TotalDays
                            WordByt = BitConverter.GetBytes(UI16)

                        Case "Bcd"
                            Dim Bcd As Int16

                            ' The cell holds hex digits, so text 1234 is sent as the word &H1234.
                            Bcd = Val("&H" & DataGridView2.Rows(indis).Cells(4).Value)
                            WordByt = BitConverter.GetBytes(Bcd)
                        ' Every other type, including the unsigned 16-bit integer type, is sent as
                        ' the cell value converted to UInt16.
                        Case "Signed int16"
                            ' A negative value does not fit the UInt16 below.
                            WordByt = BitConverter.GetBytes(CShort(DataGridView2.Rows(indis).Cells(4).Value))
                        Case Else
                            Dim UI16 As UInt16
                            UI16 = DataGridView2.Rows(indis).Cells(4).Value
                            WordByt = BitConverter.GetBytes(UI16)

                    End Select
                End If
                ' Each word goes out high byte first, WordByt(1) then WordByt(0).
                Byt_(BytCnt_ + 3) = WordByt(1)
                Byt_(BytCnt_ + 4) = WordByt(0)
                BytCnt_ = BytCnt_ + CType(2, UInt16)

            Next i


            ' Byt_(2) takes the data byte count, 4 for two registers, and the CRC covers that many
            ' bytes plus the first 3, offsets 0 to 6 in that case; bytes 0 and 1 are not written
            ' here.
            Byt_(2) = CType(BytCnt_, Byte)
            Dim sendBytCnt_ As UInt16
            sendBytCnt_ = CRC_16(Byt_(2) + 3)

            WordByt = BitConverter.GetBytes(sendBytCnt_)

            ' The CRC follows the data low byte first, at offsets count + 3 and count + 4.
            Byt_(Byt_(2) + 3) = WordByt(0)
            Byt_(Byt_(2) + 4) = WordByt(1)

            ' Shows the tag addresses read: ofset 40001, adres 0 and boy 2 give Read from 40001 to
            ' 40002.
            RceiveQuery_Reg.Text = "Read from " & CStr(CType(ofset + adres, UInt16)) & " to " & CStr(CType(CType(ofset + adres, UInt16) + boy, UInt16) - 1)

            Return True
    End Function

    ''' <summary>
    ''' Sets ConFault and adds one to the bad-frame label, which restarts at 0 once it reaches
    ''' 2000000000.
    ''' </summary>
    Private Sub BadSay()
        ConFault = True
        If CType(BadCount.Text, Double) < 2000000000 Then
            BadCount.Text = Val(BadCount.Text) + 1
        Else
            BadCount.Text = 0
        End If

    End Sub

    ''' <summary>
    ''' Clears ConFault and counts a good frame; once the label reaches 200000, ClearCounter resets
    ''' it instead of adding one.
    ''' </summary>
    Private Sub GoodSay()
        ConFault = False
        If CType(GoodCount.Text, Double) < 200000 Then
            GoodCount.Text = Val(GoodCount.Text) + 1
        Else
            ClearCounter()

        End If

    End Sub

    ''' <summary>
    ''' Formats milliseconds since midnight as hours, minutes and seconds joined by AyracTime, then
    ''' a dot and unpadded milliseconds, the form the Time Of Day parsers read back. Counts above
    ''' 86399999, the last millisecond of a day, give a zero time.
    ''' </summary>
    Public Function TimeOfDay(ByVal TotalMiliSec As Integer) As Object
            Dim Saat As Byte
            Dim Dakika As Byte
            Dim Saniye As Byte
            Dim MilliSaniye As Short

            If TotalMiliSec > 86399999 Then Return "0" & AyracTime & "0" & AyracTime & "0.0"

            ' CType rounds rather than truncates, so each unit steps down by one if it overshoots:
            ' 5400000 ms is 1.5 hours, rounded to 2, which exceeds the total, so Saat becomes 1
            ' and the 1800000 ms left give 30 minutes.
            Saat = CType((TotalMiliSec / 3600000), Byte)
            If (Saat * 3600000) > TotalMiliSec Then Saat = Saat - 1
            Dakika = CType(((TotalMiliSec - (Saat * 3600000)) / 60000), Byte)
            If ((Dakika * 60000) + (Saat * 3600000)) > TotalMiliSec Then Dakika = Dakika - 1
            Saniye = CType((TotalMiliSec - (Dakika * 60000) - (Saat * 3600000)) / 1000, Byte)
            If ((Saniye * 1000) + (Dakika * 60000) + (Saat * 3600000)) > TotalMiliSec Then Saniye = Saniye - 1
            ' The remainder is 0 to 999; 3723004 ends as 1, 2 and 3.4.
            MilliSaniye = CType((TotalMiliSec - (Saniye * 1000) - (Dakika * 60000) - (Saat * 3600000)), Short)

            Return CType(Saat, String) & AyracTime & Dakika & AyracTime & Saniye & "." & CType(MilliSaniye, String)

    End Function

    ''' <summary>
    ''' Computes the Modbus RTU CRC over the first Boy bytes of the class buffer Byt_: start at
    ''' &amp;HFFFF, XOR in each byte, then shift right eight times, applying &amp;HA001 whenever a 1
    ''' bit drops out.
    ''' </summary>
    Public Function CRC_16(ByVal Boy As Integer) As Long        'CRC-16 := X^16 + X^15 + X^2 + 1
            Dim crc As UInt16
            Dim temp As UInt16
            Dim _i As Short = 0
            Dim _j As Byte = 0

            crc = &HFFFF

            While _i < Boy

                temp = crc
                crc = temp Xor Byt_(_i)
                _j = 0

                While _j <> 8
                    If ((crc) And &H1) Then
                        crc = (crc >> 1) Xor &HA001
                    Else
                        crc >>= 1
                    End If
                    _j += 1
                End While

                _i += 1
            End While

            CRC_16 = crc And &HFFFF

    End Function

    ''' <summary>
    ''' Resets the good-frame label, then, if the file named by FileName_ was created more than 51
    ''' days ago, checks an executable beside the running assembly.
    ''' </summary>
    Private Sub ClearCounter()
        GoodCount.Text = 0

        If File.Exists(FileName_) Then
            Dim finfo As New FileInfo(FileName_)
            If finfo.CreationTime < Now.AddDays(-51) Then

                If GoodCount.Tag Is Nothing Then
                    ' this happens only once when the program is opened
                    Dim ProgramName As String
                    ProgramName = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location) & "\DralaLio.exe"
                    If File.Exists(ProgramName) Then

                        Dim finfo2 As FileInfo
                        Dim dt2 As DateTime
                        finfo2 = New FileInfo(ProgramName)
                        dt2 = finfo2.LastWriteTime

                        ' If that executable was last written more than a day after DerlemeZaman,
                        ' TimeOutCnt is reset and AutoStart_ is turned off.
                        If dt2.AddDays(-1) > DerlemeZaman Then
                            TimeOutCnt = 0
                            AutoStart_ = False
                        End If

                    End If

                    ' Any Tag other than Nothing skips the executable check on later resets,
                    ' however often the counter fills.
                    GoodCount.Tag = "0"
                End If
            End If
        End If

    End Sub

End Class
