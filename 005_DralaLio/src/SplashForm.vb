' The start-up and About window: the program's name and version. AnaSayfa shows it while loading and
' from the About button; a click closes it.
Public Class SplashForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label

    Public Sub New()
        Label1 = New System.Windows.Forms.Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Arial", 16)}
        Controls.Add(Label1)
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        Size = New Size(420, 200)
        Name = "SplashForm"
    End Sub

    Private Sub SplashForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Label1.Text = "DralaLio" & vbCrLf & "Version " & AnaSayfa.Versiyon
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click
        Close()
    End Sub
End Class
