Partial Public Class ScriptWriter
    Inherits System.Windows.Forms.Form

    Friend WithEvents TestButon As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveAsScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveScript As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lvwErrors As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TestRunButon As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtSourceCode As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Comment As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnComment As System.Windows.Forms.ToolStripButton
    Friend WithEvents IndentSelection As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnindentSelection As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddTagInScript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Shadows the built-in Chr within this class, mapping one byte through the system ANSI code
    ''' page (Encoding.Default), so results depend on the machine's regional settings.
    ''' </summary>
    Function Chr(ByVal i As Integer)

        Dim byt(0) As Byte

        ' Throws OverflowException for any value outside 0 to 255; e.g. 256 does not wrap to 0.
        byt(0) = CType(i, Byte)

        Return (System.Text.Encoding.Default.GetString(byt, 0, 1))

    End Function

    ''' <summary>
    ''' Shadows the built-in Asc, also through Encoding.Default.
    ''' </summary>
    Function Asc(ByVal c As Char)

        Dim byt() As Byte

        byt = System.Text.Encoding.Default.GetBytes(CStr(c))

        ' Only the first byte is returned, so a character encoded as two bytes in a double-byte
        ' code page loses its second byte.
        Return (byt(0))

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Repeats while HelpLanguages stays 0, reshowing the language dialog until a value
            ' other than 0 is set.
            Do
                Select Case AnaSayfa.HelpLanguages
                    Case Is = 0
                        Languages_.ShowDialog()
                    Case Is = 1
                        Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Script_Writer_En.html")
                        Exit Do
                    Case Is = 2
                        Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Script_Writer.html")
                        Exit Do
                    Case Else
                        Exit Do
                End Select
            Loop
        End If
        ' F1 is still passed to the base handler after help is shown.
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    ''' <summary>
    ''' False blocks the test or run; the RWTagValue case only warns and still returns True.
    ''' </summary>
    Function RWTagValue_Check()
        If RadioButton2.Checked = True Then
            ' Find matches substrings anywhere, including comments, without regard to case, and
            ' selects the matched text in the editor. Or evaluates both Find calls.
            If txtSourceCode.Find("PlcCommInterface") > -1 Or txtSourceCode.Find("ScadaScreen") > -1 Then
                MsgBox("This script using PlcCommInterface function. This function can run only Synchronous type.")
                Return False
            ElseIf txtSourceCode.Find("RWTagValue") > -1 Then
                MsgBox("This script using RWTagValue function. This function can be use Read/Write with Synchronous, Read only with Asynchronous.")
            End If
        End If
        Return True
    End Function
    Private Sub TestButon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestButon.Click
        If RWTagValue_Check() Then script_test(False, "")
    End Sub
    Private Sub TestRunButon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestRunButon.Click
        ' Errors from the checks or script_test are silently skipped here.
        On Error Resume Next

        ' Answering No skips the script entirely.
        If txtSourceCode.Find("ObjectOfActiveScreene") > -1 Or txtSourceCode.Find("ObjectNameOfActiveScreen") > -1 Or _
            txtSourceCode.Find("ScadaScreen") > -1 Then


            If MsgBox("This script can be use only runtime running. Because using 'Runtime screen object' in script. Do you want to continue?", vbYesNo) = vbYes Then
                If RWTagValue_Check() Then
                    ' True here, False in TestButon_Click; this flag is the only difference
                    ' between the two buttons' calls.
                    script_test(True, "")
                End If
                Exit Sub
            End If

        Else
            If RWTagValue_Check() Then
                script_test(True, "")
            End If
            Exit Sub
        End If
    End Sub


End Class
