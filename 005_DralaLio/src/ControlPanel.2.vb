Imports System
Imports Base

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form
End Class
