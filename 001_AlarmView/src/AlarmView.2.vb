' Windows Forms user control part that holds one shared switch.
Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared across all instances and False until code sets it.
    ''' </summary>
    Public Shared SQLConnectionSelector As Boolean = False

End Class
