' Derives lookup data from the tag grid DataGridView1 and pushes it to other forms. Its columns
' are read as follows: 0 is the kind prefix, 1 the name, 2 the type, 3 the value, 4 the historical
' flag, 5 the Chr(2)-separated OPC fields and 7 a per-tag field used for counting. OPC_Grid_getir
' copies OPC rows into OPC_TO_WIN_Grid, and taglist_yap fills only TagTableTagName and
' TagTableTagValue. tag_say refills those same arrays, then builds ControlPanel.TagList_Str and
' InternalTagName, updates the status counts and refreshes every open dependent form.
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A row is copied only if its first "/" segment is exactly "OPC ", with the trailing space.
    ''' Column 5 must split into at least four Chr(2) parts, because indexes 0 to 3 are read with no
    ''' error handler.
    ''' </summary>
    Friend Sub OPC_Grid_getir()
        Dim i As Integer
        Dim OPCnames() As String
        Dim OPc_tag_names() As String
        OPC_TO_WIN_Grid.Rows.Clear()
        For i = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("OPC") Then
            Else
                OPCnames = Split(DataGridView1.Rows(i).Cells(0).Value, "/")
                If Not OPCnames(0) = "OPC " Then
                Else
                    OPC_TO_WIN_Grid.Rows.Add()
                    OPc_tag_names = Split(DataGridView1.Rows(i).Cells(5).Value, Chr(2))
                    OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(0).Value = OPc_tag_names(0)
                    OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(1).Value = OPc_tag_names(1)
                    OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(2).Value = OPc_tag_names(2)
                    OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(3).Value = DataGridView1.Rows(i).Cells(1).Value
                    ' A non-empty fourth OPC part overrides the row's column 2 in target column 4.
                    If Not OPc_tag_names(3) = "" Then
                        OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(4).Value = OPc_tag_names(3)
                    Else
                        OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(4).Value = DataGridView1.Rows(i).Cells(2).Value
                    End If
                    OPC_TO_WIN_Grid.Rows(OPC_TO_WIN_Grid.RowCount - 1).Cells(5).Value = DataGridView1.Rows(i).Cells(3).Value
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' With zero rows, ReDim to -1 leaves both arrays empty and the loop does not run.
    ''' </summary>
    Public Sub taglist_yap()
        Dim i As Integer
        ReDim TagTableTagName(DataGridView1.RowCount - 1)
        ReDim TagTableTagValue(DataGridView1.RowCount - 1)
        For i = 0 To DataGridView1.RowCount - 1
            TagTableTagName(i) = DataGridView1.Rows(i).Cells(1).Value
            TagTableTagValue(i) = DataGridView1.Rows(i).Cells(3).Value
        Next
    End Sub
    Friend Sub tag_say()
        ' A failing statement, such as ToString on an empty cell, is skipped silently and the loop
        ' continues, so counts can come out short.
        On Error Resume Next
        Dim A, i As Integer
        Dim Tag_Count As Integer
        Dim Tag_Count2 As Integer
        ToolStripStatusLabel1.Text = "Total Tag: " & CStr(DataGridView1.Rows.Count)
        ' The array holds RowCount + 2 slots: slot 0 is the header, slots 1 to N hold one entry
        ' per row, and the last slot holds the count. For example, 3 rows give length 5, with slot
        ' 4 set to "3" & Chr(2).
        ReDim ControlPanel.TagList_Str(DataGridView1.Rows.Count + 1)
        ReDim TagTableTagName(DataGridView1.RowCount - 1)
        ReDim TagTableTagValue(DataGridView1.RowCount - 1)

        ReDim InternalTagName(-1)
        ' TempArray collects the names of Internal Floatpoint tags. Gecicisaystr counts them so
        ' InternalTagName can later be sized exactly.
        Dim TempArray(DataGridView1.RowCount - 1) As String
        Dim GecicisayA, GecicisayS, Gecicisaystr As Integer
        ControlPanel.TagList_Str(0) = "Tag List Answer" & Chr(2)

        For i = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(i).HeaderCell.Value = i.ToString
            TagTableTagName(i) = DataGridView1.Rows(i).Cells(1).Value
            TagTableTagValue(i) = DataGridView1.Rows(i).Cells(3).Value
            If DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("Internal") Then
                If DataGridView1.Rows(i).Cells(2).Value = "Floatpoint" Then
                    TempArray(Gecicisaystr) = DataGridView1.Rows(i).Cells(1).Value
                    Gecicisaystr = Gecicisaystr + 1
                End If
            End If
            ' Each entry is name¶type¶row index, ended by Chr(2).
            ControlPanel.TagList_Str(i + 1) = DataGridView1.Rows(i).Cells(1).Value & "¶" & DataGridView1.Rows(i).Cells(2).Value & "¶" & i & Chr(2)
            If DataGridView1.Rows(i).Cells(4).Value.ToString.StartsWith("Not Historical") Then
            Else
                Tag_Count2 = Tag_Count2 + 1
            End If
            ' Internal or Bit rows count as external when column 7 is non-empty and as internal
            ' otherwise. Every other kind counts as external.
            If DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("Internal") Or DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("Bit") Then
                If DataGridView1.Rows(i).Cells(7).Value <> "" Then
                    GecicisayS = GecicisayS + 1
                Else
                    GecicisayA = GecicisayA + 1
                End If
            Else
                GecicisayS = GecicisayS + 1
            End If

        Next
        ' Only the exact width 41 is widened to 65, which leaves room for the row numbers now
        ' written into the header cells.
        If DataGridView1.RowHeadersWidth = 41 Then
            DataGridView1.RowHeadersWidth = 65
        End If
        If Gecicisaystr > 0 Then
            ReDim InternalTagName(Gecicisaystr - 1)
            For i = 0 To Gecicisaystr - 1
                InternalTagName(i) = TempArray(i)
            Next
        End If

        ' Length minus 2 equals the row count.
        ControlPanel.TagList_Str(ControlPanel.TagList_Str.Length - 1) = CStr(ControlPanel.TagList_Str.Length - 2) & Chr(2)

        ToolStripStatusLabel2.Text = "Internal Tag: " & CStr(GecicisayA)
        ToolStripStatusLabel3.Text = "External Tag: " & CStr(GecicisayS)
        ToolStripStatusLabel4.Text = "Historical Tag: " & CStr(Tag_Count2)
        AnaSayfa.ExRecCnt = GecicisayS
        ' The message is shown only when recipe_special is positive and below the external count.
        If AnaSayfa.recipe_special < GecicisayS And AnaSayfa.recipe_special > 0 Then
            MsgBox(AnaSayfa.calcul_coz("Uijt!mjdfodf!ubh!dpvou;!") & AnaSayfa.recipe_special & AnaSayfa.calcul_coz("!Uijt!qspkfdu!vtjoh!ubh!dpvou;!") & AnaSayfa.ExRecCnt & "")
        End If
        ' Each open consumer reloads its tag list so it sees the rebuilt arrays.
        If ControlPanel.Visible Then
            ControlPanel.doldur(True)
        End If
        If Alarm.Visible Then
            Alarm.RefreshTagList.PerformClick()
        End If
        For Each ctl As Form In AnaSayfa.MdiChildren
            If ctl.Name.ToString.StartsWith("ScriptWriter") Then
                ' Forms are selected by name prefix and then cast to ScriptWriter.
                Dim aa As ScriptWriter = ctl
                aa.TagListDoldur()
            End If
        Next

        If ScreenDesigner.Visible Then
            Dim ctl As Form
            For Each ctl In ScreenDesigner.MdiChildren
                Dim ara As Screen = ctl
                ara.tag_doldur()
            Next
        End If

        If DralaLio.Screen.Visible Then
            DralaLio.Screen.tag_doldur()
        End If
    End Sub
End Class
