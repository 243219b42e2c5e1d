''' <summary>
''' Asks for a new template name. Kime tells whose templates: "Rapor" (ControlPanel.ReportTemplate)
''' or "BarcodeReader" (ControlPanel.BarcodeReaderTempCombo); the name must be new there.
''' </summary>
Public Class Template_
    Friend Kime As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim names As ComboBox.ObjectCollection = Nothing
        If Kime = "Rapor" Then names = ControlPanel.ReportTemplate.Items
        If Kime = "BarcodeReader" Then names = ControlPanel.BarcodeReaderTempCombo.Items
        If TextBox1.Text.Trim = "" Then
            MsgBox("Invalid template name!")
            Exit Sub
        End If
        If names IsNot Nothing AndAlso names.Contains(TextBox1.Text) Then
            MsgBox(TextBox1.Text & " already exists!")
            Exit Sub
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Template__Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        TextBox1.Text = ""
        TextBox1.Focus()
    End Sub
End Class
