' Validates and fills the tag table of a partial UserControl, and handles its project New, Open
' and Save buttons. HataKontrol walks DataGridView1 row by row. For each row it checks the address
' against its memory-area prefix and range, generates names through TagNameBul, and flags names
' that also appear in DataGridView1, DataGridView2 or NotAvaTagName. It normalizes the start and
' write values through integer_kontrol and the Ret_Sayi field. When the Connect control is
' disabled and col is 4, it checks only the column-4 value of the row held in the row field,
' copies it into column 7 of the matching DataGridView2 row and, if the value changed, queues that
' row in the YazVar and YazRowNo slots. The button handlers share FileName_: when it is empty,
' Save goes through Save As, and New and Open clear it before the grids and tree are refilled.
Imports System.Xml.Linq

Imports System.Threading.Thread

Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns the next free automatic name. It finds the largest numeric suffix N of any "Tag_N"
    ''' in DataGridView1 column 1, DataGridView2 column 4 or NotAvaTagName, and adds one. The three
    ''' maxima start at 0, so with no such names the result is "Tag_1". For example, maxima of 3, 7
    ''' and 5 select Tag2 and return "Tag_8". Names such as "Tag_" or "Tag_x" are skipped by the
    ''' length and IsNumeric checks.
    ''' </summary>
    Function TagNameBul()

        Dim Tag1, Tag2, Tag3 As Integer
        Dim NameArr As String
        Dim yol As String

        For a = 0 To DataGridView1.RowCount - 1
            If (DataGridView1.Rows(a).Cells(1).Value <> "") Then
                If (DataGridView1.Rows(a).Cells(1).Value.ToString.StartsWith("Tag_")) Then
                    If (DataGridView1.Rows(a).Cells(1).Value.ToString.Length > 4) Then
                        ' Mid is 1-based, so starting at position 5 with a length of Length minus
                        ' 4 takes everything after the "Tag_" prefix; "Tag_12" gives "12".
                        NameArr = Mid(DataGridView1.Rows(a).Cells(1).Value, 5, DataGridView1.Rows(a).Cells(1).Value.ToString.Length - 4)
                        If (IsNumeric(NameArr)) Then
                            ' NameArr is a string, so this comparison and the assignment below
                            ' depend on Visual Basic's implicit numeric conversion, which the
                            ' IsNumeric check makes possible.
                            If (NameArr > Tag1) Then
                                Tag1 = NameArr
                            End If
                        End If
                    End If
                End If
            End If
        Next

        For a = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(a).Cells(4).Value <> "" Then
                If (DataGridView2.Rows(a).Cells(4).Value.ToString.StartsWith("Tag_")) Then
                    If (DataGridView2.Rows(a).Cells(4).Value.ToString.Length > 4) Then
                        NameArr = Mid(DataGridView2.Rows(a).Cells(4).Value, 5, DataGridView2.Rows(a).Cells(4).Value.ToString.Length - 4)
                        If (IsNumeric(NameArr)) Then
                            If (NameArr > Tag2) Then
                                Tag2 = NameArr
                            End If
                        End If
                    End If
                End If
            End If
        Next

        For a = 0 To (NotAvaTagName.Count - 1)
            If NotAvaTagName(a) <> "" Then
                If (NotAvaTagName(a).ToString.StartsWith("Tag_")) Then
                    If (NotAvaTagName(a).ToString.Length > 4) Then
                        NameArr = Mid(NotAvaTagName(a), 5, NotAvaTagName(a).ToString.Length - 4)
                        If (IsNumeric(NameArr)) Then
                            If (NameArr > Tag3) Then
                                Tag3 = NameArr
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Returns the largest of the three maxima; Tag3 is used only when it is larger than both
        ' Tag1 and Tag2.
        If (Tag1 >= Tag2) Then
            If (Tag1 >= Tag3) Then
                yol = ("Tag_" & Tag1 + 1)
                Return yol
            End If
        End If
        If (Tag2 >= Tag1) Then
            If (Tag2 >= Tag3) Then
                yol = ("Tag_" & Tag2 + 1)
                Return yol
            End If
        End If
        yol = ("Tag_" & Tag3 + 1)
        Return yol
    End Function


    ''' <summary>
    ''' Checks every edited row of DataGridView1 and records problems as cell error texts instead of
    ''' throwing. It also rewrites addresses, names, types and values in place. When Connect is
    ''' disabled it handles only a single column-4 edit instead.
    ''' </summary>
    Private Sub HataKontrol()
        Dim tag As String
        Dim tag_type As String
        Dim ArrVal As String()
        Dim change As Boolean

        ' Until the row loop installs its own handler, any runtime error, such as
        ' TreeView1.SelectedNode being Nothing, jumps to ErrorHere and ends the method without
        ' further checks.
        On Error GoTo ErrorHere

        TagCount.Text = DataGridView2.RowCount
        ' The text of the selected node before its first apostrophe is kept as condition1 and
        ' compared later with column 1 of DataGridView2 rows, to tell which area a duplicate name
        ' belongs to.
        Dim NodeParts As String() = Split(TreeView1.SelectedNode.Text, "'")
        Dim condition1 As String = NodeParts(0)

        If (Connect.Enabled = True) Then

            Dim firstEmptyRow As Integer = 1
            Dim Tag_index As Integer
            Dim strval As String
            Dim ArrDay As ArrayList
            ' When the grid shows its new-row placeholder, that last row is excluded, so the loops
            ' end at RowCount - 2 instead of RowCount - 1.
            If DataGridView1.AllowUserToAddRows = True Then
                firstEmptyRow = 2
            End If

            ' ArrDay1 and ArrDay capture the names before any row is changed. ArrDay1 positions
            ' match DataGridView1 row numbers and ArrDay positions match DataGridView2 row
            ' numbers, which the duplicate checks rely on.
            Dim ArrDay1 As New System.Collections.ArrayList()
            For a = 0 To DataGridView1.RowCount - firstEmptyRow
                ArrDay1.Add(DataGridView1.Rows(a).Cells(1).Value)
            Next

            ArrDay = New System.Collections.ArrayList()
            For a = 0 To DataGridView2.RowCount - 1
                ArrDay.Add(DataGridView2.Rows(a).Cells(4).Value)
            Next


            For a = 0 To DataGridView1.RowCount - firstEmptyRow 'GridView üzerinde success Cell larını boşaltma
                tag_type = ""
                DataGridView1.Rows(a).Cells(0).ErrorText = String.Empty
                DataGridView1.Rows(a).Cells(1).ErrorText = String.Empty
                DataGridView1.Rows(a).Cells(2).ErrorText = String.Empty
                DataGridView1.Rows(a).Cells(4).ErrorText = String.Empty

                ' GoTo -1 clears the error left by an earlier jump to HataVar; without it, an
                ' error on a later row would meet a handler that is still active and would not be
                ' caught.
                On Error GoTo -1
                ' From here on, any runtime error counts as a wrong address, for example ArrVal(1)
                ' not existing because the address contains no space.
                On Error GoTo HataVar

                tag = DataGridView1.Rows(a).Cells(0).Value
                If (tag = "") Or (Mid(tag, 1, 1) = " ") Then
                    GoTo HataVar
                End If

                ' The result of AdressDuzelt is written back, so the prefix checks below and the
                ' user see the same text.
                tag = AdressDuzelt(tag)
                DataGridView1.Rows(a).Cells(0).Value = tag

                ' Byte areas accept offsets 0 to 10239. "SMB" is tested over three characters
                ' because its first two characters are "SM", not "SB".
                If Mid(tag, 1, 2) = "MB" Or Mid(tag, 1, 2) = "IB" Or Mid(tag, 1, 2) = "QB" Or Mid(tag, 1, 2) = "VB" Or Mid(tag, 1, 2) = "SB" Or Mid(tag, 1, 3) = "SMB" Then
                    tag_type = "Byte"
                    ArrVal = Split(tag, " ")
                    If (integer_kontrol("Usigned int16", ArrVal(1)) = False) Then GoTo HataVar
                    If (Val(ArrVal(1)) > 10239) Then GoTo HataVar
                    GoTo Hatayok
                End If

                ' A word spans two bytes, so its start is limited to 10238 so that it ends at byte
                ' 10239. The double-word limit of 10236 below follows the same rule for four
                ' bytes.
                If Mid(tag, 1, 2) = "MW" Or Mid(tag, 1, 2) = "IW" Or Mid(tag, 1, 2) = "QW" Or Mid(tag, 1, 2) = "VW" Or Mid(tag, 1, 2) = "SW" Or Mid(tag, 1, 3) = "SMW" Then
                    tag_type = "Word"
                    ArrVal = Split(tag, " ")
                    If (integer_kontrol("Usigned int16", ArrVal(1)) = False) Then GoTo HataVar
                    If (Val(ArrVal(1)) > 10238) Then GoTo HataVar
                    GoTo Hatayok
                End If

                If Mid(tag, 1, 2) = "MD" Or Mid(tag, 1, 2) = "ID" Or Mid(tag, 1, 2) = "QD" Or Mid(tag, 1, 2) = "VD" Or Mid(tag, 1, 2) = "SD" Or Mid(tag, 1, 3) = "SMD" Then
                    tag_type = "Dword"
                    ArrVal = Split(tag, " ")
                    If (integer_kontrol("Usigned int16", ArrVal(1)) = False) Then GoTo HataVar
                    If (Val(ArrVal(1)) > 10236) Then GoTo HataVar
                    GoTo Hatayok
                End If

                ' Bit addresses use the form "byte.bit": "M 10.3" splits into "10" and "3". The
                ' byte may be at most 10239 and the bit at most 7, and a missing dot raises an
                ' error that lands on HataVar.
                If Mid(tag, 1, 2) = "M " Or Mid(tag, 1, 2) = "I " Or Mid(tag, 1, 2) = "Q " Or Mid(tag, 1, 2) = "V " Or Mid(tag, 1, 2) = "S " Or Mid(tag, 1, 3) = "SM " Then
                    tag_type = "Bool"
                    ArrVal = Split(tag, " ")
                    ArrVal = Split(ArrVal(1), ".")
                    If (integer_kontrol("Usigned int16", ArrVal(0)) = False) Then GoTo HataVar
                    If (Val(ArrVal(0)) > 10239) Then GoTo HataVar
                    If (integer_kontrol("Usigned int16", ArrVal(1)) = False) Then GoTo HataVar
                    If (Val(ArrVal(1)) > 7) Then GoTo HataVar
                    GoTo Hatayok
                End If

                ' Timers and counters accept numbers 0 to 255 and are treated as words.
                If Mid(tag, 1, 1) = "T" Or Mid(tag, 1, 1) = "C" Then
                    tag_type = "Word"
                    ArrVal = Split(tag, " ")
                    If (integer_kontrol("Usigned int16", ArrVal(1)) = False) Then GoTo HataVar
                    If (Val(ArrVal(1)) > 255) Then GoTo HataVar
                    GoTo Hatayok
                End If

                ' Analog words accept only even offsets up to 62. Bit 0 of the little-endian bytes
                ' from BitConverter is the lowest bit, so "AIW 7" fails and "AIW 62" passes.
                If Mid(tag, 1, 3) = "AIW" Or Mid(tag, 1, 3) = "AQW" Then
                    tag_type = "Word"
                    ArrVal = Split(tag, " ")
                    If (integer_kontrol("Usigned int16", ArrVal(1)) = False) Then GoTo HataVar
                    If (Val(ArrVal(1)) > 31 * 2) Then GoTo HataVar
                    Dim val1 As UInt16 = ArrVal(1)
                    Dim byt() As Byte = BitConverter.GetBytes(val1)
                    Dim bt As New BitArray(byt)
                    If (bt.Item(0) = True) Then GoTo HataVar
                    GoTo Hatayok
                End If

' Reached by an explicit jump, by a trapped error, or when no prefix matched. Execution falls
' through into Hatayok, so the name and type checks still run, with tag_type left empty.
HataVar:        DataGridView1.Rows(a).Cells(0).ErrorText = "Wrong Adress!"
Hatayok:        'Buraya gelinirse genelde 'Using On Error goto Line' uyarısı geliyor
                'Bu uyarı önemli değil. İçerdiği andığı hataya dallanmıyor ve where tıklandığını bilmiyor.

                If ((DataGridView1.Rows(a).Cells(1).Value = "") And (DataGridView1.Rows(a).Cells(2).Value = "")) Then  'Yalnızca adres konmakta
                    ' When both the name and the type are empty, the row gets a generated name and
                    ' the default type for its address size; a row with an unrecognized address
                    ' gets neither. TagNameBul rescans DataGridView1, so names filled in for
                    ' earlier rows already count and consecutive rows get increasing numbers.
                    If (tag_type = "Bool") Then
                        DataGridView1.Rows(a).Cells(1).Value = TagNameBul()
                        DataGridView1.Rows(a).Cells(2).Value = "Boolean"
                    End If
                    If (tag_type = "Byte") Then
                        DataGridView1.Rows(a).Cells(1).Value = TagNameBul()
                        DataGridView1.Rows(a).Cells(2).Value = "Usigned int8"
                    End If
                    If (tag_type = "Word") Then
                        DataGridView1.Rows(a).Cells(1).Value = TagNameBul()
                        DataGridView1.Rows(a).Cells(2).Value = "Usigned int16"
                    End If
                    If (tag_type = "Dword") Then
                        DataGridView1.Rows(a).Cells(1).Value = TagNameBul()
                        DataGridView1.Rows(a).Cells(2).Value = "Usigned int32"
                    End If
                End If

                ' An empty or space-led name is flagged; the later checks may replace this error
                ' text with their own.
                If (DataGridView1.Rows(a).Cells(1).Value = "") Or (Mid(DataGridView1.Rows(a).Cells(1).Value, 1, 1) = " ") Then
                    DataGridView1.Rows(a).Cells(1).ErrorText = "Tag Name Empty!"
                End If

                'karekter kontrolü
                If (karekter(DataGridView1.Rows(a).Cells(1).Value)) = False Then
                    DataGridView1.Rows(a).Cells(1).ErrorText = "Illegal character!"
                End If


                ' IndexOf returns the first row that holds the name, so the first occurrence is
                ' left alone and every later copy is flagged.
                Tag_index = ArrDay1.IndexOf(DataGridView1.Rows(a).Cells(1).Value)
                If Tag_index > -1 Then    'Ilk karşılaşılan satırdaysa
                    If (a <> Tag_index) Then
                        DataGridView1.Rows(a).Cells(1).ErrorText = "Same Tag name detection!"
                    End If
                End If

                ' On this screen, a name found in DataGridView2 counts as a duplicate only when
                ' that row's area in column 1 differs from condition1; a match in the same area is
                ' accepted.
                If SelectNode = 2 Then  'TagEdit ekranı aktifse
                    Tag_index = ArrDay.IndexOf(DataGridView1.Rows(a).Cells(1).Value)
                    If (Tag_index > -1) Then
                        If condition1 <> DataGridView2.Rows(Tag_index).Cells(1).Value Then 'İşlenmekte olan ornegin Area I, Tag ile, gridden geldiği Area ile eşit değilse
                            DataGridView1.Rows(a).Cells(1).ErrorText = "Same Tag name detection!"
                        End If
                    End If
                End If

                ' Any name that appears in NotAvaTagName is flagged.
                Tag_index = System.Array.IndexOf(NotAvaTagName, DataGridView1.Rows(a).Cells(1).Value)
                If Tag_index > -1 Then
                    DataGridView1.Rows(a).Cells(1).ErrorText = "Same Tag name detection!"
                End If

                ' The value type must fit the address size: Boolean for bits, 8-bit types for
                ' bytes, 16-bit types or Bcd for words, and 32-bit types or Floatpoint for double
                ' words. A mismatch skips the column-3 normalization; this includes any type on a
                ' row whose address matched no prefix.
                strval = DataGridView1.Rows(a).Cells(2).Value
                If (tag_type = "Bool") Then
                    If (strval = "Boolean") Then GoTo HataCik1
                End If
                If (tag_type = "Byte") Then
                    If (strval = "Usigned int8") Or (strval = "Signed int8") Then GoTo HataCik1
                End If
                If (tag_type = "Word") Then
                    If (strval = "Usigned int16") Or (strval = "Signed int16") Or (strval = "Bcd") Then GoTo HataCik1
                End If
                If (tag_type = "Dword") Then
                    If (strval = "Usigned int32") Or (strval = "Signed int32") Or (strval = "Floatpoint") Then GoTo HataCik1
                End If
                DataGridView1.Rows(a).Cells(2).ErrorText = "Wrong value type!"
                GoTo HataCik

HataCik1:

                ' An invalid start value in column 3 is replaced by a default for its type: False
                ' for Boolean, zero written with the Ayrac separator for Floatpoint, or 0. A valid
                ' one is replaced by Ret_Sayi.
                If (integer_kontrol(strval, DataGridView1.Rows(a).Cells(3).Value) = False) Then
                    If (strval = "Boolean") Then
                        DataGridView1.Rows(a).Cells(3).Value = False
                    Else
                        If (strval = "Floatpoint") Then
                            DataGridView1.Rows(a).Cells(3).Value = "0" & Ayrac & "0"

                        Else
                            DataGridView1.Rows(a).Cells(3).Value = 0
                        End If
                    End If
                Else
                    DataGridView1.Rows(a).Cells(3).Value = Ret_Sayi
                End If

HataCik:

                ' The write value in column 4 is optional. Empty or space-led text is cleared;
                ' anything else must pass integer_kontrol for the type in column 2.
                If (DataGridView1.Rows(a).Cells(4).Value <> "") And (Mid(DataGridView1.Rows(a).Cells(4).Value, 1, 1) <> " ") Then
                    If (integer_kontrol(DataGridView1.Rows(a).Cells(2).Value, DataGridView1.Rows(a).Cells(4).Value) = True) Then
                        DataGridView1.Rows(a).Cells(4).Value = Ret_Sayi
                        Tag_index = 1
                    Else
                        DataGridView1.Rows(a).Cells(4).ErrorText = "Wrong Value!"
                    End If
                Else
                    DataGridView1.Rows(a).Cells(4).Value = ""
                End If
            Next
            ' The column-4 path below is reached only when Connect is disabled.
            Exit Sub
        End If

        'Connect Yoksa şuraya geliyor... Gridview 2 üzerinde bir butona tıklamaktadır.
        If col = 4 Then
            ' On this path, row and col come from fields, and the same row index is used in both
            ' DataGridView1 and DataGridView2.
            DataGridView1.Rows(row).Cells(4).ErrorText = String.Empty
            ' A row whose DataGridView2 column 10 holds 5 or 6 never keeps a write value.
            If (DataGridView2.Rows(row).Cells(10).Value = 5) Or (DataGridView2.Rows(row).Cells(10).Value = 6) Then
                DataGridView1.Rows(row).Cells(4).Value = ""
                Exit Sub
            End If

            ' If a child of the first root node has text equal to this row's column 0 and is
            ' coloured Salmon, the edit is dropped before it is validated.
            For a = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                If DataGridView2.Rows(row).Cells(0).Value = TreeView1.Nodes(0).Nodes(a).Text Then
                    If TreeView1.Nodes(0).Nodes(a).BackColor = Color.Salmon Then
                        Exit Sub
                    End If
                End If
            Next
            If (DataGridView1.Rows(row).Cells(4).Value = "") Or (Mid(DataGridView1.Rows(row).Cells(4).Value, 1, 1) = " ") Then
                DataGridView1.Rows(row).Cells(4).Value = ""
            Else
                If (integer_kontrol(DataGridView1.Rows(row).Cells(2).Value, DataGridView1.Rows(row).Cells(4).Value) = True) Then
                    DataGridView1.Rows(row).Cells(4).Value = Ret_Sayi
                    change = True
                Else
                    DataGridView1.Rows(row).Cells(4).ErrorText = "Wrong Value!"
                End If
            End If


            ' Only the first DataGridView2 row whose column-4 name matches receives the value and
            ' error text in column 7.
            For a = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(a).Cells(4).Value = DataGridView1.Rows(row).Cells(1).Value Then
                    If change = True Then
                        ' A changed value takes the first free YazVar slot from YazSıra up to the
                        ' second-to-last slot, and the scan stops at that slot. PollSyc_ is set to
                        ' PollTime whenever a free slot is found. The row number is stored, and
                        ' the slot marked, only when the row is not already in YazRowNo.
                        For rC = YazSıra To YazVar.Length - 2
                            If YazVar(rC) = False Then
                                PollSyc_ = PollTime
                                If Array.IndexOf(YazRowNo, a) = -1 Then
                                    YazRowNo(rC) = a
                                    YazVar(rC) = True
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    DataGridView2.Rows(a).Cells(7).Value = DataGridView1.Rows(row).Cells(4).Value
                    DataGridView2.Rows(a).Cells(7).ErrorText = DataGridView1.Rows(row).Cells(4).ErrorText
                    Exit For
                End If
            Next

        End If
' Target of the method-wide error handler; reaching it simply ends the method.
ErrorHere:
    End Sub


    ''' <summary>
    ''' An empty project raises GenericErr_ and saves nothing. Cancelling the dialog leaves
    ''' FileName_ unchanged and also saves nothing.
    ''' </summary>
    Private Sub SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAs.Click
        If (TreeView1.Nodes.Count = 0) Then RaiseEvent GenericErr_(Me, "Project is empty!") : Exit Sub
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileName_ = SaveFileDialog1.FileName
        Else                    'Cancel Tepkisi
            Exit Sub
        End If
        Kaydet()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        If (TreeView1.Nodes.Count = 0) Then RaiseEvent GenericErr_(Me, "Project is empty!") : Exit Sub
        ' A project that has never been saved has no file name, so Save goes through Save As and
        ' its dialog.
        If FileName_ = "" Then SaveAs.PerformClick() : Exit Sub 'Dosya yeni açıldıysa
        Kaydet()
    End Sub

    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        NewButtonYrd()
    End Sub

    ''' <summary>
    ''' Clears both grids and the tree and turns off adding and deleting rows in DataGridView1.
    ''' Clearing FileName_ makes the next Save ask for a file.
    ''' </summary>
    Private Sub NewButtonYrd()
        DataGridView1.Rows.Clear()
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView2.Rows.Clear()
        TreeView1.Nodes.Clear()
        FileName_ = ""
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves the current project untouched. Otherwise everything is cleared
    ''' before KayitGetir loads the chosen file.
    ''' </summary>
    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        TreeView1.Nodes.Clear()
        FileName_ = ""

        FileName_ = OpenFileDialog1.FileName
        KayitGetir()
    End Sub


End Class
