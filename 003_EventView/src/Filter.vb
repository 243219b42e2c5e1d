Imports System.Data.SqlClient

''' <summary>
''' The Zoom dialog of Viewer: LastValue and DateTime ranges, and rows of User, Parent, Child,
''' Info or Value conditions in DataGridView5, each row one condition that the caller joins with OR.
''' </summary>
Public Class Filter
    Public SQLConnectionScript As String
    Public onscrkeyboard As Boolean

    Private Function ColumnOf(ByVal sender As Object) As String
        Return Choose(Array.IndexOf(New Object() {Button10, Button8, Button6, Button4, Button1, ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5}, sender) Mod 5 + 1, "User", "Parent", "Child", "Info", "Value")
    End Function

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles Button10.Click, Button8.Click, Button6.Click, Button4.Click, Button1.Click
        Dim Combo As ComboBox = CType(sender, Button).Parent.Controls.OfType(Of ComboBox)().First()
        If Combo.Text = "" Then Exit Sub
        DataGridView5.Rows.Add("[" & ColumnOf(sender) & "] = '" & Combo.Text.Replace("'", "''") & "'")
        Combo.Text = ""
    End Sub

    ' The drop-down lists the values that the column holds in EventTable.
    Private Sub ComboBox_DropDown(sender As Object, e As EventArgs) Handles ComboBox1.DropDown, ComboBox2.DropDown, ComboBox3.DropDown, ComboBox4.DropDown, ComboBox5.DropDown
        On Error Resume Next
        Dim Combo As ComboBox = CType(sender, ComboBox)
        Combo.Items.Clear()
        Using SQLCon As New SqlConnection(SQLConnectionScript)
            SQLCon.Open()
            Dim Reader As SqlDataReader = New SqlCommand("SELECT DISTINCT [" & ColumnOf(sender) & "] FROM EventTable", SQLCon).ExecuteReader()
            While Reader.Read()
                If Not IsDBNull(Reader(0)) Then Combo.Items.Add(Reader(0).ToString())
            End While
        End Using
    End Sub

    Private Sub ComboBox_Enter(sender As Object, e As EventArgs) Handles ComboBox1.Enter, ComboBox2.Enter, ComboBox3.Enter, ComboBox4.Enter, ComboBox5.Enter
        On Error Resume Next
        If onscrkeyboard Then Process.Start("osk")
    End Sub
End Class
