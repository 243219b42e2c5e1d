Public Class WriteItemForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private selItem As OPCItem

    Private Sub WriteItemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gets the item data from the Tag_Creator form.
        Dim indices As System.Windows.Forms.ListView.SelectedIndexCollection
        indices = Tag_Creator.ItemView.SelectedIndices
        ' At least one row of Tag_Creator.ItemView must be selected, and only the first selected
        ' row is used.
        selItem = Tag_Creator.ItemView.Items(indices(0)).Tag

        ' With no item attached to the row, the fields stay empty and Apply does nothing.
        If Not (IsNothing(selItem)) Then
            Me.tbItemID.Text = selItem.ItemIdentifier.ItemName
            Me.tbDatatype.Text = DotNetTypeToString(selItem.ItemIdentifier.DataType)
        End If
    End Sub

    Private Sub Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim writeValue
        ' For array values, the value will appear as a comma delimited string. The values will be
        ' split into separate items but stored into Array object.
        If Not (IsNothing(selItem)) Then
            If (selItem.ItemIdentifier.DataType.IsArray = True) Then
                If Not (ConstructArrayValue(writeValue)) Then
                    MsgBox("Write failed - Could not convert value to expected array type")
                    Exit Sub
                End If

            Else
                writeValue = Me.tbNumericStringValue.Text
            End If

            If Not (selServer.WriteItem(selItem, (writeValue))) Then
                MsgBox("Write failed")
            End If
        End If

    End Sub

    Private Function ConstructArrayValue(ByRef writeValue) As Boolean
        ' Use this method to take the value from the text field and convert
        ' into the desired array data type.

        Dim returnValue As Boolean = False
        Dim tempstr As String, dimensionlength As Integer
        Dim datatype As Type, tc As TypeCode
        Dim i1 As Integer, i2 As Integer, ubound As Object
        Dim arrayIndex As Integer, itemlength As Integer, itemcount As Integer

        Try
            ' Get the string value entered in by the user.
            tempstr = tbNumericStringValue.Text

            ' Get input array data type.
            datatype = selItem.Value(0).GetType
            ' The element type and length come from the tag's current value, so that value must
            ' already be a non-empty array. Otherwise the exception is caught and False is
            ' returned.
            dimensionlength = selItem.Value.GetLength(0)
            ' Setup array to hold write values.
            writeValue = Array.CreateInstance(datatype, dimensionlength)

            tc = Type.GetTypeCode(datatype)
            ubound = writeValue.GetUpperBound(0)

            i1 = 0 ' Initialize start position in tempstr string
            i2 = 0 ' Initialize position marker for tempstr string
            itemlength = tempstr.Length ' Length of string
            itemcount = 0
            ' Parses one element per comma. For a 3-element tag, "1,2,3,4" fills all three and
            ' ignores the 4. "1,,3" skips the empty field and counts only 2.
            For arrayIndex = 0 To CInt(ubound)
                ' Test if we are past end of string.
                If (i1 >= itemlength) Then Exit For
                'Find next separator
                i2 = tempstr.IndexOf(",", i1)
                If (i2 = -1) Then
                    i2 = itemlength
                End If
                If (i1 < i2) Then
                    ' A conversion failure throws and lands in the Catch, so the write is refused.
                    writeValue(arrayIndex) = Convert.ChangeType(tempstr.Substring(i1, (i2 - i1)), tc)
                    itemcount = itemcount + 1
                End If
                i1 = i2 + 1
            Next

            ' Succeeds only when every element got a value. Input such as "1,2," for three
            ' elements fails.
            If (itemcount = (ubound + 1)) Then
                returnValue = True
            End If

        Catch ex As Exception
            returnValue = False

        End Try

        Return returnValue
    End Function

End Class
