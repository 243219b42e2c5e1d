' Loads a saved project into the editor's grids, lists and settings forms. profil_getir first
' reads the main file at the given path: its first line carries a version header, and its
' remaining lines become screen rows in DataGridView1. It then derives a project folder from that
' path and reads a fixed sequence of side files from it, most of them only if present, into
' Tag_Creator, ControlPanel, Alarm and shared lists of this form. The version parsed from the
' header chooses between old and new field layouts in nearly every later step, so it has to be
' known before any side file is read. A side file with too few fields jumps to one shared exit
' that warns, restores the window and resets the project through new_.
Imports System.IO
Imports Microsoft.VisualBasic
Imports Fenvovo.ClientAce.OpcDaClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Neodynamic.SDK.Barcode
Imports Ionic

Partial Public Class AnaSayfa
    Inherits Form

    ''' <summary>
    ''' Reads the whole project in one pass, top to bottom. The order matters. Screen rows come
    ''' first because the per-screen file names are taken from them. Communication tags are loaded
    ''' before the runtime values that are matched against them by name. PLC names are loaded before
    ''' the network builders, and the user grid is filled before the administrator check. Structural
    ''' failures go to Terket, which is shared by every side file. A clean run ends at the Exit Sub
    ''' before that label.
    ''' </summary>
    Private Sub profil_getir(ByVal path As String)

        ' Xp is reused as a counter throughout. It is the line index of the main file, the row
        ' loop index over screens, the field index in the tool strip loop and the line or record
        ' index of several control panel files. It is reset to 0 before each file whose first line
        ' is treated differently.
        Dim Xp As Integer
        ' projectVersion keeps its default 0 when the main file is missing or its header has fewer
        ' than three dot-separated parts. That value 0 also selects the oldest conversions further
        ' down, such as the action field rewrite.
        Dim projectVersion As Integer
        Dim X As Integer
        ' PrevLocation is used only on the Terket path, to put the form back where it stood when
        ' loading began.
        Dim PrevLocation As Point
        Dim project_path As String = ""

        ' The cursor is reset to Default on each exit shown here: after the version rejection,
        ' after a successful load and at the start of Terket.
        Cursor.Current = Cursors.AppStarting
        PrevLocation = Me.Location

        account_name = "Administrator"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String
            Dim haam() As String


            ' Strips the last four characters of the path and appends a backslash. For example,
            ' "C:\P\Demo.abc" becomes "C:\P\Demo\". Path_Revision receives this as the base folder
            ' for every stored file path below. The four characters are removed blindly, so the
            ' path is expected to end in a dot plus a three-letter extension.
            project_path = Mid$(path, 1, path.Length - 4) & "\"

            ' The main file is opened with GetStreamReader, without a version. Every side file
            ' later uses GetStreamReaderWithVer, because the version only becomes known from this
            ' file's first line.
            dosya = GetStreamReader(path)

            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()

                haam = Split(line, "¶")

                ' On the header line (Xp = 0), field 0 is split on dots. With fewer than three
                ' parts, the header is treated as version 0 and field 0 itself goes to ComboBox10.
                ' With three or more parts, GetVer turns the parts into a number, and field 1 goes
                ' to ComboBox10 instead.
                If Xp = 0 Then
                    Dim haam0() As String
                    haam0 = Split(haam(0), ".")
                    If haam0.Length < 3 Then
                        projectVersion = 0
                        ControlPanel.ComboBox10.Text = haam(0)
                    Else
                        projectVersion = GetVer(haam0)
                        ' GetVer returning -1 rejects the project. The reader is closed and new_
                        ' resets the editor, and the method returns directly rather than through
                        ' Terket. So no backup message is shown and the window location is not
                        ' restored.
                        If projectVersion = -1 Then
                            VersiyonHatali = True
                            MsgBox("This project new version!Your DralaLio is old. Project cannot open.")
                            dosya.Close()
                            new_()
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                        ControlPanel.ComboBox10.Text = haam(1)
                    End If

                Else
                    ' Screen rows need at least 15 fields (indices 0 to 14). Shorter lines are
                    ' skipped without any message, but Xp still advances, so only the very first
                    ' line is ever read as the header.
                    If haam.Length > 14 Then
                        DataGridView1.Rows.Add()

                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = haam(0)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = haam(1)
                        ' Fields 2 and 8 hold file paths and are rebased onto project_path through
                        ' Path_Revision, while the surrounding fields are copied as text.
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = Path_Revision(project_path, haam(2))
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = haam(3)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = haam(4)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = haam(5)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = haam(6)
                        ' Field 7 is an ARGB integer stored as text and colours the background of
                        ' column 0. Color.FromArgb receives the string through the language's
                        ' implicit numeric conversion, so a non-numeric value throws here.
                        DataGridView1(0, DataGridView1.RowCount - 1).Style.BackColor = Color.FromArgb(haam(7))
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = Path_Revision(project_path, haam(8))
                        ' Before version 145, cell 8 takes field 9 unchanged and its Tag is set to
                        ' "False". From version 145, field 9 carries "value:tag". For example,
                        ' "abc:True" puts "abc" in the cell and "True" in its Tag.
                        If projectVersion < 145 Then
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = haam(9)
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Tag = "False"
                        Else
                            Dim valueAndTag() As String
                            valueAndTag = Split(haam(9), ":")
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = valueAndTag(0)
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Tag = valueAndTag(1)
                        End If

                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = haam(10)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = haam(11)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(11).Value = haam(12)
                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(12).Value = haam(13)

                        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(13).Value = haam(14)

                        ' Cell 14 defaults to 1000. From version 16, a numeric field 15 is copied
                        ' instead, and a non-numeric field 15 still yields 1000. A line with
                        ' exactly 15 fields at version 16 or later leaves cell 14 empty, because
                        ' neither branch assigns it.
                        If projectVersion >= 16 Then
                            If haam.Length > 15 Then
                                If IsNumeric(haam(15)) = True Then
                                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(14).Value = haam(15)
                                Else
                                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(14).Value = 1000
                                End If
                            End If
                        Else

                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(14).Value = 1000
                        End If

                        ' Field 16 exists only from version 70. Older or shorter rows get 100.
                        If projectVersion >= 70 And haam.Length > 16 Then
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(15).Value = haam(16)

                        Else
                            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(15).Value = 100
                        End If

                    End If
                End If

                ' Incremented for every line, including skipped ones, so the header test above is
                ' true only for the first line of the file.
                Xp = Xp + 1

            Loop

            dosya.Close()
        End If

        ' project_folder is the same stripped path as project_path, but without the trailing
        ' backslash. Every side file below is built as project_folder plus a backslash and a name.
        ' It is also shown in the Terket message. It is computed even when the main file did not
        ' exist.
        project_folder = Mid$(path, 1, path.Length - 4)

        ' cymetecRev runs only for projects older than version 121.
        If projectVersion < 121 Then

            cymetecRev(project_folder)

        End If

        ' IpListYap runs before any side file is read, right after the optional cymetecRev step.
        IpListYap()

        ' Each line of UserObjectList.axf describes one user object. Its image is read from
        ' UserObject_<a>.pic, where a counts the lines processed: 0 for the first, 1 for the
        ' second, and so on. The nth line therefore pairs with the nth picture file, and a missing
        ' picture file makes the FileStream constructor throw.
        path = project_folder & "\UserObjectList.axf"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            Dim a, b As Integer

            dosya = GetStreamReaderWithVer(projectVersion, path)

            a = 0
            Do While dosya.Peek() >= 0
                line = dosya.ReadLine()

                haam = Split(line, "¶")

                If haam.Length >= 1 Then
                    Dim objectNode As New TreeNode(haam(0), 30, 30)
                    Dim picFile As FileStream
                    Dim objectImage As Bitmap
                    picFile = New FileStream(project_folder & "\UserObject_" & a & ".pic", FileMode.Open)
                    ' The stream-backed Bitmap is copied into a new Bitmap before the file is
                    ' closed. GDI+ needs the source stream to stay open for the life of a Bitmap
                    ' built from it, and the copy removes that dependency.
                    Using tmpBmp As New Bitmap(picFile)
                        objectImage = New Bitmap(tmpBmp)
                    End Using
                    picFile.Close()
                    a = a + 1
                    Dim imageText As String
                    imageText = ""
                    ' Rejoins fields 1 to the end with the separator, leaving no trailing
                    ' separator. For example, "Pump¶a¶b" gives node text "Pump" and image Tag
                    ' "a¶b". The node's Tag holds the image, so the text travels with the picture.
                    For b = 1 To haam.Length - 1

                        If b < haam.Length - 1 Then
                            imageText = imageText & haam(b) & "¶"
                        Else
                            imageText &= haam(b)
                        End If
                    Next
                    objectImage.Tag = imageText
                    objectNode.Tag = objectImage
                    UserObjectTreeNode.Add(objectNode)
                End If

            Loop

            dosya.Close()
        End If

        ' Chart series names and tag names go into two parallel lists at the same index. Lines
        ' with fewer than two fields are skipped, so the lists never get out of step.
        path = project_folder & "\ChartSeriesTable.axf"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String


            dosya = GetStreamReaderWithVer(projectVersion, path)

            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()
                haam = Split(line, "¶")
                If haam.Length >= 2 Then
                    ChartSeriName.Add(haam(0))
                    ChartTagName.Add(haam(1))
                End If


            Loop

            dosya.Close()
        End If

        path = project_folder & "\ActiveXFromFile.axf"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String


            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0


                line = dosya.ReadLine()


                ' The raw line is stored whole in ActiveXFromFileStr, and the part before the
                ' first "&" goes to ActiveXFromFile. The two lists grow together. For example,
                ' "a.ocx&x&y" stores the full line and "a.ocx".
                ActiveXFromFileStr.Add(line)
                haam = Split(ActiveXFromFileStr.Item(ActiveXFromFileStr.Count - 1), "&")
                ActiveXFromFile.Add(haam(0))

            Loop

            dosya.Close()
        End If

        'Wave Dosyalarının Okunması
        Dim dizin As String

        ' Every file in the project folder ending in ".sfl" contributes its base name to WaveList.
        ' The folder part is dropped by splitting on backslashes, and the last four characters are
        ' cut off. For example, "C:\P\Demo\Beep.sfl" gives "Beep". ReDim Preserve grows the array
        ' by one each time, so WaveList must already be an array and not Nothing.
        For Each dizin In Directory.GetFiles(project_folder)
            If dizin.EndsWith(".sfl") Then
                Dim namb() As String
                namb = Split(dizin, "\")
                namb(0) = namb(namb.Length - 1)
                namb(0) = Mid$(namb(0), 1, namb(0).Length - 4)
                ReDim Preserve WaveList(WaveList.Length)
                WaveList(WaveList.Length - 1) = namb(0)
            End If
        Next


        ' Only lines with exactly two fields are used. The name goes to ScriptRunType, and the
        ' flag goes to ScriptRunTypeVal at the same index. Any flag text other than "True",
        ' including "true", is stored as False.
        path = project_folder & "\ScriptRunType.rty"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String


            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0
                line = dosya.ReadLine()
                haam = Split(line, "¶")
                If haam.Length = 2 Then
                    ReDim Preserve ScriptRunType(ScriptRunType.Length)
                    ScriptRunType(ScriptRunType.Length - 1) = haam(0)

                    ReDim Preserve ScriptRunTypeVal(ScriptRunTypeVal.Length)
                    If haam(1) = "True" Then
                        ScriptRunTypeVal(ScriptRunTypeVal.Length - 1) = True
                    Else
                        ScriptRunTypeVal(ScriptRunTypeVal.Length - 1) = False
                    End If

                End If

            Loop

            dosya.Close()
        End If

        ' For each screen row, reads the file named by that row's column 1 value plus ".syf" from
        ' the project folder. Each line becomes one object row in DataGridView2, so objects of all
        ' screens end up in the same grid, in screen order.
        For Xp = 0 To DataGridView1.RowCount - 1

            path = project_folder & "\" & DataGridView1.Rows(Xp).Cells(1).Value & ".syf"
            If My.Computer.FileSystem.FileExists(path) = True Then
                Dim dosya As StreamReader
                Dim line As String
                Dim st As String
                Dim haam() As String


                dosya = GetStreamReaderWithVer(projectVersion, path)


                Do While dosya.Peek() >= 0
                    line = dosya.ReadLine()
                    haam = Split(line, "¶")
                    DataGridView2.Rows.Add()
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = haam(0)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = haam(1)

                    st = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value.ToString

                    ' Path rebasing depends on the first six characters of the object type in cell
                    ' 1. Field 2 is rebased only for the listed prefixes, and field 3 only for
                    ' "Pictur". Field 16 is rebased only for "Drawin" objects whose cell 10 is
                    ' "Icon", and field 18 only for "DataGr". Field 19 is rebased for everything
                    ' except "Chart_", and field 20 always.
                    If st.StartsWith("Active") Or st.StartsWith("AlarmV") Or st.StartsWith("Recipe") Or st.StartsWith("Gauge_") Or st.StartsWith("Chart_") Or st.StartsWith("Symbol") Or st.StartsWith("Cutawa") Or st.StartsWith("Pictur") Then
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = Path_Revision(project_path, haam(2))
                    Else
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = haam(2)
                    End If

                    st = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value.ToString
                    If st.StartsWith("Pictur") Then
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = Path_Revision(project_path, haam(3))
                    Else
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = haam(3)
                    End If
                    ' Field 4 is decoded into the column 1 font by font_getir. Fields 5 and 6 are
                    ' ARGB fore colours for columns 1 and 2.
                    DataGridView2(1, DataGridView2.RowCount - 1).Style.Font = font_getir(haam(4))
                    DataGridView2(1, DataGridView2.RowCount - 1).Style.ForeColor = Color.FromArgb(haam(5))
                    DataGridView2(2, DataGridView2.RowCount - 1).Style.ForeColor = Color.FromArgb(haam(6))

                    ' The exact text "16777215" in fields 7 and 8 is mapped to Color.Transparent.
                    ' Any other value is passed to Color.FromArgb as an ARGB integer.
                    If haam(7) = "16777215" Then
                        DataGridView2(1, DataGridView2.RowCount - 1).Style.BackColor = Color.Transparent
                    Else
                        DataGridView2(1, DataGridView2.RowCount - 1).Style.BackColor = Color.FromArgb(haam(7))
                    End If

                    If haam(8) = "16777215" Then
                        DataGridView2(2, DataGridView2.RowCount - 1).Style.BackColor = Color.Transparent
                    Else
                        DataGridView2(2, DataGridView2.RowCount - 1).Style.BackColor = Color.FromArgb(haam(8))
                    End If
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = haam(9)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = haam(10)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = haam(11)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = haam(12)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(8).Value = haam(13)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(9).Value = haam(14)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(10).Value = haam(15)
                    st = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value.ToString

                    If st.StartsWith("Drawin") Then
                        If DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(10).Value = "Icon" Then
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = Path_Revision(project_path, haam(16))
                        Else
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = haam(16)
                        End If
                    Else
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = haam(16)
                    End If
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(12).Value = haam(17)

                    st = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value.ToString

                    If st.StartsWith("DataGr") Then
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(13).Value = Path_Revision(project_path, haam(18))
                    Else
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(13).Value = haam(18)
                    End If

                    st = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value.ToString

                    If st.StartsWith("Chart_") = False Then
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(14).Value = Path_Revision(project_path, haam(19))

                    Else
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(14).Value = haam(19)
                    End If

                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(15).Value = Path_Revision(project_path, haam(20))
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(16).Value = haam(21)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(17).Value = haam(22)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(18).Value = haam(23)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(19).Value = haam(24)

                    ' Version 0 stores the action in field 25 as parts separated by Chr(2), and
                    ' rewrites it only when there are more than six parts. The checks run in a
                    ' fixed order and each overwrites cell 20, so the last match wins: OpenScreen
                    ' over Script over TagToTag over ConsToTag. For example, if opr(0) is "Main"
                    ' and opr(1) is "S1", the result is "OpenScreen/Main" plus Chr(2). If all
                    ' parts are "NotSet", cell 20 stays empty.
                    If projectVersion = 0 Then

                        Dim opr() As String
                        opr = Split(haam(25), Chr(2))
                        If opr.Length > 6 Then
                            If opr(2) <> "NotSet" And opr(3) <> "NotSet" Then
                                DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(20).Value = "ConsToTag/" & opr(2) & "\" & opr(3) & Chr(2)

                            End If

                            If opr(4) <> "NotSet" And opr(5) <> "NotSet" Then
                                DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(20).Value = "TagToTag/" & opr(4) & "\" & opr(5) & Chr(2)

                            End If

                            If opr(1) <> "NotSet" Then
                                DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(20).Value = "Script/" & opr(1) & Chr(2)
                            End If

                            If opr(0) <> "NotSet" Then
                                DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(20).Value = "OpenScreen/" & opr(0) & Chr(2)
                            End If
                        End If


                    Else
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(20).Value = haam(25)

                    End If

                    ' Fields 26 to 36 fill cells 21 to 31, so every .syf line must have at least
                    ' 37 fields. A shorter line raises an index error rather than reaching Terket.
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(21).Value = haam(26)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(22).Value = haam(27)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(23).Value = haam(28)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(24).Value = haam(29)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(25).Value = haam(30)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(26).Value = haam(31)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(27).Value = haam(32)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(28).Value = haam(33)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(29).Value = haam(34)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(30).Value = haam(35)
                    DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(31).Value = haam(36)

                    ' Cell tags 22 and 23 are set only for lines with more than 38 fields, and
                    ' cell tags 29, 30 and 31 only for lines with more than 41. Shorter lines
                    ' leave those tags unset.
                    If haam.Length > 38 Then
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(22).Tag = haam(37)
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(23).Tag = haam(38)
                    End If
                    If haam.Length > 41 Then
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(29).Tag = haam(39)
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(30).Tag = haam(40)
                        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(31).Tag = haam(41)
                    End If

                Loop

                dosya.Close()
            End If
        Next


        ' Each ToolStrip.tso line becomes one TSDatagrid row. The For loop with its If chain
        ' handles field indices 0 to 35 once each, in order. The row is added at index 0, and
        ' every later step writes to the last row. Fields 0–4 fill cells 0–4, fields 5–9 style
        ' columns 1 and 2, and fields 10–35 fill cells 5–30. A line therefore needs at least 36
        ' fields.
        path = project_folder & "\ToolStrip.tso"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String
            Dim haam() As String

            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0


                line = dosya.ReadLine()

                haam = Split(line, "¶")
                For Xp = 0 To 35


                    If Xp = 0 Then
                        TSDatagrid.Rows.Add()
                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(0).Value = haam(Xp)
                    End If

                    If Xp = 1 Then
                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(1).Value = haam(Xp)

                    End If

                    If Xp = 2 Then
                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(2).Value = haam(Xp)

                    End If

                    If Xp = 3 Then
                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(3).Value = haam(Xp)

                    End If

                    If Xp = 4 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(4).Value = haam(Xp)

                    End If


                    If Xp = 5 Then

                        TSDatagrid(1, TSDatagrid.RowCount - 1).Style.Font = font_getir(haam(Xp))

                    End If

                    If Xp = 6 Then

                        TSDatagrid(1, TSDatagrid.RowCount - 1).Style.ForeColor = Color.FromArgb(haam(Xp))

                    End If

                    If Xp = 7 Then

                        TSDatagrid(2, TSDatagrid.RowCount - 1).Style.ForeColor = Color.FromArgb(haam(Xp))

                    End If


                    If Xp = 8 Then

                        ' As in the screen objects, the text "16777215" selects Color.Transparent
                        ' instead of an ARGB conversion, here for the backgrounds of columns 1 and
                        ' 2.
                        If haam(Xp) = "16777215" Then
                            TSDatagrid(1, TSDatagrid.RowCount - 1).Style.BackColor = Color.Transparent
                        Else
                            TSDatagrid(1, TSDatagrid.RowCount - 1).Style.BackColor = Color.FromArgb(haam(Xp))
                        End If

                    End If

                    If Xp = 9 Then

                        If haam(Xp) = "16777215" Then
                            TSDatagrid(2, TSDatagrid.RowCount - 1).Style.BackColor = Color.Transparent
                        Else
                            TSDatagrid(2, TSDatagrid.RowCount - 1).Style.BackColor = Color.FromArgb(haam(Xp))

                        End If

                    End If

                    If Xp = 10 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(5).Value = haam(Xp)

                    End If
                    If Xp = 11 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(6).Value = haam(Xp)

                    End If

                    If Xp = 12 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(7).Value = haam(Xp)

                    End If
                    If Xp = 13 Then

                        ' Fields 13 and 15 are the only tool strip fields holding paths, and they
                        ' are rebased onto project_path like the screen paths.
                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(8).Value = Path_Revision(project_path, haam(Xp))
                    End If
                    If Xp = 14 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(9).Value = haam(Xp)

                    End If

                    If Xp = 15 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(10).Value = Path_Revision(project_path, haam(Xp))
                    End If

                    If Xp = 16 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(11).Value = haam(Xp)

                    End If
                    If Xp = 17 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(12).Value = haam(Xp)

                    End If
                    If Xp = 18 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(13).Value = haam(Xp)

                    End If

                    If Xp = 19 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(14).Value = haam(Xp)

                    End If

                    If Xp = 20 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(15).Value = haam(Xp)
                    End If
                    If Xp = 21 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(16).Value = haam(Xp)
                    End If
                    If Xp = 22 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(17).Value = haam(Xp)
                    End If
                    If Xp = 23 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(18).Value = haam(Xp)
                    End If

                    If Xp = 24 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(19).Value = haam(Xp)
                    End If
                    If Xp = 25 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(20).Value = haam(Xp)
                    End If

                    If Xp = 26 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(21).Value = haam(Xp)
                    End If

                    If Xp = 27 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(22).Value = haam(Xp)
                    End If


                    If Xp = 28 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(23).Value = haam(Xp)
                    End If

                    If Xp = 29 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(24).Value = haam(Xp)
                    End If
                    If Xp = 30 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(25).Value = haam(Xp)
                    End If
                    If Xp = 31 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(26).Value = haam(Xp)
                    End If

                    If Xp = 32 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(27).Value = haam(Xp)
                    End If

                    If Xp = 33 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(28).Value = haam(Xp)
                    End If
                    If Xp = 34 Then

                        ' The same version 0 action rewrite as for screen objects, with the result
                        ' going to cell 29. The later checks again overwrite the earlier ones, so
                        ' OpenScreen takes precedence.
                        If projectVersion = 0 Then


                            Dim opr() As String

                            opr = Split(haam(Xp), Chr(2))
                            If opr.Length > 6 Then

                                If opr(2) <> "NotSet" And opr(3) <> "NotSet" Then
                                    TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(29).Value = "ConsToTag/" & opr(2) & "\" & opr(3) & Chr(2)

                                End If

                                If opr(4) <> "NotSet" And opr(5) <> "NotSet" Then
                                    TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(29).Value = "TagToTag/" & opr(4) & "\" & opr(5) & Chr(2)
                                End If

                                If opr(1) <> "NotSet" Then
                                    TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(29).Value = "Script/" & opr(1) & Chr(2)

                                End If

                                If opr(0) <> "NotSet" Then
                                    TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(29).Value = "OpenScreen/" & opr(0) & Chr(2)

                                End If
                            End If


                        Else

                            TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(29).Value = haam(Xp)
                        End If


                    End If
                    If Xp = 35 Then

                        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(30).Value = haam(Xp)
                    End If
                Next

            Loop

            dosya.Close()
        End If



        ' Records in Communication.hbr may span several physical lines. Lines are appended to Mark
        ' until the text ends with the separator, and a newline is inserted between joined lines.
        ' For example, "A¶B" followed by "C¶" is split as "A¶B" + newline + "C¶". Only records
        ' with more than seven fields are used.
        path = project_folder & "\Communication.hbr"

        Dim tagar As New ArrayList


        If My.Computer.FileSystem.FileExists(path) = True Then

            Dim dosya As StreamReader
            Dim line As String
            Dim Mark As String
            Dim haam() As String

            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()
                Mark = Mark + line

                If Mark.EndsWith("¶") = True Then

                    haam = Split(Mark, "¶")
                    Mark = ""
                    If haam.Length > 7 Then


                        ' After version 107, records are only collected in tagar and added to the
                        ' grid in bulk after the file closes. For versions 98 to 107, each record
                        ' is added at once, and field 4 is rewritten unless it is "Not
                        ' Historical". For example, "A/B" becomes "A,Table1/B", and "A" becomes
                        ' "A,Table1".
                        If projectVersion > 107 Then

                            tagar.Add(haam)
                        Else
                            If projectVersion > 97 Then


                                If haam(4) = "Not Historical" Then
                                    Tag_Creator.DataGridView1.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5), haam(6))
                                    tagar.Add(haam)
                                Else


                                    Dim tm() As String
                                    tm = Split(haam(4), "/")

                                    If tm.Length < 2 Then
                                        Tag_Creator.DataGridView1.Rows.Add(haam(0), haam(1), haam(2), haam(3), tm(0) & ",Table1", haam(5), haam(6))
                                    Else
                                        Tag_Creator.DataGridView1.Rows.Add(haam(0), haam(1), haam(2), haam(3), tm(0) & ",Table1" & "/" & tm(1), haam(5), haam(6))
                                    End If
                                End If
                            Else
                                ' For version 97 and earlier, field 4 is a Boolean in text form,
                                ' converted implicitly. True becomes "Periodically,Table1" and
                                ' False becomes "Not Historical". Text that is not a Boolean
                                ' throws.
                                If haam(4) Then
                                    Tag_Creator.DataGridView1.Rows.Add(haam(0), haam(1), haam(2), haam(3), "Periodically,Table1", haam(5), haam(6))
                                Else

                                    Tag_Creator.DataGridView1.Rows.Add(haam(0), haam(1), haam(2), haam(3), "Not Historical", haam(5), haam(6))
                                End If
                            End If
                        End If
                    End If
                Else

                    Mark = Mark + vbNewLine
                End If

            Loop
            dosya.Close()

            ' Rows.Add(count) creates all rows in one call, and the loop then writes eight cells
            ' from each stored array. Writing starts at row index 0, so the stored tags line up
            ' with the added rows only when Tag_Creator's grid starts empty. The list is cleared
            ' and trimmed afterwards to release the arrays.
            If projectVersion > 107 Then


                Dim rowIndex As Integer
                If tagar.Count > 0 Then
                    Tag_Creator.DataGridView1.Rows.Add(tagar.Count)
                    Dim Var(6) As String
                    For rowIndex = 0 To tagar.Count - 1

                        Var = tagar(rowIndex)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(0).Value = Var(0)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(1).Value = Var(1)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(2).Value = Var(2)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(3).Value = Var(3)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(4).Value = Var(4)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(5).Value = Var(5)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(6).Value = Var(6)
                        Tag_Creator.DataGridView1.Rows(rowIndex).Cells(7).Value = Var(7)
                    Next

                    tagar.Clear()
                    tagar.TrimToSize()

                End If
            End If
        End If


        Xp = 0
        ' Communication.rnt uses the same multi-line record joining as the tag file. For each
        ' record, field 0 goes to rntar and field 1, the tag name, to relarr. A record with two or
        ' fewer fields gets the name "Invalid Tag Name", so it can never match a row by name.
        path = project_folder & "\Communication.rnt"

        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String
            Dim Mark As String

            Dim haam() As String
            Dim rntar, relarr As ArrayList

            rntar = New ArrayList

            relarr = New ArrayList

            dosya = GetStreamReaderWithVer(projectVersion, path)

            Do While dosya.Peek() >= 0
                line = dosya.ReadLine()

                Mark = Mark & line

                If Mark.EndsWith("¶") = True Then
                    haam = Split(Mark, "¶")
                    Mark = ""
                    rntar.Add(haam(0))

                    If haam.Length > 2 Then
                        relarr.Add(haam(1))
                    Else

                        relarr.Add("Invalid Tag Name")

                    End If


                    Xp = Xp + 1


                Else

                    Mark = Mark & vbNewLine
                End If
            Loop

            dosya.Close()
            ' Before version 108, values are applied purely by position, and only when the record
            ' count equals the tag grid's row count. Otherwise no value is applied at all.
            If projectVersion < 108 Then


                If rntar.Count = Tag_Creator.DataGridView1.RowCount Then
                    For Xp = 0 To rntar.Count - 1
                        Tag_Creator.DataGridView1.Rows(Xp).Cells(3).Value = rntar(Xp)
                    Next
                End If
            Else
                ' From version 108 there is a fast path. When the counts match and each name
                ' equals the grid row at the same index, values are applied in place. The first
                ' name mismatch jumps to SoruNCV. If the counts differ, the If block is skipped
                ' and execution also falls into SoruNCV.
                If relarr.Count = Tag_Creator.DataGridView1.RowCount Then
                    For Xp = 0 To rntar.Count - 1


                        If Tag_Creator.DataGridView1.Rows(Xp).Cells(1).Value = relarr.Item(Xp) Then
                            ' A value is written only if integer_kontrol accepts it for the row's
                            ' data type in cell 2. The stored result is then read back from
                            ' Ret_Sayi, so these two calls must stay paired.
                            If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(Xp).Cells(2).Value, rntar.Item(Xp)) Then
                                Tag_Creator.DataGridView1.Rows(Xp).Cells(3).Value = Tag_Creator.Ret_Sayi
                            End If
                        Else
                            GoTo SoruNCV
                        End If
                    Next
                    GoTo SoruBitti
                End If
' The slow path matches by name. It builds a list of grid names and finds each record's name with
' IndexOf, which returns the first match. Duplicate names therefore all land on the first such
' row, and names not in the grid are ignored.
SoruNCV:
                Dim say As Integer

                Dim tmpary As New ArrayList

                For Xp = 0 To Tag_Creator.DataGridView1.RowCount - 1
                    tmpary.Add(Tag_Creator.DataGridView1.Rows(Xp).Cells(1).Value)
                Next
                For Xp = 0 To rntar.Count - 1
                    say = tmpary.IndexOf(relarr.Item(Xp))
                    If say > -1 Then
                        If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(say).Cells(2).Value, rntar.Item(Xp)) Then
                            Tag_Creator.DataGridView1.Rows(say).Cells(3).Value = Tag_Creator.Ret_Sayi
                        End If
                    End If
                Next
SoruBitti:
            End If
        End If

        ' PLC names and their info strings are kept in parallel lists at the same index. Lines
        ' with fewer than two fields are skipped.
        path = project_folder & "\PlcNameList.axf"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)

            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()

                haam = Split(line, "¶")
                If haam.Count >= 2 Then
                    PlcNameListArr.Add(haam(0))
                    PlcInfoListArr.Add(haam(1))

                End If

            Loop

            dosya.Close()
        End If

        ' Network builders run after tags and PLC names are loaded. MPI, PPI and RTU always run.
        ' The others depend on the version: RtuSlv from 33, Profinet from 51, Hostlink from 70 and
        ' Mewtocol from 104.
        Tag_Creator.MpiNetYap()
        Tag_Creator.PpiNetYap()
        Tag_Creator.RtuNetYap()
        If projectVersion >= 33 Then
            Tag_Creator.RtuSlvNetYap()
        End If
        If projectVersion >= 51 Then
            Tag_Creator.ProfinetNetYap()
        End If
        If projectVersion >= 70 Then
            Tag_Creator.HostlinkNetYap()
        End If
        If projectVersion >= 104 Then
            Tag_Creator.MewtocolNetYap()
        End If

        ' These three calls finish the tag side before the control panel files below are read:
        ' OPC_Grid_getir, tag_say and ControlPanel.doldur(False).
        Tag_Creator.OPC_Grid_getir()
        Tag_Creator.tag_say()
        ControlPanel.doldur(False)
        Xp = 0
        ' Schedule.ctr is read into a cleared ScheduleGrid, so Xp doubles as the row index of the
        ' row just added. Every line needs at least nine fields. Fields 0–5 are visible cells, and
        ' fields 6–8 become Tags on cells 0, 1 and 4.
        path = project_folder & "\Schedule.ctr"
        If My.Computer.FileSystem.FileExists(path) = True Then
            ControlPanel.ScheduleGrid.Rows.Clear()
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)

            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()

                haam = Split(line, "¶")

                ' The reader is closed before jumping, because Terket does not close any stream.
                ' The same pattern is repeated for every structural check below.
                If haam.Length < 9 Then dosya.Close() : GoTo Terket


                ControlPanel.ScheduleGrid.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5))
                ControlPanel.ScheduleGrid.Rows(Xp).Cells(0).Tag = haam(6)
                ControlPanel.ScheduleGrid.Rows(Xp).Cells(1).Tag = haam(7)
                ControlPanel.ScheduleGrid.Rows(Xp).Cells(4).Tag = haam(8)
                Xp = Xp + 1
            Loop

            dosya.Close()
        End If


        Xp = 0
        path = project_folder & "\CtrlP.ctr"
        If My.Computer.FileSystem.FileExists(path) = True Then
            ControlPanel.DataGridView1.Rows.Clear()
            ControlPanel.SqlTableDataGrid.Rows.Clear()

            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0
                line = dosya.ReadLine()
                haam = Split(line, "¶")
                If Xp = 0 Then


                    If haam.Length < 13 Then dosya.Close() : GoTo Terket

                    ControlPanel.ComboBox1.SelectedItem = haam(0)
                    ControlPanel.ComboBox2.SelectedItem = haam(1)
                    ControlPanel.ComboBox3.SelectedItem = haam(2)
                    ControlPanel.ComboBox4.SelectedItem = haam(3)
                    ControlPanel.ComboBox5.SelectedItem = haam(4)
                    ControlPanel.ComboBox6.SelectedItem = haam(5)
                    ControlPanel.ComboBox7.SelectedItem = haam(6)
                    ControlPanel.ComboBox8.SelectedItem = haam(7)


                    ControlPanel.NumericUpDown4.Value = haam(8)
                    ControlPanel.NumericUpDown5.Value = haam(9)
                    ControlPanel.NumericUpDown3.Value = haam(10)

                    If haam(11) = 1 Then
                        ControlPanel.CheckBox1.Checked = True
                    Else
                        ControlPanel.CheckBox1.Checked = False
                    End If

                    ' Each optional field is guarded by a length one greater than its index needs.
                    ' For example, field 12 exists at length 13, but CheckBox2 is read only when
                    ' the length is above 13. A 13-field line therefore leaves CheckBox2
                    ' unchanged.
                    If haam.Length > 13 Then


                        If haam(12) = 1 Then
                            ControlPanel.CheckBox2.Checked = True
                        Else
                            ControlPanel.CheckBox2.Checked = False
                        End If

                    End If

                    ' The SQL connection texts come from fields 13–15 only for version 11 or later
                    ' with more than 16 fields. Otherwise fixed default texts are filled in.
                    If projectVersion >= 11 And haam.Length > 16 Then
                        ControlPanel.TextBox6.Text = haam(13)
                        ControlPanel.TextBox7.Text = haam(14)
                        ControlPanel.TextBox8.Text = haam(15)
                    Else
                        ControlPanel.TextBox6.Text = "(local)\DRALALIO"
                        ControlPanel.TextBox7.Text = "YOUR_SQL_PASSWORD"
                        ControlPanel.TextBox8.Text = "sa"
                    End If

                    If haam.Length > 17 Then
                        ControlPanel.RunTimeClsNuUpDown.Value = haam(16)
                    End If

                    If haam.Length > 18 Then
                        ControlPanel.RunTimeOpenNuUpDown.Value = haam(17)
                    End If

                    If haam.Length > 19 Then
                        ControlPanel.SQLTimout.Value = haam(18)

                        ' A non-numeric field 19 falls back to 1000 ms. The preceding SQLTimout
                        ' assignment has no such check and relies on implicit numeric conversion.
                        If IsNumeric(haam(19)) = True Then
                            ControlPanel.TimeBasedScriptMs.Value = haam(19)
                        Else
                            ControlPanel.TimeBasedScriptMs.Value = 1000
                        End If

                    End If

                    If haam.Length > 20 Then
                        If haam(20) = 1 Then
                            ControlPanel.CheckBox16.Checked = True
                        Else
                            ControlPanel.CheckBox16.Checked = False
                        End If
                    End If


                    ' NumericUpDown20 defaults to 3650 unless the line has more than 22 fields.
                    If haam.Length > 22 Then
                        ControlPanel.NumericUpDown20.Value = haam(21)
                    Else
                        ControlPanel.NumericUpDown20.Value = 3650
                    End If

                End If

                If Xp > 0 Then

                    If projectVersion < 108 Then
                        If haam.Length < 4 Then dosya.Close() : GoTo Terket

                        ControlPanel.DataGridView1.Rows.Add(calcul_coz(haam(0)), calcul_coz(haam(1)), calcul_coz(haam(2)))
                    Else
                        If projectVersion < 125 Then

                            If Xp = 1 Then


                                If haam(0) = "TableList" Then


                                    ' Table names are fields 1 to Length-2, so the last field is
                                    ' never added. For example, "TableList¶A¶B¶" splits into four
                                    ' fields and adds "A" and "B".
                                    For X = 1 To haam.Length - 2
                                        ControlPanel.SqlTableDataGrid.Rows.Add(haam(X))
                                    Next

                                End If
                            Else


                                If haam.Length < 4 Then dosya.Close() : GoTo Terket

                                ControlPanel.DataGridView1.Rows.Add(calcul_coz(haam(0)), calcul_coz(haam(1)), calcul_coz(haam(2)))

                            End If

                        Else


                            Select Case Xp
                                Case 1
                                    If haam(0) = "TableList" Then


                                        For X = 1 To haam.Length - 2
                                            ControlPanel.SqlTableDataGrid.Rows.Add(haam(X))
                                        Next

                                    End If
                                Case 2

                                    If haam(0) = "Redundant" Then
                                        ControlPanel.RedPartIpTxtB.Text = haam(1)
                                        ControlPanel.RedPartPortNm.Value = haam(2)
                                        ControlPanel.RedPartTmOutNm.Value = haam(3)
                                        ' Field 4 is converted implicitly to Boolean. When it is
                                        ' False, the other radio button is checked explicitly, so
                                        ' one of the pair always ends up selected.
                                        ControlPanel.RedComDtRdBt.Checked = haam(4)

                                        If ControlPanel.RedComDtRdBt.Checked = False Then
                                            ControlPanel.RedSpDtRdBt.Checked = True
                                        End If
                                        ControlPanel.RedPartDtSrvName.Text = haam(5)
                                        ControlPanel.RedPartDtSrvUser.Text = haam(6)
                                        ControlPanel.RedPartDtSrvPass.Text = haam(7)
                                        ControlPanel.RedPartDtSrvTmOutNm.Value = haam(8)
                                        ControlPanel.RedPartDtName.Text = haam(9)
                                        ControlPanel.RedLocPortNm.Value = haam(10)
                                        ControlPanel.EnbRedCheckBox.Checked = haam(11)
                                        If haam.Length > 13 Then
                                            ControlPanel.RedPartFailCntNm.Value = haam(12)
                                        End If
                                        ' The fail count needs more than 13 fields, and the poke
                                        ' time more than 14. Without the poke time field, it
                                        ' defaults to 1.
                                        If haam.Length > 14 Then
                                            ControlPanel.RedPartPokeTimeNm.Value = haam(13)
                                        Else
                                            ControlPanel.RedPartPokeTimeNm.Value = 1
                                        End If

                                    End If
                                Case Else


                                    If haam.Length < 4 Then dosya.Close() : GoTo Terket

                                    ControlPanel.DataGridView1.Rows.Add(calcul_coz(haam(0)), calcul_coz(haam(1)), calcul_coz(haam(2)))

                            End Select

                        End If
                    End If
                End If

                Xp = Xp + 1

            Loop

            dosya.Close()

            ' After the file is read, the SQL table step depends on the version. Before 108,
            ' sql_table_getir(True) runs. For 108 to 138, it runs twice, with the alarm and event
            ' table flags checked between the calls. For 139, only the event flag is checked, and
            ' later versions call it once. A false flag shows its own message and then goes to
            ' Terket, which shows a second one and skips SQL_SetIdentityColumn.
            If projectVersion < 108 Then
                ControlPanel.sql_table_getir(True)

            Else
                If projectVersion < 139 Then

                    ControlPanel.sql_table_getir(False)
                    If ControlPanel.ModifyAlarmTable = False Then
                        MsgBox("SQL Server Error Message: Alarm Table cannot modify!")
                        GoTo Terket
                    End If

                    If ControlPanel.ModifyEventTable = False Then
                        MsgBox("SQL Server Error Message: Event Table cannot modify!")
                        GoTo Terket
                    End If

                    ControlPanel.sql_table_getir(False)
                Else
                    If projectVersion = 139 Then
                        ControlPanel.sql_table_getir(False)
                        If ControlPanel.ModifyEventTable = False Then
                            MsgBox("SQL Server Error Message: Event Table cannot modify!")
                            GoTo Terket
                        End If

                        ControlPanel.sql_table_getir(False)
                    Else
                        ControlPanel.sql_table_getir(False)
                    End If
                End If
            End If
            ControlPanel.SQL_SetIdentityColumn()

        End If
        Xp = 0
        path = project_folder & "\CtrlP.net"
        If My.Computer.FileSystem.FileExists(path) = True Then

            ControlPanel.DataGridView3.Rows.Clear()
            Dim tmnm As New ArrayList
            Dim dosya As StreamReader
            Dim line As String

            Dim haam(), vals() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)

            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()


                haam = Split(line, "¶")
                If Xp = 0 Then

                    If haam.Length < 9 Then dosya.Close() : GoTo Terket
                    ' CheckBox3 is only ever set to True here, never cleared, so its state before
                    ' loading survives when field 1 is not "1".
                    If haam(1) = "1" Then
                        ControlPanel.CheckBox3.Checked = True
                    End If

                    ControlPanel.IpComboBox.Items.Clear()

                    ' Field 2 is a list of addresses separated by "/", loaded into a cleared combo
                    ' box with the first entry selected. Split always returns at least one
                    ' element, so index 0 exists.
                    vals = Split(haam(2), "/")
                    For X = 0 To vals.Length - 1
                        ControlPanel.IpComboBox.Items.Add(vals(X))
                    Next
                    ControlPanel.IpComboBox.SelectedIndex = 0

                    ControlPanel.TextBox2.Text = haam(3)
                    ControlPanel.NumericUpDown1.Value = haam(4)
                    ControlPanel.NumericUpDown2.Value = haam(5)

                    ControlPanel.NumericUpDown6.Value = haam(6)
                    ControlPanel.NumericUpDown7.Value = haam(7)


                    ' Field 0 values 0 to 3 each check one of four radio buttons. Any other value
                    ' leaves the previous selection as it was.
                    If haam(0) = 0 Then
                        ControlPanel.RadioButton1.Checked = True
                    End If

                    If haam(0) = 1 Then
                        ControlPanel.RadioButton2.Checked = True
                    End If

                    If haam(0) = 2 Then
                        ControlPanel.RadioButton3.Checked = True
                    End If
                    If haam(0) = 3 Then
                        ControlPanel.RadioButton4.Checked = True
                    End If

                    If projectVersion >= 60 Then
                        If haam(8) = 1 Then
                            ControlPanel.CheckBox12.Checked = True
                        Else
                            ControlPanel.CheckBox12.Checked = False
                        End If
                        ControlPanel.NumericUpDown12.Value = haam(9)
                        ControlPanel.NumericUpDown13.Value = haam(10)

                        ' Before version 110, field 11 is a list of page names separated by
                        ' Chr(2). The last element is skipped, and each page is added with the
                        ' defaults "Home & Each Page" and "All Users". From 110, field 11 is a
                        ' flag and field 12 holds entries split on "#". For example, "P1#True"
                        ' gives the defaults, "P1#False" gives "Nothing", and "P1#x#y" gives "x"
                        ' and "y". A bare "P1" gives the defaults again.
                        If projectVersion < 110 Then
                            Dim Sayferler() As String
                            Sayferler = Split(haam(11), Chr(2))

                            For X = 0 To Sayferler.Length - 2
                                ControlPanel.DataGridView9.Rows.Add(Sayferler(X), "Home & Each Page", "All Users")
                            Next
                            ControlPanel.CheckBox13.Checked = False
                        Else
                            If haam(11) = 1 Then
                                ControlPanel.CheckBox13.Checked = True
                            End If
                            Dim Sayferler() As String
                            Sayferler = Split(haam(12), Chr(2))

                            For X = 0 To Sayferler.Length - 2
                                Dim Sayferler2() As String
                                Sayferler2 = Split(Sayferler(X), "#")
                                If Sayferler2.Length = 2 Then
                                    If Sayferler2(1) = "True" Then
                                        ControlPanel.DataGridView9.Rows.Add(Sayferler2(0), "Home & Each Page", "All Users")
                                    Else
                                        ControlPanel.DataGridView9.Rows.Add(Sayferler2(0), "Nothing", "All Users")
                                    End If
                                Else
                                    If Sayferler2.Length > 2 Then
                                        ControlPanel.DataGridView9.Rows.Add(Sayferler2(0), Sayferler2(1), Sayferler2(2))

                                    Else
                                        ControlPanel.DataGridView9.Rows.Add(Sayferler2(0), "Home & Each Page", "All Users")
                                    End If
                                End If
                            Next


                        End If

                        ' Fields 13–17 are read only when the line has more than 13 fields. Within
                        ' that branch, CheckBox17 and CheckBox18 default to True when their fields
                        ' are missing. With 13 or fewer fields, all five controls keep their
                        ' earlier state.
                        If haam.Length > 13 Then
                            If haam(13) = 1 Then
                                ControlPanel.CheckBox14.Checked = True
                            Else
                                ControlPanel.CheckBox14.Checked = False
                            End If
                            If haam.Length > 14 Then
                                ControlPanel.TextBox1.Text = haam(14)
                            End If


                            If haam.Length > 15 Then
                                If haam(15) = 1 Then
                                    ControlPanel.CheckBox15.Checked = True
                                Else
                                    ControlPanel.CheckBox15.Checked = False
                                End If
                            End If

                            If haam.Length > 16 Then
                                If haam(16) = 1 Then
                                    ControlPanel.CheckBox17.Checked = True
                                Else
                                    ControlPanel.CheckBox17.Checked = False
                                End If
                            Else
                                ControlPanel.CheckBox17.Checked = True
                            End If

                            If haam.Length > 17 Then
                                If haam(17) = 1 Then
                                    ControlPanel.CheckBox18.Checked = True
                                Else
                                    ControlPanel.CheckBox18.Checked = False
                                End If
                            Else
                                ControlPanel.CheckBox18.Checked = True
                            End If

                        End If
                        If haam.Length > 18 Then
                            ControlPanel.NumericUpDown19.Value = haam(18)
                        Else
                            ControlPanel.NumericUpDown19.Value = 1
                        End If

                        ' Two further flags, a Modbus address list separated by "/" and
                        ' NumericUpDown21 are read only above version 155 and with more than 22
                        ' fields. The Modbus list is not given a selected index.
                        If projectVersion > 155 Then
                            If haam.Length > 22 Then
                                If haam(19) = "1" Then
                                    ControlPanel.CheckBox19.Checked = True
                                Else
                                    ControlPanel.CheckBox19.Checked = False
                                End If

                                If haam(20) = "1" Then
                                    ControlPanel.CheckBox20.Checked = True
                                Else
                                    ControlPanel.CheckBox20.Checked = False
                                End If

                                ControlPanel.ModbusIpComboBox.Items.Clear()
                                vals = Split(haam(21), "/")
                                For X = 0 To vals.Length - 1
                                    ControlPanel.ModbusIpComboBox.Items.Add(vals(X))
                                Next
                                ControlPanel.NumericUpDown21.Value = haam(22)
                            End If
                        End If
                    End If

                Else
                    If projectVersion < 138 Then
                        ControlPanel.DataGridView3.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5))
                    Else

                        tmnm.Add(haam)
                    End If

                End If
                Xp = Xp + 1
            Loop

            dosya.Close()


            ' The bulk add works like the tag bulk add. It adds tmnm.Count rows and then writes
            ' six cells from index 0, so it matches the cleared DataGridView3. The Var(5)
            ' declaration is replaced by each stored array.
            If projectVersion > 137 Then


                Dim rowIndex As Integer
                If tmnm.Count > 0 Then
                    ControlPanel.DataGridView3.Rows.Add(tmnm.Count)
                    Dim Var(5) As String
                    For rowIndex = 0 To tmnm.Count - 1

                        Var = tmnm(rowIndex)
                        ControlPanel.DataGridView3.Rows(rowIndex).Cells(0).Value = Var(0)
                        ControlPanel.DataGridView3.Rows(rowIndex).Cells(1).Value = Var(1)
                        ControlPanel.DataGridView3.Rows(rowIndex).Cells(2).Value = Var(2)
                        ControlPanel.DataGridView3.Rows(rowIndex).Cells(3).Value = Var(3)
                        ControlPanel.DataGridView3.Rows(rowIndex).Cells(4).Value = Var(4)
                        ControlPanel.DataGridView3.Rows(rowIndex).Cells(5).Value = Var(5)
                    Next

                    tmnm.Clear()
                    tmnm.TrimToSize()

                End If
            End If

        End If


        Xp = 0
        path = project_folder & "\CtrlP.msg"
        If My.Computer.FileSystem.FileExists(path) = True Then

            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)
            Do While dosya.Peek() >= 0
                line = dosya.ReadLine()
                haam = Split(line, "¶")

                If Xp = 0 Then

                    If haam.Length < 17 Then dosya.Close() : GoTo Terket
                    ControlPanel.ComboBox13.Text = haam(0)
                    ControlPanel.ComboBox12.SelectedItem = haam(1)
                    ControlPanel.ComboBox11.SelectedItem = haam(2)
                    ControlPanel.ComboBox9.SelectedItem = haam(3)

                    ControlPanel.NumericUpDown8.Value = haam(4)
                    ControlPanel.NumericUpDown9.Value = haam(5)
                    ControlPanel.NumericUpDown10.Value = haam(6)

                    ControlPanel.NumericUpDown11.Value = haam(7)

                    ' As with CheckBox3, CheckBox4 and CheckBox5 can only be turned on here, never
                    ' off.
                    If haam(8) = "1" Then
                        ControlPanel.CheckBox4.Checked = True
                    End If

                    If haam(9) = "1" Then
                        ControlPanel.CheckBox5.Checked = True
                    End If


                    ControlPanel.TextBox12.Text = haam(10)

                    ControlPanel.TextBox15.Text = haam(11)

                    ControlPanel.TextBox14.Text = haam(12)
                    ControlPanel.TextBox13.Text = haam(13)
                    ControlPanel.TextBox19.Text = haam(14)
                    ControlPanel.TextBox17.Text = haam(15)

                    If haam.Length > 17 Then

                        ' Field 16 equal to "2" selects the script radio button. Any other value,
                        ' or a line of 17 fields or fewer, selects the GSM radio button.
                        Select Case haam(16)
                            Case "2"
                                ControlPanel.GsmScriptRadio.Checked = True
                            Case Else
                                ControlPanel.GsmRadio.Checked = True
                        End Select
                    Else
                        ControlPanel.GsmRadio.Checked = True
                    End If
                End If

                If Xp = 1 Then
                    For X = 0 To haam.Length - 2
                        ControlPanel.ComboBox14.Items.Add(haam(X))
                    Next
                End If

                If Xp = 2 Then
                    For X = 0 To haam.Length - 2
                        ControlPanel.ComboBox15.Items.Add(haam(X))
                    Next
                End If

                Xp = Xp + 1

            Loop

            dosya.Close()
        End If

        ' Runs after the user rows are loaded. The first row named "Administrator" with a
        ' non-empty column 1 disables a fixed set of toolbar buttons and ends the search.
        ' Administrator rows with an empty column 1 do not stop the loop.
        For X = 0 To ControlPanel.DataGridView1.RowCount - 1
            If ControlPanel.DataGridView1.Rows(X).Cells(0).Value = "Administrator" Then

                If ControlPanel.DataGridView1.Rows(X).Cells(1).Value <> "" Then
                    ToolStripButtonBackup.Enabled = False
                    CreateShortcut.Enabled = False
                    ToolStripButton3.Enabled = False
                    ToolStripButton4.Enabled = False
                    ToolStripButton9.Enabled = False
                    ToolStripButton6.Enabled = False
                    ToolStripButton8.Enabled = False
                    ToolStripDropDownButton2.Enabled = False
                    Exit For
                End If

            End If
        Next
        ' Each print template line needs at least eight fields, and field 2 is rebased as a path.
        ' With exactly eight fields, orientation defaults to "Portrait" even though field 7
        ' exists. Only nine or more fields use field 7. Each template name is also added to
        ' TemplateCombo.
        path = project_folder & "\CtrlP.ptm"
        If My.Computer.FileSystem.FileExists(path) = True Then
            ControlPanel.DataGridView4.Rows.Clear()

            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()

                haam = Split(line, "¶")
                If haam.Length < 8 Then dosya.Close() : GoTo Terket

                If haam.Length < 9 Then
                    ControlPanel.DataGridView4.Rows.Add(haam(0), haam(1), Path_Revision(project_path, haam(2)), haam(3), haam(4), haam(5), haam(6), "Portrait")
                Else
                    ControlPanel.DataGridView4.Rows.Add(haam(0), haam(1), Path_Revision(project_path, haam(2)), haam(3), haam(4), haam(5), haam(6), haam(7))
                End If
                ControlPanel.TemplateCombo.Items.Add(haam(0))

            Loop

            dosya.Close()
        End If

        ' Each line needs at least ten fields. Fields 0–5 are cells, and fields 6–8 set the font,
        ' fore colour and back colour of column 3. Unlike the screen grids, there is no
        ' Transparent mapping here.
        path = project_folder & "\CtrlP.pob"
        If My.Computer.FileSystem.FileExists(path) = True Then
            ControlPanel.DataGridView5.Rows.Clear()

            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()

                haam = Split(line, "¶")
                If haam.Length < 10 Then dosya.Close() : GoTo Terket
                ControlPanel.DataGridView5.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5))

                ControlPanel.DataGridView5(3, ControlPanel.DataGridView5.RowCount - 1).Style.Font = font_getir(haam(6))

                ControlPanel.DataGridView5(3, ControlPanel.DataGridView5.RowCount - 1).Style.ForeColor = Color.FromArgb(haam(7))

                ControlPanel.DataGridView5(3, ControlPanel.DataGridView5.RowCount - 1).Style.BackColor = Color.FromArgb(haam(8))
            Loop

            dosya.Close()
        End If

        ' Barcode reader lines need at least four fields. Three become cells, and the name in
        ' field 0 is also offered in BarcodeReaderTempCombo.
        path = project_folder & "\CtrlP.brd"
        If My.Computer.FileSystem.FileExists(path) = True Then
            ControlPanel.BarcodeReaderGrid.Rows.Clear()
            Dim dosya As StreamReader
            Dim line As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0

                line = dosya.ReadLine()
                haam = Split(line, "¶")
                If haam.Length < 4 Then dosya.Close() : GoTo Terket
                ControlPanel.BarcodeReaderGrid.Rows.Add(haam(0), haam(1), haam(2))
                ControlPanel.BarcodeReaderTempCombo.Items.Add(haam(0))
            Loop

            dosya.Close()
        End If

        ' Report records use the same multi-line joining, with tom as the buffer. Records with
        ' fewer than 30 fields are skipped through teretla without aborting the load. How many
        ' fields are taken depends on the record's length. At 43 or more, 42 fields are used. At
        ' 42, 41 fields plus "Standart Query" are used. At 41, 40 fields, an empty text and
        ' "Standart Query" are used. From 30 to 40, 29 fields are used.
        path = project_folder & "\CtrlP.rpt"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim dosya As StreamReader
            Dim line, tom As String

            Dim haam() As String
            dosya = GetStreamReaderWithVer(projectVersion, path)


            Do While dosya.Peek() >= 0


                line = dosya.ReadLine()
                tom = tom + line

                If tom.EndsWith("¶") Then
                    haam = Split(tom, "¶")
                    tom = ""

                    If haam.Length < 30 Then GoTo teretla

                    If haam.Length >= 43 Then
                        ControlPanel.ReportDatagrid.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5), haam(6), haam(7), haam(8), haam(9), haam(10), haam(11), haam(12), haam(13), haam(14), haam(15), haam(16), haam(17), haam(18), haam(19), haam(20), haam(21), haam(22), haam(23), haam(24), haam(25), haam(26), haam(27), haam(28), haam(29), haam(30), haam(31), haam(32), haam(33), haam(34), haam(35), haam(36), haam(37), haam(38), haam(39), haam(40), haam(41))
                    ElseIf haam.Length >= 42 Then
                        ControlPanel.ReportDatagrid.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5), haam(6), haam(7), haam(8), haam(9), haam(10), haam(11), haam(12), haam(13), haam(14), haam(15), haam(16), haam(17), haam(18), haam(19), haam(20), haam(21), haam(22), haam(23), haam(24), haam(25), haam(26), haam(27), haam(28), haam(29), haam(30), haam(31), haam(32), haam(33), haam(34), haam(35), haam(36), haam(37), haam(38), haam(39), haam(40), "Standart Query")
                    ElseIf haam.Length = 41 Then
                        ControlPanel.ReportDatagrid.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5), haam(6), haam(7), haam(8), haam(9), haam(10), haam(11), haam(12), haam(13), haam(14), haam(15), haam(16), haam(17), haam(18), haam(19), haam(20), haam(21), haam(22), haam(23), haam(24), haam(25), haam(26), haam(27), haam(28), haam(29), haam(30), haam(31), haam(32), haam(33), haam(34), haam(35), haam(36), haam(37), haam(38), haam(39), "", "Standart Query")
                    Else
                        ControlPanel.ReportDatagrid.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), haam(5), haam(6), haam(7), haam(8), haam(9), haam(10), haam(11), haam(12), haam(13), haam(14), haam(15), haam(16), haam(17), haam(18), haam(19), haam(20), haam(21), haam(22), haam(23), haam(24), haam(25), haam(26), haam(27), haam(28))
                    End If
                    ControlPanel.ReportTemplate.Items.Add(haam(0))
                Else
                    tom = tom + vbNewLine

                End If
teretla:
            Loop
            dosya.Close()
        End If


        Xp = 0
        ' Alarm.alr mixes a settings line with alarm rows. A line with fewer than five fields, or
        ' a short line other than "PrintFunction", aborts through Terket. Lines with 13 or more
        ' fields are alarm rows in one of three layouts, told apart by exact length.
        path = project_folder & "\Alarm.alr"
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim FileOkum As StreamReader
            Dim line As String

            Dim haam() As String

            FileOkum = GetStreamReaderWithVer(projectVersion, path)

            Do While FileOkum.Peek() >= 0

                line = FileOkum.ReadLine()

                haam = Split(line, "¶")
                If haam.Length < 13 Then
                    If haam.Length < 5 Then FileOkum.Close() : GoTo Terket
                    If haam(0) = "PrintFunction" Then

                        If haam(1) = "True" Then
                            Alarm.CheckBox1.Checked = True
                        Else
                            Alarm.CheckBox1.Checked = False
                        End If

                        If haam(2) = "True" Then
                            Alarm.CheckBox2.Checked = True
                        Else
                            Alarm.CheckBox2.Checked = False
                        End If

                        If haam(3) = "True" Then
                            Alarm.CheckBox3.Checked = True
                        Else
                            Alarm.CheckBox3.Checked = False
                        End If
                        Alarm.NumericUpDown1.Value = Val(haam(4))
                        ' The font and CheckBox4 are read only when the PrintFunction line has at
                        ' least seven fields. Both stay unchanged otherwise.
                        If haam.Length >= 7 Then
                            Alarm.Button2.Font = font_getir(haam(5))

                            If haam(6) = "True" Then
                                Alarm.CheckBox4.Checked = True
                            Else
                                Alarm.CheckBox4.Checked = False
                            End If

                        End If
                        ' TerketIm closes the reader and leaves the loop. Any lines after the
                        ' PrintFunction line are therefore never read, and that line is expected
                        ' to come last.
                        GoTo TerketIm
                    Else
                        FileOkum.Close()
                        GoTo Terket
                    End If
                Else
                    If haam.Length = 32 Then
                        ' A 32-field row passes the whole array as cell values. Flags 20–23 equal
                        ' to 1 lock cells 1, 2, 4 and 7 and grey them. Field 24 becomes the Tag of
                        ' cell 5, and fields 25–30 are fore and back ARGB pairs for cells 16–18.
                        ' Cells 20 and 21 are then cleared.
                        Alarm.AlarmGrid.Rows.Add(haam)

                        If haam(20) = 1 Then
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(1).ReadOnly = True
                            Alarm.AlarmGrid(1, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                        End If
                        If haam(21) = 1 Then
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(2).ReadOnly = True
                            Alarm.AlarmGrid(2, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                        End If
                        If haam(22) = 1 Then
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(4).ReadOnly = True
                            Alarm.AlarmGrid(4, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                        End If
                        If haam(23) = 1 Then
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(7).ReadOnly = True
                            Alarm.AlarmGrid(7, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                        End If

                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(5).Tag = haam(24)

                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.ForeColor = Color.FromArgb(haam(25))
                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.BackColor = Color.FromArgb(haam(26))

                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.ForeColor = Color.FromArgb(haam(27))
                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.BackColor = Color.FromArgb(haam(28))

                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.ForeColor = Color.FromArgb(haam(29))
                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.BackColor = Color.FromArgb(haam(30))
                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(20).Value = ""
                        Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(21).Value = ""
                    Else
                        If haam.Length = 34 Then
                            ' The 34-field layout matches the 32-field one, except that cells 20
                            ' and 21 take fields 31 and 32 instead of being cleared.
                            Alarm.AlarmGrid.Rows.Add(haam)

                            If haam(20) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(1).ReadOnly = True
                                Alarm.AlarmGrid(1, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If
                            If haam(21) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(2).ReadOnly = True
                                Alarm.AlarmGrid(2, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If
                            If haam(22) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(4).ReadOnly = True
                                Alarm.AlarmGrid(4, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If
                            If haam(23) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(7).ReadOnly = True
                                Alarm.AlarmGrid(7, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(5).Tag = haam(24)

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.ForeColor = Color.FromArgb(haam(25))
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.BackColor = Color.FromArgb(haam(26))

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.ForeColor = Color.FromArgb(haam(27))
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.BackColor = Color.FromArgb(haam(28))

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.ForeColor = Color.FromArgb(haam(29))
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.BackColor = Color.FromArgb(haam(30))
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(20).Value = haam(31)
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(21).Value = haam(32)
                        Else

                            ' Any other length of 13 or more is the oldest layout. Eight cells are
                            ' added with cell 5 left empty, and the remaining columns are filled
                            ' with defaults or with values derived from the old fields.
                            Alarm.AlarmGrid.Rows.Add(haam(0), haam(1), haam(2), haam(3), haam(4), "", haam(6), haam(7))

                            ' Cell 8 takes a Boolean from field 12 only for version 11 or later
                            ' with more than 13 fields. Otherwise it keeps the grid's default.
                            If projectVersion >= 11 And haam.Length > 13 Then

                                If haam(12) = 1 Then
                                    Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(8).Value = True
                                Else

                                    Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(8).Value = False
                                End If

                            End If

                            If projectVersion >= 16 And haam.Length > 15 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(9).Value = haam(13)
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(10).Value = haam(14)

                                ' Cells 11 and 12 take fields 15 and 16 when those exist for
                                ' version 50 or later. Otherwise they repeat fields 13 and 14, so
                                ' all four cells hold the same pair.
                                If projectVersion >= 50 And haam.Length > 17 Then
                                    Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(11).Value = haam(15)
                                    Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(12).Value = haam(16)
                                Else
                                    Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(11).Value = haam(13)
                                    Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(12).Value = haam(14)

                                End If

                            End If


                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.ForeColor = Color.Black


                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.ForeColor = Color.Black

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.ForeColor = Color.Black

                            ' Field 5 equal to "Alarm" sets cell 13 to "1" with a salmon
                            ' background. Anything else sets "2" with a lemon chiffon background.
                            ' Cells 16–18 get the matching "back:fore" text built by ConvertToRbg
                            ' with a black foreground, the same pair the newer layouts keep as
                            ' colours.
                            If haam(5) = "Alarm" Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(13).Value = "1"
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Value = ConvertToRbg(Color.Salmon.ToArgb) & ":" & ConvertToRbg(Color.Black.ToArgb)
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Value = ConvertToRbg(Color.Salmon.ToArgb) & ":" & ConvertToRbg(Color.Black.ToArgb)
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Value = ConvertToRbg(Color.Salmon.ToArgb) & ":" & ConvertToRbg(Color.Black.ToArgb)

                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.BackColor = Color.Salmon
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.BackColor = Color.Salmon
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.BackColor = Color.Salmon
                            Else

                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(13).Value = "2"
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Value = ConvertToRbg(Color.LemonChiffon.ToArgb) & ":" & ConvertToRbg(Color.Black.ToArgb)
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Value = ConvertToRbg(Color.LemonChiffon.ToArgb) & ":" & ConvertToRbg(Color.Black.ToArgb)
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Value = ConvertToRbg(Color.LemonChiffon.ToArgb) & ":" & ConvertToRbg(Color.Black.ToArgb)

                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(16).Style.BackColor = Color.LemonChiffon
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(17).Style.BackColor = Color.LemonChiffon
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(18).Style.BackColor = Color.LemonChiffon

                            End If

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(14).Value = "1"
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(15).Value = "False/"
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(19).Value = ""

                            ' In the old layout, the lock flags are fields 8–11, not 20–23. They
                            ' lock and grey the same cells 1, 2, 4 and 7.
                            If haam(8) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(1).ReadOnly = True
                                Alarm.AlarmGrid(1, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If
                            If haam(9) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(2).ReadOnly = True
                                Alarm.AlarmGrid(2, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If
                            If haam(10) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(4).ReadOnly = True
                                Alarm.AlarmGrid(4, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If
                            If haam(11) = 1 Then
                                Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(7).ReadOnly = True
                                Alarm.AlarmGrid(7, Alarm.AlarmGrid.RowCount - 1).Style.ForeColor = Color.Silver
                            End If

                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(5).Tag = ""


                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(20).Value = ""
                            Alarm.AlarmGrid.Rows(Alarm.AlarmGrid.RowCount - 1).Cells(21).Value = ""
                        End If
                    End If
                End If



            Loop
' TerketIm is reached both by the PrintFunction jump and by falling out of the loop at the end of
' the file. In both cases the reader is closed here.
TerketIm:
            FileOkum.Close()
        End If

        ' The title comes from OpenFileDialog1.FileName rather than the path argument, which was
        ' reused for the side files. Exit Sub keeps a successful load from running into Terket
        ' below.
        Me.Text = "DralaLio " & OpenFileDialog1.FileName
        Cursor.Current = Cursors.Default
        Exit Sub
' Terket is the shared failure exit for every structural check. The reader was already closed at
' the jump, and the message points to the Backup subfolder of project_folder.
Terket:
        Cursor.Current = Cursors.Default
        MsgBox("Project file is wrong, please use backup file here: " & project_folder.ToString & "\Backup\")
        ' PrevLocation holds the location from the start of this method, so the form returns there
        ' and is resized to 800 by 600 before it is reset.
        Me.Location = PrevLocation
        Me.Height = 600
        Me.Width = 800

        ' The dialog file name is cleared before new_ resets the editor, so the failed project's
        ' name is not kept for the next title or open.
        OpenFileDialog1.FileName = ""
        new_()
    End Sub

End Class
