Public Class WebMainForm

    Private Sub WebMainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim pnt As Point
        ' Far off-screen, so the host window stays live but unseen.
        pnt.X = -10000
        pnt.Y = -10000
        Me.Location = pnt
        Me.SendToBack()
    End Sub

End Class
