' Script editor window for a program's VB or C# scripts: it loads a .vbs or .css file, lets the
' user edit, test, test-run and save it, and asks before unsaved text is lost. ScriptWriter_Load
' sizes the keyword and undo buffers, then opens a file as StartTip selects, through ScriptAc,
' which also picks the language, run type and cross references. Saving goes through ScriptKaydet,
' which writes the source, compiles a DLL beside it with script_test and records the run type. The
' flags blok, blok_ and kaydet are shared between these handlers, so the order in which they are
' set and cleared matters. KaydetSor sits in front of New, Open and closing so that changes are
' not dropped silently.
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
    ''' How the editor was opened: 0 from the main window, 1 the SMS sender script of Control Panel
    ''' (OpenFileDialog1.FileName set), 2 an existing script (OpenFileDialog1_FileName), 3 a new
    ''' script for an ActiveX object.
    ''' </summary>
    Friend StartTip As Integer
    Friend OpenFileDialog1_FileName As String = ""
    ''' <summary>
    ''' "vbs" compiles the script as Visual Basic, "css" as C# (ToolStripComboBox1 index 0 / 1).
    ''' </summary>
    Friend script_tip As String = "vbs"
    Dim dateTimeTagName As String
    Dim dateTimeTagRow As Integer

    ''' <summary>
    ''' Shadows VB's Chr inside this form: the number becomes one byte, which is decoded with the
    ''' system default encoding. CType throws OverflowException for values outside 0 to 255.
    ''' </summary>
    Function Chr(ByVal i As Integer)

        Dim byt(0) As Byte

        byt(0) = CType(i, Byte)

        Return (System.Text.Encoding.Default.GetString(byt, 0, 1))

    End Function

    ''' <summary>
    ''' Shadows VB's Asc: encodes the character with the system default encoding and returns only
    ''' the first byte, so a character that needs several bytes gives just its lead byte.
    ''' </summary>
    Function Asc(ByVal c As Char)

        Dim byt() As Byte

        byt = System.Text.Encoding.Default.GetBytes(CStr(c))

        Return (byt(0))

    End Function
    ''' <summary>
    ''' Every key still goes on to the base class after the F1 handling, F1 included.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            ' Repeats after OK in the language dialog; closing it shows no help.
            Do
                ' HelpLanguages is read again on each pass, so 0 keeps showing the language dialog
                ' until another value is chosen or the dialog is closed.
                Select Case AnaSayfa.HelpLanguages
                    Case Is = 0
                        If Languages_.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Do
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
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
    ''' <summary>
    ''' Used only for RadioButton2 scripts. PlcCommInterface or ScadaScreen in the source blocks the
    ''' test (False); RWTagValue only warns and still returns True. RichTextBox.Find is
    ''' case-insensitive here and selects the text it finds.
    ''' </summary>
    Function RWTagValue_Check()
        If RadioButton2.Checked = True Then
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
        ' script_test(False, "") compiles without running; nothing is tested if the run-type check
        ' refuses.
        If RWTagValue_Check() Then script_test(False, "")
    End Sub
    Private Sub TestRunButon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestRunButon.Click
        ' Errors from the checks or script_test are shown to the user here.
        On Error GoTo TestRunError

        ' Or evaluates all three Find calls; any hit means the script needs the runtime screen
        ' objects.
        If txtSourceCode.Find("ObjectOfActiveScreene") > -1 Or txtSourceCode.Find("ObjectNameOfActiveScreen") > -1 Or _
            txtSourceCode.Find("ScadaScreen") > -1 Then


            ' Answering No falls through to the Exit Sub after End If, so nothing runs.
            If MsgBox("This script can be use only runtime running. Because using 'Runtime screen object' in script. Do you want to continue?", vbYesNo) = vbYes Then
                If RWTagValue_Check() Then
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
        Exit Sub
TestRunError:
        MsgBox(Err.Description)
    End Sub

    Private Sub ScriptWriter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ReDim(n) gives n+1 slots: 219 VB keywords, 140 C# keywords and 101 undo entries. These
        ' must exist before keyword() and before undo_str(0) is set below.
        ReDim keywords_vb(218)
        ReDim keywords_c(139)
        ReDim undo_str(100)
        ReDim undo_crs(100)
        ReDim undo_tip(100)
        keyword()
        TagListDoldur()
        ' Zoom values below 0.5 are ignored, and the editor's default zoom is kept.
        If AnaSayfa.ScriptZooom >= 0.5 Then txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
        ' blok makes the SelectedIndexChanged handler skip its reparse. It is cleared again here
        ' because setting an index that is already selected raises no event, and blok would
        ' otherwise stay set.
        blok = True
        ToolStripComboBox1.SelectedIndex = 0
        blok = False
        SaveFileDialog1.FileName = ""
        ' 1 opens the file named in OpenFileDialog1, 2 the one in OpenFileDialog1_FileName; 0 and
        ' 3 start with an empty editor.
        Select Case StartTip
            Case 1
                ScriptAc(OpenFileDialog1.FileName)
            Case 2
                ScriptAc(OpenFileDialog1_FileName)
        End Select
        ' Slot 0 of the undo buffers holds the text and language as loaded.
        undo_str(0) = txtSourceCode.Text
        undo_tip(0) = ToolStripComboBox1.SelectedIndex
        ' The text just loaded does not count as an unsaved change.
        kaydet = False
    End Sub

    ''' <summary>
    ''' Loads a script file: the language from its extension (.vbs / .css), the run type recorded for
    ''' it, its cross references.
    ''' </summary>
    Private Sub ScriptAc(ByVal dosya As String)
        ' An empty or missing path returns silently and leaves the current script untouched.
        If dosya = "" OrElse Not My.Computer.FileSystem.FileExists(dosya) Then Exit Sub
        blok = True
        ' The extension alone decides the language, in any letter case: ".css" is C#, anything
        ' else is VB. The same blok pairing as in Load prevents a double parse.
        ToolStripComboBox1.SelectedIndex = If(dosya.ToLower.EndsWith(".css"), 1, 0)
        blok = False
        ' Set directly because the change handler does not fire when the index is already right.
        script_tip = If(ToolStripComboBox1.SelectedIndex = 0, "vbs", "css")
        blok_ = True
        txtSourceCode.Text = My.Computer.FileSystem.ReadAllText(dosya)
        Parse_full(False)
        ' The stored run type is looked up by full path here, while ScriptKaydet stores it by file
        ' name only.
        If AnaSayfa.ScriptRunTypeGet(dosya) Then RadioButton2.Checked = True Else RadioButton1.Checked = True
        crossreferance(dosya)
        SaveFileDialog1.FileName = dosya
        Text = "Script Writer - " & dosya
        kaydet = False
    End Sub

    ''' <summary>
    ''' The tag names for the tag list (refreshed by Tag_Creator when its tags change).
    ''' </summary>
    Friend Sub TagListDoldur()
        ListBox1.Items.Clear()
        For Each t As String In Tag_Creator.TagTableTagName
            ' Empty entries in the tag table are skipped; the list is cleared first so repeated
            ' refreshes do not duplicate names.
            If t <> "" Then ListBox1.Items.Add(t)
        Next
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' script_tip follows the combo even on a blocked change; only the reparse is skipped.
        If ToolStripComboBox1.SelectedIndex = 0 Then script_tip = "vbs" Else script_tip = "css"
        ' blok acts once: the first blocked event clears it, and later changes by the user
        ' reparse.
        If blok Then
            blok = False
            Exit Sub
        End If
        blok_ = True
        Parse_full(False)
    End Sub

    Private Sub NewScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewScript.Click
        If KaydetSor() = False Then Exit Sub
        ' blok_ is held only while the text is emptied.
        blok_ = True
        txtSourceCode.Text = ""
        blok_ = False
        lvwErrors.Items.Clear()
        TreeView1.Nodes.Clear()
        SaveFileDialog1.FileName = ""
        ' A new script cannot be saved until it has been tested again.
        SaveScript.Enabled = False
        SaveAsScript.Enabled = False
        Text = "Script Writer"
        kaydet = False
    End Sub

    Private Sub OpenScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenScript.Click
        If KaydetSor() = False Then Exit Sub
        OpenFileDialog1.InitialDirectory = AnaSayfa.project_folder
        OpenFileDialog1.Filter = "Scripts (*.vbs;*.css)|*.vbs;*.css"
        OpenFileDialog1.FileName = ""
        ' Cancelling the dialog keeps the current script.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then ScriptAc(OpenFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' Save (enabled after a clean Test): writes the source beside the project (name.vbs / name.css),
    ''' compiles name.dll through script_test and records the run type.
    ''' </summary>
    Private Sub SaveScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveScript.Click
        ' A script never saved has no file name, so Save goes through Save As to ask for one.
        If SaveFileDialog1.FileName = "" Then
            SaveAsScript.PerformClick()
            Exit Sub
        End If
        ScriptKaydet(SaveFileDialog1.FileName)
    End Sub

    Private Sub SaveAsScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsScript.Click
        SaveFileDialog1.InitialDirectory = AnaSayfa.project_folder
        ' The filter follows the current language, so the saved extension matches the one ScriptAc
        ' reads it back from.
        If script_tip = "vbs" Then SaveFileDialog1.Filter = "VB Script (*.vbs)|*.vbs" Else SaveFileDialog1.Filter = "C# Script (*.css)|*.css"
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ScriptKaydet(SaveFileDialog1.FileName)
    End Sub


    Friend Sub ScriptKaydet(ByVal dosya As String)
        ' The source is written (overwriting) before compiling, so it is on disk even if the
        ' compile fails.
        My.Computer.FileSystem.WriteAllText(dosya, txtSourceCode.Text, False)
        ' The DLL path drops the last three characters and adds "dll", e.g. "C:\p\a.vbs" becomes
        ' "C:\p\a.dll". This assumes a three-letter extension.
        script_test(False, Mid(dosya, 1, dosya.Length - 3) & "dll")
        AnaSayfa.ScriptRunTypeSet(IO.Path.GetFileName(dosya), RadioButton2.Checked)
        crossreferance(dosya)
        Text = "Script Writer - " & dosya
        kaydet = False
        ' Marks the project profile as changed, since the run type was just recorded.
        AnaSayfa.kayıt_profil = True
    End Sub

    ''' <summary>
    ''' Asks to save unsaved changes: False when the user cancels.
    ''' </summary>
    Private Function KaydetSor() As Boolean
        ' kaydet False means nothing is unsaved, so the caller can go on.
        If kaydet = False Then Return True
        Select Case MsgBox("Script not saved! If you want to save press yes", MsgBoxStyle.YesNoCancel)
            Case MsgBoxResult.Yes
                ' Save is only enabled after a successful test, so an untested script cannot be
                ' saved here and the action is aborted. No returns True and discards the changes.
                If SaveScript.Enabled Then SaveScript.PerformClick() Else MsgBox("First of all test the script!") : Return False
            Case MsgBoxResult.Cancel
                Return False
        End Select
        Return True
    End Function

    Private Sub ScriptWriter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the save question keeps the window open.
        If KaydetSor() = False Then e.Cancel = True
    End Sub


End Class
