' Part of a Windows Forms class that turns a grid of tag definitions into one text file per
' device, then hands off to a builder for the chosen protocol. It also holds a few helpers and a
' timer that forwards queued Modbus slave values. NodeKaydet walks the grid and calls DosyaIsmi to
' derive each output path from the file chosen in AnaSayfa's open dialog. It copies columns into
' TempGrid before the protocol's builder runs. TipCompare reports whether a PLC data type fails to
' match a main-table type, BoolIntGetir turns True/False text into 1/0, and the timer drains
' TagTableModbusSetIndex on each tick.
Imports System.Security.Cryptography
Imports System.IO
Imports Fenvovo.ClientAce.OpcDaClient
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports BaCodeReader

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False when the PLC type equals the main-table type or maps onto it through the table
    ''' below, True otherwise. For example, "Counter" maps to "Usigned int16", so
    ''' TipCompare("Usigned int16", "Counter") is False while TipCompare("Signed int16", "Counter")
    ''' is True.
    ''' </summary>
    Public Function TipCompare(ByVal AnaTablo As String, ByVal PlcTablo As String)

        If AnaTablo = PlcTablo Then

            Return False
        Else
            Dim yenitablo As String
            yenitablo = ""
            ' Small, counter and BCD types map to the integer type that holds them, and time and
            ' date types map to String; the text must match the grid spelling exactly, including
            ' "Usigned".
            If PlcTablo = "Usigned int8" Then yenitablo = "Usigned int16"
            If PlcTablo = "Signed int8" Then yenitablo = "Signed int16"
            If PlcTablo = "Counter" Then yenitablo = "Usigned int16"

            If PlcTablo = "Simatic Time" Then yenitablo = "String"
            If PlcTablo = "Time" Then yenitablo = "String"
            If PlcTablo = "Time Of Day" Then yenitablo = "String"
            If PlcTablo = "Date" Then yenitablo = "String"

            If PlcTablo = "Bcd" Then yenitablo = "Usigned int16"
            If PlcTablo = "Long Bcd" Then yenitablo = "Usigned int32"

            If AnaTablo = yenitablo Then

                Return False
            Else

                Return True

            End If


        End If

    End Function

    ''' <summary>
    ''' Writes one file per run of consecutive rows sharing column 0, so rows must be grouped by
    ''' that column; a value appearing in two separate runs reopens its file with append off and
    ''' overwrites it. Each file gets a D header, an A line from column 1, B lines when column 2
    ''' changes, C lines for each change of the column 3 and 4 pair, then one Tag line per row, with
    ''' fields joined by ChrW(182).
    ''' </summary>
    Private Sub NodeKaydet(ByVal datagrid As DataGridView, ByVal tip As String)
        Dim sw As System.IO.StreamWriter
        Dim brand_ As String
        Dim i, j, k As Integer
        Dim linee As String
        Dim lineb As String
        Dim linetag As String
        ' Errors jump to hata, which reports the group and then carries on with the next one
        ' instead of abandoning the whole export.
        On Error GoTo hata

L10:
        ' i is not reset: after a group is written it still points at that group's first row, so
        ' this scan moves forward to the first row whose column 0 differs from brand_. The grid's
        ' last row is never read.
        For i = i To datagrid.RowCount - 2
            If brand_ <> datagrid.Rows(i).Cells(0).Value Then
                brand_ = datagrid.Rows(i).Cells(0).Value
                GoTo A
            End If
        Next
        ' Reached only when the scan finds no further group.
        GoTo X

A:
        Select Case tip
            Case "S7 300-400 Mpi"
                ' DosyaIsmi needs a '/' in column 0; without one its indexing fails and the
                ' handler skips this group.
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "MpiNet_", ".mpi"), False)
            Case "S7-200 Ppi"
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "PpiNet_", ".ppi"), False)
            Case "Modbus Rtu-Tcp Master"
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "RtuNet_", ".rtu"), False)
            Case "Modbus Rtu Slave"
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "RtuSlv_", ".rts"), False)
            Case "Profinet"
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "Profinet_", ".pnt"), False)
            Case "Hostlink"
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "Hostlink_", ".hst"), False)
            Case "Mewtocol"
                sw = My.Computer.FileSystem.OpenTextFileWriter(DosyaIsmi(datagrid.Rows(i).Cells(0).Value, "Mewtocol_", ".mwt"), False)
            Case Else
                MsgBox("Invalid Protocol File")
                Exit Sub
        End Select



        sw.WriteLine("D" & ChrW(182) & "0" & ChrW(182) & "0" & ChrW(182) & "0" & ChrW(182) & "0" & ChrW(182) & "1" & ChrW(182) & "1" & ChrW(182))

        linee = ""
        lineb = ""
        linetag = ""

        linee = "A" & ChrW(182) & datagrid.Rows(i).Cells(1).Value
        sw.WriteLine(linee)

        For j = i To datagrid.Rows.Count - 2

            If brand_ <> datagrid.Rows(j).Cells(0).Value Then Exit For

            ' For Profinet, lineb holds column 2 joined with column 3, so the combined comparison
            ' below decides whether a B line is written.
            If lineb <> datagrid.Rows(j).Cells(2).Value Then

                If tip <> "Profinet" Then
                    lineb = datagrid.Rows(j).Cells(2).Value
                    sw.WriteLine("B" & ChrW(182) & lineb)

                Else

                    If lineb <> datagrid.Rows(j).Cells(2).Value & "'" & datagrid.Rows(j).Cells(3).Value Then
                        lineb = datagrid.Rows(j).Cells(2).Value & "'" & datagrid.Rows(j).Cells(3).Value
                        sw.WriteLine("B" & ChrW(182) & lineb)
                    End If

                End If


                ' The inner scan runs while column 2 still equals lineb and writes a C line each
                ' time the column 3 and 4 pair changes.
                If tip <> "Profinet" And tip <> "Modbus Rtu Slave" Then

                    linetag = ""
                    For k = j To datagrid.Rows.Count - 2
                        If lineb <> datagrid.Rows(k).Cells(2).Value Then Exit For
                        If linetag <> (datagrid.Rows(k).Cells(3).Value & "'" & datagrid.Rows(k).Cells(4).Value) Then

                            linetag = datagrid.Rows(k).Cells(3).Value & "'" & datagrid.Rows(k).Cells(4).Value
                            sw.WriteLine("C" & ChrW(182) & linetag)

                        End If

                    Next

                End If

            End If
        Next

        ' Second pass over the same group. The columns copied into TempGrid depend on the
        ' protocol: 4 and 5 for Modbus Rtu Slave, 5 and 6 for Profinet, and 6 and 7 otherwise.
        For j = i To datagrid.RowCount - 2

            If brand_ <> datagrid.Rows(j).Cells(0).Value Then Exit For

            If tip = "Modbus Rtu Slave" Then
                TempGrid.Rows.Add(brand_, datagrid.Rows(j).Cells(4).Value, datagrid.Rows(j).Cells(5).Value)
            ElseIf tip = "Profinet" Then
                TempGrid.Rows.Add(brand_, datagrid.Rows(j).Cells(5).Value, datagrid.Rows(j).Cells(6).Value)
            Else
                TempGrid.Rows.Add(brand_, datagrid.Rows(j).Cells(6).Value, datagrid.Rows(j).Cells(7).Value)
            End If

            If tip = "Profinet" Then

                ' Profinet lines carry an empty field right after Tag and another before column 8;
                ' the other protocols write columns 2 to 8 with no empty fields.
                linee = "Tag" & ChrW(182) & ChrW(182) & datagrid.Rows(j).Cells(2).Value & ChrW(182) & datagrid.Rows(j).Cells(3).Value & ChrW(182)
                linee = linee & datagrid.Rows(j).Cells(4).Value & ChrW(182) & datagrid.Rows(j).Cells(5).Value & ChrW(182) & datagrid.Rows(j).Cells(6).Value
                linee = linee & ChrW(182) & datagrid.Rows(j).Cells(7).Value & ChrW(182) & ChrW(182) & datagrid.Rows(j).Cells(8).Value & ChrW(182)

            Else

                linee = "Tag" & ChrW(182) & datagrid.Rows(j).Cells(2).Value & ChrW(182) & datagrid.Rows(j).Cells(3).Value & ChrW(182)
                linee = linee & datagrid.Rows(j).Cells(4).Value & ChrW(182) & datagrid.Rows(j).Cells(5).Value & ChrW(182) & datagrid.Rows(j).Cells(6).Value
                linee = linee & ChrW(182) & datagrid.Rows(j).Cells(7).Value & ChrW(182)
                linee = linee & datagrid.Rows(j).Cells(8).Value & ChrW(182)

            End If

            sw.WriteLine(linee)

        Next

        sw.Close()
        GoTo yaz

' Reports the failing group's column 0, then closes the writer with errors ignored, since sw may
' not have been opened.
hata:
        MessageBox.Show(Err.Description, datagrid.Rows(i).Cells(0).Value & " invalid")
        On Error Resume Next
        sw.Close()

yaz:
        ' GoTo -1 clears the active error so the handler can be armed again; without it, a later
        ' error would not be trapped while still in handler state.
        On Error GoTo -1
        On Error GoTo hata
        ' Once the scan index has reached the last row, every group has been handled; otherwise go
        ' back and look for the next group.
        If i >= datagrid.RowCount - 1 Then GoTo X

        GoTo L10

X:
        ' After all files are written, the builder for this protocol runs, and its errors do not
        ' propagate out of this sub.
        On Error Resume Next
        Select Case tip

            Case "S7 300-400 Mpi"

                MpiNetYap()

            Case "S7-200 Ppi"

                PpiNetYap()

            Case "Modbus Rtu-Tcp Master"

                RtuNetYap()

            Case "Modbus Rtu Slave"

                RtuSlvNetYap()

            Case "Profinet"

                ProfinetNetYap()

            Case "Hostlink"

                HostlinkNetYap()

            Case "Mewtocol"

                MewtocolNetYap()

            Case Else
                MsgBox("Invalid Protocol File")

        End Select
    End Sub
    ''' <summary>
    ''' Builds an output path from the opened file and the column 0 text. For example, file
    ''' "C:\p\a.xyz", ObjeName "N/_L1", start "MpiNet_" and end ".mpi" give "C:\p\a\MpiNet_L1.mpi".
    ''' </summary>
    Public Function DosyaIsmi(ByVal ObjeName As String, ByVal start As String, ByVal end_ As String)

        Dim dosyalar As String
        Dim Ana_Dosya As String

        Ana_Dosya = AnaSayfa.OpenFileDialog1.FileName
        ' Drops the last four characters, such as a dotted three-letter extension, so that the
        ' output goes under a folder named after the opened file.
        Ana_Dosya = Mid(Ana_Dosya, 1, Ana_Dosya.Length - 4)

        Dim d As String()
        d = Split(ObjeName, "/")

        ' Keeps the text after the first '/' without its first character; a name with no '/'
        ' leaves d with one element, and this indexing throws.
        d(1) = Mid(d(1), 2, d(1).Length - 1)
        d(0) = start & d(1)

        dosyalar = Ana_Dosya & "\" & d(0) & end_

        Return dosyalar

    End Function
    ''' <summary>
    ''' Maps the exact texts "False" and "True" to "0" and "1" and passes any other value through
    ''' unchanged.
    ''' </summary>
    Public Function BoolIntGetir(ByVal val As String)
        Select Case val
            Case "False"
                Return "0"
            Case "True"
                Return "1"
            Case Else
                Return val
        End Select
    End Function

    ''' <summary>
    ''' Applies queued Modbus slave values on each tick, where TagTableModbusSetIndex lists
    ''' positions into TagTableModbus and TagTableModbusSetValue.
    ''' </summary>
    Private Sub ModbusSlaveTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModbusSlaveTimer.Tick

        Dim k As Integer
        Dim kk As Integer

        If Connected = False Then

            ' While disconnected, queued values are discarded rather than held for later, and
            ' TrimToSize releases the list's spare capacity.
            TagTableModbusSetIndex.Clear()
            TagTableModbusSetIndex.TrimToSize()

        ElseIf TagTableModbusSetIndex.Count = 0 Then
            Exit Sub
        Else

            If AnaSayfa.RuntimeAcik = True Then

                For k = 0 To TagTableModbusSetIndex.Count - 1

                    kk = TagTableModbusSetIndex.Item(k)

                    ' TagTableModbus holds tag numbers counted from 1, hence the minus 1. With the
                    ' runtime screen open, the value goes through val_gir; otherwise ValueRead
                    ' stores it and ValueWriteToPlc sends it.
                    RuntimeScreen.val_gir(TagTableModbus(kk) - 1, TagTableModbusSetValue(kk), "")

                Next

            Else

                For k = 0 To TagTableModbusSetIndex.Count - 1

                    kk = TagTableModbusSetIndex.Item(k)
                    ValueRead(TagTableModbus(kk) - 1, TagTableModbusSetValue(kk))
                    If Connected = True Then
                        ValueWriteToPlc(TagTableModbus(kk) - 1)
                    End If

                Next

            End If

            ' Clearing after the loop means each queued entry is applied once.
            TagTableModbusSetIndex.Clear()
            TagTableModbusSetIndex.TrimToSize()

        End If

    End Sub

End Class
