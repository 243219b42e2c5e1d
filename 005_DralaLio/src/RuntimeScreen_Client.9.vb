' Evaluates comparisons between tag values for the runtime screen, using the cells of its own
' DataGridView1 as comparison settings and Tag_Creator's grid as the source of the tag values.
' CompareResultFromTarget reads a cell's Chr(2)-separated Tag and its linked row number, then
' compares two values fetched by ValueObject. ValueObject turns a tag's stored value into a typed
' value chosen by the tag's type name.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

#Region "Compare"
    Function CompareResultFromTarget(ByVal ObjeIndex As String, ByVal TagIndex As Integer, ByVal CellIndex As Integer) As Object
        ' Runtime errors here do not reach the caller.
        On Error Resume Next
        Dim linked_tag_row As Integer
        Dim SplitTemp() As String
        SplitTemp = Split(DataGridView1.Rows(ObjeIndex).Cells(CellIndex).Tag, Chr(2))
        ' A Tag with fewer than three fields has no compare type, so the result is False.
        If SplitTemp.Length < 3 Then Return False
        linked_tag_row = DataGridView1.Rows(ObjeIndex).Cells(CellIndex).Value
        ' A linked row of -1 means nothing is linked.
        If linked_tag_row = -1 Then Return False

        ' The result is inverted: it is False when the comparison holds and True when it fails.
        ' For example, with type 1, a linked value of 5 and a target value of 3, 5 > 3 holds and
        ' the result is False.
        Select Case SplitTemp(2) 'Compare type
            Case 0
                If ValueObject(linked_tag_row) = ValueObject(TagIndex) Then Return False Else Return True
            Case 1
                If ValueObject(linked_tag_row) > ValueObject(TagIndex) Then Return False Else Return True
            Case 2
                If ValueObject(linked_tag_row) >= ValueObject(TagIndex) Then Return False Else Return True
            Case 3
                If ValueObject(linked_tag_row) < ValueObject(TagIndex) Then Return False Else Return True
            Case 4
                If ValueObject(linked_tag_row) <= ValueObject(TagIndex) Then Return False Else Return True
            Case 5
                If ValueObject(linked_tag_row) <> ValueObject(TagIndex) Then Return False Else Return True
        End Select
        ' Compare types outside 0 to 5 also give False.
        Return False
    End Function


    ''' <summary>
    ''' Column 2 holds the type name, which must match one of these spellings exactly, and column 3
    ''' holds the value.
    ''' </summary>
    Function ValueObject(ByVal TagIndex As Integer) As Object
        Select Case Tag_Creator.DataGridView1.Rows(TagIndex).Cells(2).Value.ToString 'Tag Type
            Case "Boolean"
                Dim Value As Boolean = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                ' Booleans are returned as the strings "1" and "0", so they compare as text.
                If Value Then Return "1" Else Return "0"
            Case "Usigned int16"
                Dim Value As UInt16 = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case "Signed int16"
                Dim Value As Int16 = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case "Usigned int32"
                Dim Value As UInt32 = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case "Signed int32"
                Dim Value As Int32 = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case "Floatpoint"
                Dim Value As Single = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case "String"
                Dim Value As String = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case "Date Time"
                Dim Value As DateTime = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                Return Value
            Case Else
                ' Unknown types compare as "0".
                Return "0"
        End Select
    End Function

#End Region

End Class
