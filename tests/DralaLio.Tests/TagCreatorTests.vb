Imports Xunit
Imports DralaLio

' The tag editor's check of the tag table (Tag_Creator.Tag_table_test), which the save and the SQL
' table building run first and which stops them at any cell it marks.
<Collection("DralaLio forms")>
Public Class TagCreatorTests

    ''' <summary>A String tag given a Modbus address: the check clears the address, as no register
    ''' holds a string, and marks no error that would stop the save.</summary>
    <Fact>
    Public Sub AddressOfAStringTagIsClearedWithoutAnError()
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        Try
            g.Rows.Clear()
            g.Rows.Add("Internal", "Batch", "String", "", "Not Historical", "", "", "30001")
            Forms.Tag_Creator.tag_say()
            Forms.Tag_Creator.Tag_table_test()
            Assert.Equal({"", ""}, {CStr(g.Rows(0).Cells(7).Value), g.Rows(0).Cells(7).ErrorText})
        Finally
            g.Rows.Clear()
            Forms.Tag_Creator.tag_say()
        End Try
    End Sub

    ''' <summary>A bit tag whose bit number is not a number, on a 16-bit main tag: marked as a bit
    ''' the main tag cannot hold, as bit 16 is, so the save stops at it.</summary>
    <Fact>
    Public Sub ABitTagWithANonNumericBitIsMarked()
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        Try
            g.Rows.Clear()
            g.Rows.Add("Internal", "Word", "Usigned int16", "0", "Not Historical", "", "", "")
            g.Rows.Add("Bit\Word\x", "Flag", "Boolean", "0", "Not Historical", "", "", "")
            Forms.Tag_Creator.tag_say()
            Forms.Tag_Creator.Tag_table_test()
            Assert.Equal("Main Tag, value type is wrong!", g.Rows(1).Cells(0).ErrorText)
        Finally
            g.Rows.Clear()
            Forms.Tag_Creator.tag_say()
        End Try
    End Sub
End Class
