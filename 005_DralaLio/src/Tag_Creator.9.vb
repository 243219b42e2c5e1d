' Gathers distinct tag names from the first column of DataGridView1 and returns them as an
' ArrayList.
Imports System.Data.OleDb
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Function UsedTagListYap()

        ' Runtime errors are not raised; execution resumes at the next statement.
        On Error Resume Next

        Dim K As Integer
        Dim RStr() As String
        Dim TagList As New ArrayList
        For K = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(K).Cells(0).Value.ToString.StartsWith("Bit") Then
                RStr = Split(DataGridView1.Rows(K).Cells(0).Value, "\")
                ' Duplicates are skipped, so "Bit\T1\0" and "Bit\T1\1" give T1 once.
                If Not TagList.IndexOf(RStr(1)) <> -1 Then
                    TagList.Add(RStr(1))
                End If
            ElseIf DataGridView1.Rows(K).Cells(0).Value.ToString.StartsWith("Internal") Then
                If Not DataGridView1.Rows(K).Cells(0).Value.ToString.EndsWith("Internal") Then
                    RStr = Split(DataGridView1.Rows(K).Cells(0).Value, "\")
                    ' For "Internal" paths the tag is the third segment, e.g. "Internal\X\T2"
                    ' gives T2.
                    If Not TagList.IndexOf(RStr(2)) <> -1 Then
                        TagList.Add(RStr(2))
                    End If
                End If
            End If
        Next
        Return TagList
    End Function

End Class
