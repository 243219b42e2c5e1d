' Returns the index of the first grid row whose first cell matches the given name.
Imports Microsoft.Office

Imports Microsoft.Reporting.WinForms
Imports System.Web

Partial Public Class RuntimeScreen_Client
   
    Function obje_satır_bul_rapor(ByVal isim As String, ByVal grid As DataGridView) As Object
        Dim i As Integer = 0
        For i = 0 To grid.RowCount - 1 Step 1
            If (isim = grid.Rows.Item(i).Cells(0).Value) Then GoTo a1
        Next

a1:
        ' Without a match, i ends at RowCount, one past the last row.
        Return i
    End Function
End Class
