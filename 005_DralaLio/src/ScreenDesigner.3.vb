Imports system.IO

Imports Microsoft.Office.Interop

Imports System.Security.Permissions
Imports System.Data.OleDb

Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

End Class
