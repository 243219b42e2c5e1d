' Counts the rows of Table1 in a local SQL Server database and stores that count in a public
' field.
Imports System.Data.SqlClient
Public Class MainClass
    Public Chart_1_XAxis As UInteger
    Sub Load()
        Using mySqlConnection As SqlConnection = New SqlConnection()
        mySqlConnection.ConnectionString = "Server=(local)\DralaLio;uid=sa;pwd=<password>;database=ChartExample"
        mySqlConnection.Open()
        Dim mycmd As String = "SELECT COUNT(*) FROM Table1"
        Using mycommand As SqlCommand = New SqlCommand(mycmd, mySqlConnection)
        Dim Res As String = mycommand.ExecuteScalar()
        ' The count arrives as a string and is implicitly converted to UInteger; until Load runs,
        ' Chart_1_XAxis stays zero.
        Chart_1_XAxis = Res
        End Using
        End Using
    End Sub
End Class
