' Fills the form when it loads: the item ID and data type go into two text boxes, and each
' requested property of the first ItemProperties entry becomes one list row with its ID,
' description and value. The caller must set the public fields itemID, datatype and itemProperties
' before the form loads. If itemProperties is Nothing or empty, the form stays blank.
Imports Fenvovo.ClientAce.OpcDaClient

Public Class ItemPropertiesForm
    Public itemID, datatype As String
    Public itemProperties() As Fenvovo.ClientAce.OpcDaClient.ItemProperties

    Private Sub ItemPropertiesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsNothing(itemProperties) Then
            Exit Sub
        End If

        If itemProperties.Length < 1 Then
            Exit Sub
        End If

        Me.tbItemID.Text = itemID
        Me.tbDatatype.Text = datatype

        Dim counter As Integer
        Dim l As Integer
        ' l is the upper bound, not the count, so the loop runs 0 to l inclusive. An empty
        ' property list gives -1, and the loop is skipped.
        l = itemProperties(0).RequestedItemProperties.ToArray.GetUpperBound(0)

        For counter = 0 To l
            Dim i As ItemProperty
            i = itemProperties(0).RequestedItemProperties(counter)

            Dim propertyID As Integer
            Dim description As String
            Dim valueStr As String

            propertyID = i.PropertyID
            description = i.Description

            ' A missing value is shown as a single space, so every row still gets its third
            ' column.
            If IsNothing(i.Value) Then
                valueStr = " "
            Else
                valueStr = (i.Value).ToString
            End If

            Dim newItem As New ListViewItem
            newItem.Text = CStr(propertyID)
            newItem.SubItems.Add(description)
            newItem.SubItems.Add(valueStr)
            Me.lvProperties.Items.Add(newItem)
        Next counter
    End Sub
End Class
