' Saves the open project to disk as a main profile file at the given path plus a folder named
' after that path minus its last four characters. The folder holds one text file per area: pages,
' tool strip, tag table, schedules, control panel settings, alarms and user-object images. Each
' record is one line whose fields are joined with ¶ and read straight from grid cells, cell
' styles, cell Tags and controls on AnaSayfa, ControlPanel, Tag_Creator and Alarm. The script
' writer has to close first, or the save stops before any file is touched. After that the files
' are written one after another, each opened for overwrite and closed before the next, and any
' runtime error goes to a single handler that reports it and returns False.
Imports Tulpep.ActiveDirectoryObjectPicker
Imports System.ComponentModel
Imports Fenvovo.ClientAce.OpcDaClient
Imports inat.Ethernet.SLMP
Imports Fenvovo.ClientAce.BrowseControls
Imports System.Security.Cryptography
Imports DralaLio.ModbusTCP
Imports DralaLio.ModbusRTU
Imports Word = Microsoft.Office.Interop.Word
Imports System.Net.Mail
Imports System.Windows.forms
Imports System.io
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Management
Imports Ionic.Zip
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Net.NetworkInformation
Imports System.Math
Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form
#Region "Proje Kaydet"
    ''' <summary>
    ''' Returns True once every file is written, and False when ScriptWriterClose refuses or any
    ''' step fails. The folder name is path without its last four characters, e.g.
    ''' "D:\Proj\Line1.abc" gives "D:\Proj\Line1", and it is kept in project_folder for every side
    ''' file. The parameter path is then reused to hold the side file currently being written.
    ''' </summary>
    Public Function profil_kaydet(ByVal path As String)
        ' From here on, any runtime error jumps to kys, which shows the message, closes the open
        ' writer and returns False; files finished before the error keep their new contents.
        On Error GoTo kys
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Validates the focused control so a value still being edited is accepted before the grids
        ' and boxes are read.
        Me.Validate()
        Tag_Creator.Tag_Creator_kapaniyor()

        ' While the Connection_On button is showing, its click handler runs before saving, the
        ' same as a user click.
        If Connection_On.Visible = True Then
            Connection_On.PerformClick()
        End If
        If Tag_Creator.Visible = True Then
            Connection_Off.Visible = True
        End If

        ' ScriptWriterClose must succeed before anything is written; on False the cursor is
        ' restored and the save ends with nothing changed on disk.
        If ScriptWriterClose() = False Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End If
        ' Kept so the window title can show the saved path once the save succeeds.
        OpenFileDialog1.FileName = path

        project_folder = Mid(path, 1, path.Length - 4)
        ' Dir returns an empty string when the folder does not exist; it is then created so the
        ' side files below have somewhere to go.
        If Dir(project_folder, FileAttribute.Directory) = "" Then
            MkDir(project_folder)
        End If
        ' Opened with append set to False, so the main file is replaced, never extended; every
        ' side file below is opened the same way.
        Dim objWriter As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
        'form boyutlarını kaydet //Ana Sayfa
        Dim Satir As String
        Dim textSatir As String


        ' Header line: version, the ComboBox10 text on ControlPanel, then this form's height,
        ' width and screen position, each closed by ¶.
        Satir = Versiyon & "¶" & ControlPanel.ComboBox10.Text & "¶" & Me.Height & "¶" & Me.Width & "¶" & Location.X & "¶" & Location.Y & "¶"
        objWriter.WriteLine(Satir)

        ' One line per page row. Fields are positional: cells 0 to 6, the back colour of cell 0 as
        ' an ARGB integer, cell 7, cell 8 as value:tag, then cells 9 to 15. That makes seventeen
        ' fields with no trailing ¶, so inserting a field moves every later one.
        For a As Integer = 0 To DataGridView1.RowCount - 1
            'dış data grid
            textSatir = DataGridView1.Rows(a).Cells(0).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(1).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(2).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(3).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(4).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(5).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(6).Value
            textSatir &= "¶" & DataGridView1(0, a).Style.BackColor.ToArgb
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(7).Value
            ' Cell 8 stores both its value and its Tag in one field, split by a colon, e.g. value
            ' "A" with Tag 3 gives "A:3".
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(8).Value & ":" & DataGridView1.Rows(a).Cells(8).Tag
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(9).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(10).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(11).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(12).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(13).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(14).Value
            textSatir &= "¶" & DataGridView1.Rows(a).Cells(15).Value


            objWriter.WriteLine(textSatir)

        Next
        objWriter.Close()


        ' Each node's Tag must be a Bitmap whose own Tag holds a string. The image goes to
        ' UserObject_<index>.pic and the line carries the node text and that string, so the third
        ' line pairs with UserObject_2.pic. When the list is empty this file is not rewritten, and
        ' a copy left by an earlier save stays as it was.
        If UserObjectTreeNode.Count > 0 Then
            path = project_folder & "\UserObjectList.axf"
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            For a As Integer = 0 To UserObjectTreeNode.Count - 1
                Dim Mynode As TreeNode = UserObjectTreeNode.Item(a)
                Dim myPic As Bitmap = Mynode.Tag
                Dim MyTextPic As String = myPic.Tag
                Dim newPath As String
                newPath = project_folder & "\UserObject_" & a & ".pic"
                ' Save replaces the image for this index. Numbering follows the list, so after a
                ' node is removed the later images move down one number.
                myPic.Save(newPath)
                objWriter.WriteLine(Mynode.Text & "¶" & MyTextPic)
            Next
            objWriter.Close()
        End If

        'Chart seriesting sql yolu
        If ChartSeriName.Count > 0 Then
            ' ChartSeriName and ChartTagName are read by the same index, so ChartTagName needs at
            ' least as many items. As with the user objects, nothing is written when the list is
            ' empty.
            path = project_folder & "\ChartSeriesTable.axf"
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            For a As Integer = 0 To ChartSeriName.Count - 1
                objWriter.WriteLine(ChartSeriName.Item(a) & "¶" & ChartTagName.Item(a))
            Next
            objWriter.Close()
        End If
        'Activex Dosya yolu
        If ActiveXFromFileStr.Count > 0 Then
            ' One entry per line, written only when there is at least one entry.
            path = project_folder & "\ActiveXFromFile.axf"
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            For a As Integer = 0 To ActiveXFromFileStr.Count - 1
                objWriter.WriteLine(ActiveXFromFileStr.Item(a))
            Next
            objWriter.Close()
        End If
        'Surekli yada agirlikli olarak calıscak olan scriptler
        If ScriptRunType.Length > -1 Then
            ' ScriptRunType and ScriptRunTypeVal are paired by index, and each line holds one
            ' ¶-joined pair.
            path = project_folder & "\ScriptRunType.rty"
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            For a As Integer = 0 To ScriptRunType.Length - 1
                objWriter.WriteLine(ScriptRunType(a) & "¶" & ScriptRunTypeVal(a))
            Next
            objWriter.Close()
        End If


        ' Sayfa olusturuldu
        For a As Integer = 0 To DataGridView1.RowCount - 1
            ' Each page row gets its own .syf file named from cell 1. The file holds the
            ' DataGridView2 rows whose cell 0 equals that name, in grid order. A page with no
            ' matching rows still gets an empty file, and two pages with the same name write the
            ' same file twice with the same lines.
            path = project_folder & "\" & DataGridView1.Rows(a).Cells(1).Value & ".syf"
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            For b As Integer = 0 To DataGridView2.RowCount - 1
                If DataGridView1.Rows(a).Cells(1).Value = DataGridView2.Rows(b).Cells(0).Value Then
                    ' Field order: cells 0 to 3, the column 1 font as encoded by font_gotur, fore
                    ' colours of columns 1 and 2, back colours of columns 1 and 2, cells 4 to 31,
                    ' then the Tags of cells 22, 23, 29, 30 and 31. Every field ends with ¶.
                    textSatir = DataGridView2.Rows(b).Cells(0).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(1).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(2).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(3).Value & "¶"
                    textSatir &= font_gotur(DataGridView2(1, b).Style.Font) & "¶"
                    textSatir &= DataGridView2(1, b).Style.ForeColor.ToArgb & "¶"
                    textSatir &= DataGridView2(2, b).Style.ForeColor.ToArgb & "¶"
                    textSatir &= DataGridView2(1, b).Style.BackColor.ToArgb & "¶"
                    textSatir &= DataGridView2(2, b).Style.BackColor.ToArgb & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(4).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(5).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(6).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(7).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(8).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(9).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(10).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(11).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(12).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(13).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(14).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(15).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(16).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(17).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(18).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(19).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(20).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(21).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(22).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(23).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(24).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(25).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(26).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(27).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(28).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(29).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(30).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(31).Value & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(22).Tag & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(23).Tag & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(29).Tag & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(30).Tag & "¶"
                    textSatir &= DataGridView2.Rows(b).Cells(31).Tag & "¶"
                    objWriter.WriteLine(textSatir)

                End If

            Next
            objWriter.Close()

        Next


        ' Tool strip rows: cells 0 to 4, the column 1 font, fore and back colours of columns 1 and
        ' 2, then cells 5 to 30, each closed by ¶. Unlike page rows, no cell Tags are saved.
        path = project_folder & "\ToolStrip.tso"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
        For a As Integer = 0 To TSDatagrid.RowCount - 1
            textSatir = TSDatagrid.Rows(a).Cells(0).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(1).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(2).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(3).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(4).Value & "¶"
            textSatir &= font_gotur(TSDatagrid(1, a).Style.Font) & "¶"
            textSatir &= TSDatagrid(1, a).Style.ForeColor.ToArgb & "¶"
            textSatir &= TSDatagrid(2, a).Style.ForeColor.ToArgb & "¶"
            textSatir &= TSDatagrid(1, a).Style.BackColor.ToArgb & "¶"
            textSatir &= TSDatagrid(2, a).Style.BackColor.ToArgb & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(5).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(6).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(7).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(8).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(9).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(10).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(11).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(12).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(13).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(14).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(15).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(16).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(17).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(18).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(19).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(20).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(21).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(22).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(23).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(24).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(25).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(26).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(27).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(28).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(29).Value & "¶"
            textSatir &= TSDatagrid.Rows(a).Cells(30).Value & "¶"
            objWriter.WriteLine(textSatir)
        Next
        objWriter.Close()

        'Communication Kayıt
        path = project_folder & "\Communication.hbr"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        Dim endOffset As Integer = 1
        If Array.IndexOf(Tag_Creator.TagTableTagName, "ServerConnectionFault") > -1 Then
            endOffset = 22
        End If

        ' With endOffset at 1 every tag row is written; when "ServerConnectionFault" is among the tag
        ' names endOffset becomes 22 and the last 21 rows are left out. For example, 100 rows write
        ' rows 0 to 78, and under 22 rows nothing is written.
        For a As Integer = 0 To Tag_Creator.DataGridView1.RowCount - endOffset
            ' Eight cells per tag row, each closed by ¶.
            textSatir = Tag_Creator.DataGridView1.Rows(a).Cells(0).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(1).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(2).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(3).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(4).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(5).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(6).Value & "¶"
            textSatir &= Tag_Creator.DataGridView1.Rows(a).Cells(7).Value & "¶"
            objWriter.WriteLine(textSatir)
        Next
        objWriter.Close()

        'Profil kaydet
        On Error Resume Next
        ' Resume Next keeps a failure while reading oProcess.Id, or inside
        ' Communication_rnt_doldur, from aborting the save. In VB an error raised in an If
        ' condition resumes into the Then block, so such a failure also leads to the
        ' Communication_rnt_doldur call.
        If Not IsNumeric(oProcess.Id) Then
            Communication_rnt_doldur()
        End If

        ' Error handling returns to kys before the Tag_Creator save calls, so a failure in any of
        ' them ends this save with False.
        On Error GoTo kys
        Tag_Creator.MpiNetKaydet()
        Tag_Creator.PpiNetKaydet()
        Tag_Creator.RtuNetKaydet()
        Tag_Creator.RtuSlvNetKaydet()
        Tag_Creator.ProfinetNetKaydet()
        Tag_Creator.HostlinkNetKaydet()
        Tag_Creator.MewtocolNetKaydet()

        'veri combobox listesini kaydet
        Dim dataList As New ArrayList

        ' Collects each top-level node that has children as "node text¶first child text", in the
        ' fixed order TreeView2, 4, 3, 5, 6, 7, 8. Childless nodes are left out; for example, a
        ' node "P1" whose first child is "X" gives "P1¶X".
        For Each MyNode As TreeNode In Tag_Creator.TreeView2.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next
        For Each MyNode As TreeNode In Tag_Creator.TreeView4.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next
        For Each MyNode As TreeNode In Tag_Creator.TreeView3.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next
        For Each MyNode As TreeNode In Tag_Creator.TreeView5.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next
        For Each MyNode As TreeNode In Tag_Creator.TreeView6.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next
        For Each MyNode As TreeNode In Tag_Creator.TreeView7.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next
        For Each MyNode As TreeNode In Tag_Creator.TreeView8.Nodes
            If MyNode.Nodes.Count > 0 Then
                dataList.Add(MyNode.Text & "¶" & MyNode.Nodes(0).Text)
            End If
        Next

        ' PlcNameList.axf is rewritten only when something was collected; otherwise any earlier
        ' copy stays.
        If dataList.Count > 0 Then

            path = project_folder & "\PlcNameList.axf"
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            For a As Integer = 0 To dataList.Count - 1
                objWriter.WriteLine(dataList.Item(a))
            Next
            objWriter.Close()
        End If

        'zamanlama profili oluştur
        path = project_folder & "\Schedule.ctr"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        Satir = ""
        ' The grid's last row is not written; with 5 rows, only rows 0 to 3 are saved.
        For a As Integer = 0 To ControlPanel.ScheduleGrid.RowCount - 2
            Satir = ControlPanel.ScheduleGrid.Rows(a).Cells(0).Value & "¶"
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(1).Value & "¶"
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(2).Value & "¶"
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(3).Value & "¶"
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(4).Value & "¶"
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(5).Value & "¶"
            ' Cells 0, 1 and 4 of every saved row must carry a Tag, since ToString on a missing
            ' one fails and sends the save to kys.
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(0).Tag.ToString & "¶" 'Interval
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(1).Tag.ToString & "¶"
            Satir &= ControlPanel.ScheduleGrid.Rows(a).Cells(4).Tag.ToString & "¶"
            objWriter.WriteLine(Satir)
        Next
        objWriter.Close()

        path = project_folder & "\CtrlP.ctr"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
        Dim Ctrlstr As String
        ' First line of CtrlP.ctr: the ComboBox1 to 8 selections, then NumericUpDown4, 5 and 3,
        ' followed by the two check box flags written as 1 or 0.
        Ctrlstr = ControlPanel.ComboBox1.SelectedItem & "¶" & ControlPanel.ComboBox2.SelectedItem & "¶" & ControlPanel.ComboBox3.SelectedItem & "¶" & ControlPanel.ComboBox4.SelectedItem & "¶" & ControlPanel.ComboBox5.SelectedItem & "¶" & ControlPanel.ComboBox6.SelectedItem & "¶" & ControlPanel.ComboBox7.SelectedItem & "¶" & ControlPanel.ComboBox8.SelectedItem & "¶" & ControlPanel.NumericUpDown4.Value & "¶" & ControlPanel.NumericUpDown5.Value & "¶" & ControlPanel.NumericUpDown3.Value & "¶"
        If ControlPanel.CheckBox1.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If
        If ControlPanel.CheckBox2.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If

        Ctrlstr = Ctrlstr & ControlPanel.TextBox6.Text & "¶" & ControlPanel.TextBox7.Text & "¶" & ControlPanel.TextBox8.Text & "¶"
        ' Then three text boxes, the four runtime and timing numbers, the CheckBox16 flag and
        ' NumericUpDown20, each closed by ¶.
        Ctrlstr = Ctrlstr & ControlPanel.RunTimeClsNuUpDown.Value & "¶" & ControlPanel.RunTimeOpenNuUpDown.Value & "¶" & ControlPanel.SQLTimout.Value & "¶" & ControlPanel.TimeBasedScriptMs.Value & "¶"

        If ControlPanel.CheckBox16.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If

        Ctrlstr &= ControlPanel.NumericUpDown20.Value & "¶"

        objWriter.WriteLine(Ctrlstr)

        ' The second line starts with the marker TableList, followed by cell 0 of each
        ' SqlTableDataGrid row, each closed by ¶.
        Ctrlstr = "TableList¶"
        For a As Integer = 0 To ControlPanel.SqlTableDataGrid.Rows.Count - 1
            Ctrlstr = Ctrlstr & ControlPanel.SqlTableDataGrid.Rows(a).Cells(0).Value & "¶"
        Next
        objWriter.WriteLine(Ctrlstr)

        'Redundant
        Ctrlstr = "Redundant¶"
        ' The third line, marked Redundant, holds thirteen partner settings. Its two check box
        ' states are written with Boolean.ToString as True or False, not as the 1 or 0 used on the
        ' first line.
        Ctrlstr &= ControlPanel.RedPartIpTxtB.Text & "¶" & ControlPanel.RedPartPortNm.Value & "¶" & ControlPanel.RedPartTmOutNm.Value & "¶" & ControlPanel.RedComDtRdBt.Checked.ToString & "¶" & ControlPanel.RedPartDtSrvName.Text & "¶" & ControlPanel.RedPartDtSrvUser.Text & "¶" & ControlPanel.RedPartDtSrvPass.Text & "¶" & ControlPanel.RedPartDtSrvTmOutNm.Value & "¶" & ControlPanel.RedPartDtName.Text & "¶" & ControlPanel.RedLocPortNm.Value & "¶" & ControlPanel.EnbRedCheckBox.Checked.ToString & "¶" & ControlPanel.RedPartFailCntNm.Value & "¶" & ControlPanel.RedPartPokeTimeNm.Value & "¶"
        objWriter.WriteLine(Ctrlstr)

        'batch fixed def kayıtlar

        For a As Integer = 0 To ControlPanel.DataGridView1.RowCount - 2
            ' From the fourth line on, each batch row except the grid's last is written as three
            ' cells passed through calcul. The stored text is therefore calcul's result, not the
            ' raw cell value.
            Ctrlstr = calcul(ControlPanel.DataGridView1.Rows(a).Cells(0).Value) & "¶"
            Ctrlstr = Ctrlstr & calcul(ControlPanel.DataGridView1.Rows(a).Cells(1).Value) & "¶"
            Ctrlstr = Ctrlstr & calcul(ControlPanel.DataGridView1.Rows(a).Cells(2).Value) & "¶"
            objWriter.WriteLine(Ctrlstr)
        Next
        objWriter.Close()

        ' Ctrlstr merkezi oluşturuluyor
        path = project_folder & "\CtrlP.net"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        ' The CtrlP.net settings line starts with the code of the checked mode button: 0 to 3 for
        ' RadioButton1 to 4.
        If ControlPanel.RadioButton1.Checked = True Then
            Ctrlstr = "0¶" 'Batch Default diger üçü config file cevrilince 12hour mode ve batchdefautlar gelecek yani 12hour ve mode1 gelir
        End If
        If ControlPanel.RadioButton2.Checked = True Then
            Ctrlstr = "1¶"
        End If
        If ControlPanel.RadioButton3.Checked = True Then
            Ctrlstr = "2¶"
        End If
        If ControlPanel.RadioButton4.Checked = True Then
            Ctrlstr = "3¶"
        End If

        If ControlPanel.CheckBox3.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If

        Satir = ""
        ' IpComboBox items are joined with / and have no trailing slash. For example, items A, B
        ' and C give A/B/C, and an empty list gives an empty field.
        For b As Integer = 0 To ControlPanel.IpComboBox.Items.Count - 1
            If b < ControlPanel.IpComboBox.Items.Count - 1 Then
                Satir = Satir & ControlPanel.IpComboBox.Items.Item(b) & "/"
            Else
                Satir = Satir & ControlPanel.IpComboBox.Items.Item(b)
            End If
        Next


        ' Then the IP list, TextBox2, NumericUpDown1, 2, 6 and 7, the CheckBox12 flag,
        ' NumericUpDown12 and 13, and the CheckBox13 flag, each closed by ¶.
        Ctrlstr = Ctrlstr & Satir & "¶" & ControlPanel.TextBox2.Text & "¶" & ControlPanel.NumericUpDown1.Value & "¶" & ControlPanel.NumericUpDown2.Value & "¶"
        Ctrlstr = Ctrlstr & ControlPanel.NumericUpDown6.Value & "¶" & ControlPanel.NumericUpDown7.Value & "¶"

        If ControlPanel.CheckBox12.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If

        Ctrlstr = Ctrlstr & ControlPanel.NumericUpDown12.Value & "¶" & ControlPanel.NumericUpDown13.Value & "¶"

        If ControlPanel.CheckBox13.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If


        ' Every DataGridView9 row, the last included, becomes cell0#cell1#cell2 followed by
        ' Chr(2). The rows are appended right after the CheckBox13 flag's ¶, so they all share one
        ' field split by Chr(2). Cells 1 and 2 must hold values, because ToString on an empty cell
        ' fails into kys.
        For a As Integer = 0 To ControlPanel.DataGridView9.RowCount - 1 'ModbusTcp DB index
            Ctrlstr &= ControlPanel.DataGridView9.Rows(a).Cells(0).Value & "#" & ControlPanel.DataGridView9.Rows(a).Cells(1).Value.ToString & "#" & ControlPanel.DataGridView9.Rows(a).Cells(2).Value.ToString & Chr(2)
        Next

        ' From here the separator comes before each field instead of after it, so the ¶ that opens
        ' the CheckBox14 flag also closes the Chr(2) list.
        If ControlPanel.CheckBox14.Checked = True Then
            Ctrlstr = Ctrlstr & "¶1"
        Else
            Ctrlstr = Ctrlstr & "¶0"
        End If
        Ctrlstr = Ctrlstr & "¶" & ControlPanel.TextBox1.Text

        If ControlPanel.CheckBox15.Checked = True Then
            Ctrlstr = Ctrlstr & "¶1"
        Else
            Ctrlstr = Ctrlstr & "¶0"
        End If
        If ControlPanel.CheckBox17.Checked = True Then
            Ctrlstr = Ctrlstr & "¶1"
        Else
            Ctrlstr = Ctrlstr & "¶0"
        End If
        If ControlPanel.CheckBox18.Checked = True Then
            Ctrlstr = Ctrlstr & "¶1"
        Else
            Ctrlstr = Ctrlstr & "¶0"
        End If
        Ctrlstr = Ctrlstr & "¶" & ControlPanel.NumericUpDown19.Value

        If ControlPanel.CheckBox19.Checked = True Then
            Ctrlstr = Ctrlstr & "¶1"
        Else
            Ctrlstr = Ctrlstr & "¶0"
        End If
        If ControlPanel.CheckBox20.Checked = True Then
            Ctrlstr = Ctrlstr & "¶1"
        Else
            Ctrlstr = Ctrlstr & "¶0"
        End If

        'Modbus ip ayarı
        Satir = "¶"
        ' Satir starts with ¶, so the /-joined Modbus IP list becomes its own field.
        ' NumericUpDown21 follows it, and the line ends without a trailing ¶.
        For b As Integer = 0 To ControlPanel.ModbusIpComboBox.Items.Count - 1
            If b < ControlPanel.ModbusIpComboBox.Items.Count - 1 Then
                Satir = Satir & ControlPanel.ModbusIpComboBox.Items.Item(b) & "/"
            Else
                Satir = Satir & ControlPanel.ModbusIpComboBox.Items.Item(b)
            End If
        Next
        Ctrlstr &= Satir & "¶" & ControlPanel.NumericUpDown21.Value

        objWriter.WriteLine(Ctrlstr)

        'Dataloger kayıt
        For a As Integer = 0 To ControlPanel.DataGridView3.RowCount - 1
            ' After the settings line, CtrlP.net holds one line per DataGridView3 row, with six
            ' fields and no trailing ¶.
            Ctrlstr = ControlPanel.DataGridView3.Rows(a).Cells(0).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView3.Rows(a).Cells(1).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView3.Rows(a).Cells(2).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView3.Rows(a).Cells(3).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView3.Rows(a).Cells(4).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView3.Rows(a).Cells(5).Value
            objWriter.WriteLine(Ctrlstr)
        Next
        objWriter.Close()

        path = project_folder & "\CtrlP.msg"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        ' First line of CtrlP.msg: four combo texts, four numbers, two 1/0 flags, six text boxes,
        ' then a mode field that is 2 when GsmScriptRadio is checked and 0 otherwise.
        Ctrlstr = ControlPanel.ComboBox13.Text & "¶" & ControlPanel.ComboBox12.Text & "¶" & ControlPanel.ComboBox11.Text & "¶" & ControlPanel.ComboBox9.Text & "¶"
        Ctrlstr = Ctrlstr & ControlPanel.NumericUpDown8.Value & "¶" & ControlPanel.NumericUpDown9.Value & "¶" & ControlPanel.NumericUpDown10.Value & "¶" & ControlPanel.NumericUpDown11.Value & "¶"

        If ControlPanel.CheckBox4.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If

        If ControlPanel.CheckBox5.Checked = True Then
            Ctrlstr = Ctrlstr & "1¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If
        Ctrlstr = Ctrlstr & ControlPanel.TextBox12.Text & "¶" & ControlPanel.TextBox15.Text & "¶" & ControlPanel.TextBox14.Text & "¶" & ControlPanel.TextBox13.Text & "¶" & ControlPanel.TextBox19.Text & "¶" & ControlPanel.TextBox17.Text & "¶"
        If ControlPanel.GsmScriptRadio.Checked = True Then
            Ctrlstr = Ctrlstr & "2¶"
        Else
            Ctrlstr = Ctrlstr & "0¶"
        End If
        objWriter.WriteLine(Ctrlstr)

        ' Lines two and three list the items of ComboBox14 and ComboBox15, each item closed by ¶.
        ' An empty list still writes an empty line, which keeps each list on its own line number.
        Satir = ""
        For a As Integer = 0 To ControlPanel.ComboBox14.Items.Count - 1
            Satir = Satir & ControlPanel.ComboBox14.Items.Item(a).ToString & "¶"
        Next
        objWriter.WriteLine(Satir)

        Satir = ""
        For a As Integer = 0 To ControlPanel.ComboBox15.Items.Count - 1
            Satir = Satir & ControlPanel.ComboBox15.Items.Item(a).ToString & "¶"
        Next

        objWriter.WriteLine(Satir)
        objWriter.Close()

        path = project_folder & "\CtrlP.ptm"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        ' Eight cells per DataGridView4 row, each closed by ¶.
        For a As Integer = 0 To ControlPanel.DataGridView4.RowCount - 1
            Ctrlstr = ControlPanel.DataGridView4.Rows(a).Cells(0).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(1).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(2).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(3).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(4).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(5).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(6).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.DataGridView4.Rows(a).Cells(7).Value & "¶"
            objWriter.WriteLine(Ctrlstr)

        Next
        objWriter.Close()

        path = project_folder & "\CtrlP.rpt"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        For a As Integer = 0 To ControlPanel.ReportDatagrid.RowCount - 1
            Satir = ""
            ' Reads a fixed 42 cells, 0 to 41, from every report row, so ReportDatagrid needs at
            ' least 42 columns or the save fails into kys.
            For b As Integer = 0 To 41
                Satir = Satir & ControlPanel.ReportDatagrid.Rows(a).Cells(b).Value & "¶"
            Next
            objWriter.WriteLine(Satir)
        Next
        objWriter.Close()

        path = project_folder & "\CtrlP.pob"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
        ' Six cells, then the font, fore colour and back colour of column 3.
        For a As Integer = 0 To ControlPanel.DataGridView5.RowCount - 1
            textSatir = ControlPanel.DataGridView5.Rows(a).Cells(0).Value & "¶"
            textSatir &= ControlPanel.DataGridView5.Rows(a).Cells(1).Value & "¶"
            textSatir &= ControlPanel.DataGridView5.Rows(a).Cells(2).Value & "¶"
            textSatir &= ControlPanel.DataGridView5.Rows(a).Cells(3).Value & "¶"
            textSatir &= ControlPanel.DataGridView5.Rows(a).Cells(4).Value & "¶"
            textSatir &= ControlPanel.DataGridView5.Rows(a).Cells(5).Value & "¶"
            textSatir &= font_gotur(ControlPanel.DataGridView5(3, a).Style.Font) & "¶"
            textSatir &= ControlPanel.DataGridView5(3, a).Style.ForeColor.ToArgb & "¶"
            textSatir &= ControlPanel.DataGridView5(3, a).Style.BackColor.ToArgb & "¶"
            objWriter.WriteLine(textSatir)
        Next
        objWriter.Close()

        path = project_folder & "\CtrlP.brd" ' barcode reader ctrlp
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
        ' Three cells per barcode reader row.
        For a As Integer = 0 To ControlPanel.BarcodeReaderGrid.RowCount - 1
            Ctrlstr = ControlPanel.BarcodeReaderGrid.Rows(a).Cells(0).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.BarcodeReaderGrid.Rows(a).Cells(1).Value & "¶"
            Ctrlstr = Ctrlstr & ControlPanel.BarcodeReaderGrid.Rows(a).Cells(2).Value & "¶"
            objWriter.WriteLine(Ctrlstr)
        Next
        objWriter.Close()

        path = project_folder & "\Alarm.alr"
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)

        ' Each alarm row: cells 0 to 19, the ReadOnly state of cells 1, 2, 4 and 7 as 1 or 0, the
        ' Tag of cell 5, fore and back colours of columns 16, 17 and 18, then cells 20 and 21.
        For a As Integer = 0 To Alarm.AlarmGrid.RowCount - 1
            Satir = ""
            For b As Integer = 0 To 19
                Satir = Satir & Alarm.AlarmGrid.Rows(a).Cells(b).Value & "¶"
            Next
            If Alarm.AlarmGrid.Rows(a).Cells(1).ReadOnly = True Then
                Satir = Satir & "1¶"
            Else
                Satir = Satir & "0¶"
            End If
            If Alarm.AlarmGrid.Rows(a).Cells(2).ReadOnly = True Then
                Satir = Satir & "1¶"
            Else
                Satir = Satir & "0¶"
            End If
            If Alarm.AlarmGrid.Rows(a).Cells(4).ReadOnly = True Then
                Satir = Satir & "1¶"
            Else
                Satir = Satir & "0¶"
            End If
            If Alarm.AlarmGrid.Rows(a).Cells(7).ReadOnly = True Then
                Satir = Satir & "1¶"
            Else
                Satir = Satir & "0¶"
            End If

            ' Cell 5 must carry a Tag, since ToString on a missing one ends the save in kys.
            Satir = Satir & Alarm.AlarmGrid.Rows(a).Cells(5).Tag.ToString & "¶" & Alarm.AlarmGrid(16, a).Style.ForeColor.ToArgb & "¶" & Alarm.AlarmGrid(16, a).Style.BackColor.ToArgb & "¶"
            Satir = Satir & Alarm.AlarmGrid(17, a).Style.ForeColor.ToArgb & "¶" & Alarm.AlarmGrid(17, a).Style.BackColor.ToArgb & "¶"
            Satir = Satir & Alarm.AlarmGrid(18, a).Style.ForeColor.ToArgb & "¶" & Alarm.AlarmGrid(18, a).Style.BackColor.ToArgb & "¶"
            Satir = Satir & Alarm.AlarmGrid.Rows(a).Cells(20).Value & "¶" & Alarm.AlarmGrid.Rows(a).Cells(21).Value & "¶"

            objWriter.WriteLine(Satir)

        Next
        ' The closing line, marked PrintFunction, stores the print options. Its check boxes are
        ' written as True or False, and the Button2 font goes through font_gotur like the grid
        ' fonts.
        Satir = "PrintFunction¶" & Alarm.CheckBox1.Checked & "¶" & Alarm.CheckBox2.Checked & "¶" & Alarm.CheckBox3.Checked & "¶" & Alarm.NumericUpDown1.Value
        Satir &= "¶" & font_gotur(Alarm.Button2.Font) & "¶" & Alarm.CheckBox4.Checked
        objWriter.WriteLine(Satir)

        objWriter.Close()

        ' Reached only after every file is written: the title shows the saved path and
        ' kayıt_profil is cleared.
        Me.Text = "DralaLio " & OpenFileDialog1.FileName

        kayıt_profil = False
        Cursor.Current = System.Windows.Forms.Cursors.Default
        Return True

' Reports the error and closes whichever writer is open so that file is released. Files finished
' before the failure keep their new contents, and those not yet reached keep whatever an earlier
' save left.
kys:    MsgBox(Err.Description)
        If objWriter IsNot Nothing Then objWriter.Close()
        Return False
    End Function
#End Region
End Class
