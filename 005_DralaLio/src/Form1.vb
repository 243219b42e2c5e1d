''' <summary>
''' Empty form class, with no members or handlers defined here.
''' </summary>
Public Class Form1

End Class
