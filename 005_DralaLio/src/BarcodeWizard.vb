''' <summary>
''' Barcode editor of the print templates: BarcodeBuilderUI1 holds the barcode being edited;
''' TextBox1 (with Label1) names a new barcode template where the caller shows them.
''' </summary>
Public Class BarcodeWizard
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If TextBox1.Visible And TextBox1.Text.Trim = "" Then
            MsgBox("Invalid template name!")
            Exit Sub
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
