' Holds helpers on the main form: a one-character shift of strings and its inverse, conversion of
' a Font to and from a ¬-separated text record, and a SQL Server connection check. font_gotur
' writes family, size, style, unit and charset in that order, and font_getir reads them back by
' the same positions. SQL_Connection builds its connection string from ControlPanel fields and, on
' failure, offers a save-as.
Imports System
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Security.permissions
Imports System.ValueType
Imports System.EventArgs
Imports System.DateTime
Imports DralaLio.EventView
Imports System.IO.File
Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports DralaLio.EventView.Module1
Imports DralaLio.TREvents
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.Office.Interop
Imports System.Windows.Forms.Form
Imports DralaLio.DrawArea
Imports System.IO.Directory
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports System.Windows.Forms.ToolStrip
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Microsoft.Win32.SystemEvents

Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    Function calcul(ByVal text As String)
        Dim txt As String
        ' Empty input returns an empty string before the loop runs.
        If text = "" Then Return ""
        For a = 1 To text.Length
            ' Each character code is raised by one, so "abc" becomes "bcd"; calcul_coz lowers it
            ' again and turns "bcd" back into "abc".
            txt &= Chr(Asc(Mid(text, a, 1)) + 1)
        Next
        Return txt
    End Function

    Function calcul_coz(ByVal text As String)
        Dim txt As String
        If text = "" Then Return ""
        For a = 1 To text.Length
            txt &= Chr(Asc(Mid(text, a, 1)) - 1)
        Next
        Return txt
    End Function

    Friend Function font_gotur(ByVal inp_font As Font)
        Dim fonty As Font = inp_font
        ' Style and Unit are stored as integers. Size uses the current culture's text, so it may
        ' contain a comma.
        Return String.Format("{0}¬{1}¬{2}¬{3}¬{4}", _
                             fonty.FontFamily.Name.ToString(), _
                             fonty.Size.ToString(), _
                             Convert.ToInt32(fonty.Style), _
                             Convert.ToInt32(fonty.Unit), _
                             fonty.GdiCharSet.ToString())
    End Function

    Friend Function font_getir(ByVal inp_str As String)
        Dim str() = inp_str.Split("¬")

        ' Only the first separator is swapped, so with DecimalSeperator "." a stored "8,25"
        ' becomes "8.25" before CSng.
        For a = 1 To str(1).Length
            If Mid(str(1), a, 1) = "," And DecimalSeperator <> "," Then
                Mid(str(1), a, 1) = DecimalSeperator
                Exit For
            ElseIf Mid(str(1), a, 1) = "." And DecimalSeperator <> "." Then
                Mid(str(1), a, 1) = DecimalSeperator
                Exit For
            End If
        Next

        ' The indexes 0 to 4 must match the field order written by font_gotur.
        Return New Font(str(0), CSng(str(1)), CType(Convert.ToInt32(str(2)), FontStyle), CType(Convert.ToInt32(str(3)), GraphicsUnit), Convert.ToByte(str(4)))
    End Function

    Function SQL_Connection()
        ' Any error while building or opening the connection jumps to HATA.
        On Error GoTo HATA
        Dim SQLBaglanc As New SqlClient.SqlConnection
        With SQLBaglanc
            .ConnectionString = "Server=" & ControlPanel.TextBox6.Text & _
                ";uid=" & ControlPanel.TextBox8.Text & _
               ";pwd=" & ControlPanel.TextBox7.Text & _
                ";database=" & ControlPanel.ComboBox10.Text
            .Open()
            ' The connection is closed at once, because it only tests that the server and database
            ' can be reached.
            .Close()
        End With
        Return True
HATA:
        MsgBox(Err.Description)
        If MsgBox("If this project create another computer, First of all save as. Because nonexistent database for this project . Save as creating database. If you want to save as the project click yes button.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' A failed SaveAs(True) ends the check with False.
            If SaveAs(True) = False Then
                MsgBox("Project save failed!", MsgBoxStyle.OkOnly)
                Return False
            End If
            ' After a successful save, the tables are reloaded and the check reports True.
            ControlPanel.sql_table_getir(False)
            Return True
        End If
        Return False
    End Function

End Class
