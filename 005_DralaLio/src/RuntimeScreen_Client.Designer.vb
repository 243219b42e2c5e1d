Partial Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form
End Class
