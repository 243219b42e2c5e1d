''' <summary>
''' Paints only the image given to its constructor, unscaled at its top-left corner; the window gets
''' a transparent extended style and no background fill, so content behind it stays visible.
''' </summary>
Public Class PanelTransparent
    Inherits System.Windows.Forms.Panel

    Public mimg As Image
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp = MyBase.CreateParams ' getting base class's CreateParams object
            cp.ExStyle = &H20    ' setting 'Transparent' style to CreateParams object
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Empty override keeps the base panel from filling its BackColor.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If mimg Is Nothing Then

        Else
            e.Graphics.DrawImage(mimg, 0, 0)
        End If
    End Sub
    Public Sub New(ByVal img As Image)
        mimg = img
    End Sub
End Class
