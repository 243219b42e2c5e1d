' Editing commands for the script editor form. Comment, uncomment, indent and unindent act on the
' selected lines of txtSourceCode, an incremental search runs over the tag list ListBox1, and
' missing member declarations for the selected tags are inserted into the script's mainclass. The
' four block commands share one pattern. They split the text on line feeds, save the selection,
' suspend redraw and clear the control, then feed every line back through ParseLine_Vb or
' ParseLine_C, changing only the selected lines, and finally restore an adjusted selection, redraw
' and zoom. ToolStripComboBox1 index 0 selects VB syntax, and the block commands treat any other
' index as C-style.
Imports System.Text.RegularExpressions
Partial Public Class ScriptWriter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefixes each selected line with a ' in VB mode or // in C-style mode. blok_ stays True from
    ''' the start of the handler until its last line.
    ''' </summary>
    Private Sub Comment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comment.Click

        blok_ = True
        Dim s As String
        Dim StrLine As Integer
        Dim a As String()
        ' Each element is one line without its line feed. A text ending in a line feed yields a
        ' final empty element.
        Dim r As New System.Text.RegularExpressions.Regex("\n")
        a = r.Split(txtSourceCode.Text)
        ' The selection is saved before the text is cleared, because clearing the control moves
        ' the caret to 0.
        Dim _selectionstart As Integer = txtSourceCode.SelectionStart
        Dim _selectionlength As Integer = txtSourceCode.SelectionLength
        Dim CommentedLength As Long
        Dim addedChars As Integer

        ' Painting is switched off while lines are fed back one at a time. The matching call with
        ' 1 and the Invalidate below repaint once at the end.
        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)

        ' The rebuilt content comes only from the ParseLine calls in the loop, so every line,
        ' selected or not, must pass through one of them.
        txtSourceCode.Text = ""

        For Each s In a
            StrLine = StrLine + 1
            ' The control's current SelectionStart is read as the position reached in the rebuilt
            ' text. The end bound is moved right by addedChars, the characters already inserted.
            ' Example: start 10, length 20, with three lines already commented in VB mode, gives a
            ' bound of 33. A line starting at 33 is included and one at 34 is not. A line is
            ' included only if it starts at or after the saved start, so a selection beginning
            ' mid-line leaves that first line untouched.
            If _selectionstart <= txtSourceCode.SelectionStart And _selectionlength + _selectionstart + addedChars >= txtSourceCode.SelectionStart Then
                If ToolStripComboBox1.SelectedIndex = 0 Then
                    addedChars = addedChars + 1
                    ' Every line except the last gets its line feed back, so the rebuilt text does
                    ' not gain a trailing newline. For "a\nb", a.Count is 2, so "a" gets vbLf and
                    ' "b" does not.
                    ParseLine_Vb("'" & s & If(StrLine < a.Count, vbLf, ""))
                    ' CommentedLength counts the inserted marker characters so the restored
                    ' selection can be widened to cover them.
                    CommentedLength = CommentedLength + 1
                Else
                    addedChars = addedChars + 2
                    ParseLine_C("//" & s & If(StrLine < a.Count, vbLf, ""))
                    CommentedLength = CommentedLength + 2
                End If
            Else
                ' The last line is re-emitted without a line feed, which keeps the line count
                ' unchanged.
                If StrLine >= a.Count Then
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s)
                    Else
                        ParseLine_C(s)
                    End If
                Else
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s & vbLf)
                    Else
                        ParseLine_C(s & vbLf)
                    End If
                End If


            End If
        Next

        ' The selection keeps its original start and grows by the number of markers added. Two VB
        ' lines commented turn a length of 20 into 22.
        txtSourceCode.SelectionStart = _selectionstart
        txtSourceCode.SelectionLength = _selectionlength + CommentedLength

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)

        txtSourceCode.Invalidate()
        txtSourceCode.Focus()
        ' The stored zoom is reapplied after the rebuild. If the assignment throws, for example on
        ' a value outside the range ZoomFactor accepts, the zoom falls back to 1.
        Try
            txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
        Catch ex As Exception
            txtSourceCode.ZoomFactor = 1
        End Try
        blok_ = False
    End Sub

    ''' <summary>
    ''' Strips one leading ' in VB mode or // in C-style mode from each selected line that has one.
    ''' Other lines are re-emitted unchanged.
    ''' </summary>
    Private Sub UnComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnComment.Click

        blok_ = True
        Dim s As String
        Dim StrLine As Integer

        Dim a As String()
        Dim r As New System.Text.RegularExpressions.Regex("\n")
        a = r.Split(txtSourceCode.Text)
        Dim _selectionstart As Integer = txtSourceCode.SelectionStart
        Dim _selectionlength As Integer = txtSourceCode.SelectionLength
        Dim CommentedLength As Long

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)
        txtSourceCode.Text = ""

        For Each s In a
            StrLine = StrLine + 1
            ' Each removed marker shifts later lines left, so the end bound is reduced by
            ' CommentedLength. The comparison is strict. Example: saved end 10 with two markers
            ' removed gives a bound of 8, so a line starting at 8 is excluded.
            If _selectionstart <= txtSourceCode.SelectionStart And _selectionlength + _selectionstart - CommentedLength > txtSourceCode.SelectionStart Then
                If ToolStripComboBox1.SelectedIndex = 0 Then
                    ' The count grows only for selected lines that began with a marker.
                    If s.StartsWith("'") Then
                        CommentedLength = CommentedLength + 1
                        ' Mid from position 2 drops exactly the first character. A line holding
                        ' only "'" becomes empty.
                        ParseLine_Vb(Mid(s, 2, s.Length - 1) & If(StrLine < a.Count, vbLf, ""))
                    Else
                        ParseLine_Vb(s & If(StrLine < a.Count, vbLf, ""))
                    End If
                Else
                    If s.StartsWith("//") Then
                        CommentedLength = CommentedLength + 2
                        ' Mid from position 3 drops the two slash characters and keeps the rest of
                        ' the line.
                        ParseLine_C(Mid(s, 3, s.Length - 2) & If(StrLine < a.Count, vbLf, ""))
                    Else
                        ParseLine_C(s & If(StrLine < a.Count, vbLf, ""))
                    End If
                End If
            Else
                If StrLine >= a.Count Then
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s)
                    Else
                        ParseLine_C(s)
                    End If
                Else
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s & vbLf)
                    Else
                        ParseLine_C(s & vbLf)
                    End If
                End If

            End If
        Next

        txtSourceCode.SelectionStart = _selectionstart
        ' The selection shrinks by the number of markers actually removed. It keeps its original
        ' start.
        txtSourceCode.SelectionLength = _selectionlength - CommentedLength

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)
        txtSourceCode.Invalidate()

        Try
            txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
        Catch ex As Exception
            txtSourceCode.ZoomFactor = 1
        End Try

        txtSourceCode.Focus()
        blok_ = False

    End Sub

    ''' <summary>
    ''' Inserts one tab at the start of each selected line. Both language branches add a single
    ''' character, so the bound and the selection grow by 1 per line in either mode.
    ''' </summary>
    Private Sub IndentSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndentSelection.Click
        blok_ = True
        Dim s As String
        Dim StrLine As Integer

        Dim a As String()
        Dim r As New System.Text.RegularExpressions.Regex("\n")
        a = r.Split(txtSourceCode.Text)
        Dim _selectionstart As Integer = txtSourceCode.SelectionStart
        Dim _selectionlength As Integer = txtSourceCode.SelectionLength
        Dim CommentedLength As Long
        Dim addedChars As Integer

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)

        txtSourceCode.Text = ""

        For Each s In a
            StrLine = StrLine + 1
            ' The same inclusion test as commenting. addedChars widens the end bound because each
            ' tab pushes later lines right.
            If _selectionstart <= txtSourceCode.SelectionStart And _selectionlength + _selectionstart + addedChars >= txtSourceCode.SelectionStart Then
                If ToolStripComboBox1.SelectedIndex = 0 Then
                    addedChars = addedChars + 1
                    ParseLine_Vb(vbTab & s & If(StrLine < a.Count, vbLf, ""))
                    CommentedLength = CommentedLength + 1
                Else
                    addedChars = addedChars + 1
                    ParseLine_C(vbTab & s & If(StrLine < a.Count, vbLf, ""))
                    CommentedLength = CommentedLength + 1
                End If
            Else
                If StrLine >= a.Count Then
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s)
                    Else
                        ParseLine_C(s)
                    End If
                Else
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s & vbLf)
                    Else
                        ParseLine_C(s & vbLf)
                    End If
                End If
            End If
        Next

        txtSourceCode.SelectionStart = _selectionstart
        ' The selection grows by one character per indented line.
        txtSourceCode.SelectionLength = _selectionlength + CommentedLength

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)

        txtSourceCode.Invalidate()
        Try
            txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
        Catch ex As Exception
            txtSourceCode.ZoomFactor = 1
        End Try
        txtSourceCode.Focus()
        blok_ = False
    End Sub

    ''' <summary>
    ''' Removes a single leading tab from each selected line. Lines indented with spaces, or not
    ''' indented, are re-emitted unchanged.
    ''' </summary>
    Private Sub UnindentSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnindentSelection.Click

        blok_ = True
        Dim s As String
        Dim StrLine As Integer

        Dim a As String()
        Dim r As New System.Text.RegularExpressions.Regex("\n")
        a = r.Split(txtSourceCode.Text)
        Dim _selectionstart As Integer = txtSourceCode.SelectionStart
        Dim _selectionlength As Integer = txtSourceCode.SelectionLength
        Dim CommentedLength As Long

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)
        txtSourceCode.Text = ""

        For Each s In a
            StrLine = StrLine + 1
            ' As in uncommenting, the bound shrinks by the tabs removed so far, because later
            ' lines move left.
            If _selectionstart <= txtSourceCode.SelectionStart And _selectionlength + _selectionstart - CommentedLength > txtSourceCode.SelectionStart Then
                ' A selected line without a leading tab jumps to the unchanged path, so it is
                ' emitted as it stands and CommentedLength does not grow.
                If Not s.StartsWith(vbTab) Then GoTo noCommand
                If ToolStripComboBox1.SelectedIndex = 0 Then
                    CommentedLength = CommentedLength + 1
                    ParseLine_Vb(Mid(s, 2, s.Length - 1) & If(StrLine < a.Count, vbLf, ""))
                Else
                    CommentedLength = CommentedLength + 1
                    ParseLine_C(Mid(s, 2, s.Length - 1) & If(StrLine < a.Count, vbLf, ""))
                End If
            Else
noCommand:
                If StrLine >= a.Count Then
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s)
                    Else
                        ParseLine_C(s)
                    End If
                Else
                    If ToolStripComboBox1.SelectedIndex = 0 Then
                        ParseLine_Vb(s & vbLf)
                    Else
                        ParseLine_C(s & vbLf)
                    End If
                End If
            End If
        Next

        txtSourceCode.SelectionStart = _selectionstart
        ' The selection shrinks by the number of tabs removed.
        txtSourceCode.SelectionLength = _selectionlength - CommentedLength

        SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)
        txtSourceCode.Invalidate()
        Try
            txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
        Catch ex As Exception
            txtSourceCode.ZoomFactor = 1
        End Try
        txtSourceCode.Focus()
        blok_ = False
    End Sub

    ''' <summary>
    ''' Incremental search over ListBox1. An exact match is tried first, then the first item that
    ''' starts with the typed text. Errors are ignored through On Error Resume Next.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim index As Integer

        ' Empty text exits here, because an empty search string would match the first item.
        If TextBox1.Text.Length = 0 Then Exit Sub
        index = ListBox1.FindStringExact(TextBox1.Text)
        If index > -1 Then
            ' The item is selected and then deselected again if it was not selected before. The
            ' selection state of the list is left as it was, and only the effect of the temporary
            ' selection on the list remains.
            Dim select_ As Boolean = ListBox1.GetSelected(index)
            ListBox1.SetSelected(index, True)
            If Not select_ Then ListBox1.SetSelected(index, False)
        Else
            index = ListBox1.FindString(TextBox1.Text)
            If index > -1 Then
                Dim select_ As Boolean = ListBox1.GetSelected(index)
                ListBox1.SetSelected(index, True)
                If Not select_ Then ListBox1.SetSelected(index, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A right click selects the item under the pointer and opens ContextMenuStrip1 at the cursor
    ''' position.
    ''' </summary>
    Private Sub ListBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseUp
        On Error Resume Next
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ListBox1.SelectedIndex = ListBox1.IndexFromPoint(e.X, e.Y)
            ContextMenuStrip1.Show(System.Windows.Forms.Control.MousePosition)
        End If
    End Sub

    Private Sub ClearSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectionToolStripMenuItem.Click
        ListBox1.SelectedItems.Clear()
    End Sub

    ''' <summary>
    ''' Adds a Public declaration inside mainclass for every selected list item the script does not
    ''' declare yet. Only index 1 routes to the C# variant. The block commands, by contrast, treat
    ''' any non-zero index as C-style.
    ''' </summary>
    Private Sub AddTagInScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddTagInScript.Click
        If ToolStripComboBox1.SelectedIndex = 1 Then
            AddTag_CSharp()
            Exit Sub
        End If
        ' Starts as an empty array and grows by one slot per selected item, keeping list order.
        Dim Selected_(-1) As String
        Dim a, b, c, s As Integer
        Dim ind_() As Boolean
        Dim str() As String
        Dim ayarst() As String
        Dim str_ As String
        Dim rt As RichTextBox
        Dim Regex_ As System.Text.RegularExpressions.Regex
        Dim tags() As String

        For s = 0 To ListBox1.Items.Count - 1
            If ListBox1.GetSelected(s) = True Then
                ReDim Preserve Selected_(Selected_.Length)
                Selected_(Selected_.Length - 1) = ListBox1.Items(s).ToString
            End If
        Next
        ' ind_ runs parallel to Selected_. ind_(b) becomes True once Selected_(b) is found already
        ' declared.
        ReDim ind_(Selected_.Length - 1)
        Regex_ = New Regex("\n")
        str = Regex_.Split(txtSourceCode.Text)

        For Each str_ In str
            ' The capturing group keeps the delimiters as separate elements. "Public Speed As
            ' Int16" splits into "Public", " ", "Speed", " ", "As", " ", "Int16".
            Regex_ = New Regex("([ \t{}();])")

            tags = Regex_.Split(str_)

            For s = 0 To tags.Length - 1
                ' Each token from a public token to the end of the line counts, so any selected
                ' name appearing later on that line is treated as declared.
                If tags(s).ToLower.StartsWith("public") Then
                    For c = s To tags.Length - 1
                        ' Tokens are split on commas so that joined names are matched one by one.
                        ' Example: "a," from "Public a, b" gives "a" and an empty piece, and "a"
                        ' matches.
                        ayarst = Split(tags(c), ",")
                        If ayarst.Length = 1 Then
                            For b = 0 To Selected_.Length - 1
                                If Selected_(b) = tags(c) Then
                                    ind_(b) = True
                                End If
                            Next
                        Else
                            For a = 0 To ayarst.Length - 1
                                For b = 0 To Selected_.Length - 1
                                    If Selected_(b) = ayarst(a) Then
                                        ind_(b) = True
                                    End If
                                Next
                            Next
                        End If
                    Next
                End If
            Next

        Next

        ' The handler exits when every selected name is already declared, and also when nothing is
        ' selected, since the loop then runs zero times. The first missing name jumps to devam.
        For b = 0 To Selected_.Length - 1
            If ind_(b) = False Then GoTo devam
        Next
        Exit Sub
devam:
        ' A RichTextBox is used as the buffer for the new text. Every line, including the last, is
        ' appended with vbLf, so the rewritten script gains a trailing line feed.
        rt = New RichTextBox
        rt.Text = ""
        ' s is reused here as a flag. It is set to 1 whenever any declaration is written.
        s = 0
        For Each str_ In str
            rt.Text = rt.Text & str_ & vbLf
            ' The header must start the line, with no leading whitespace, and match "public class
            ' mainclass" in any letter case. Declarations are inserted directly after it, and each
            ' such line in the script gets them.
            If str_.ToLower.StartsWith("public class mainclass") Then
                For b = 0 To Selected_.Length - 1
                    If ind_(b) = False Then
                        ' Lookup order: TagTableTagName first, then the three fixed names, then
                        ' standarttag, then StandartObjeName. The first hit decides the declared
                        ' type.
                        c = Array.IndexOf(Tag_Creator.TagTableTagName, Selected_(b))
                        If c > -1 Then
                            ' The row with the same index in DataGridView1 holds the tag's type
                            ' text in column 2, and TipGetir converts it to a type name.
                            rt.Text = rt.Text & "    Public " & Selected_(b) & " As " & TipGetir(Tag_Creator.DataGridView1.Rows(c).Cells(2).Value) & vbLf
                            s = 1
                        Else
                            ' These three names are always declared as string arrays.
                            If Selected_(b) = "PlcCommError" Or Selected_(b) = "TagNameTable" Or Selected_(b) = "TagValueTable" Then
                                rt.Text = rt.Text & "    Public " & Selected_(b) & "() As String" & vbLf
                                s = 1
                            Else
                                c = Array.IndexOf(Tag_Creator.standarttag, Selected_(b))
                                If c > -1 Then
                                    rt.Text = rt.Text & "    Public " & Selected_(b) & " As " & TipGetir(Tag_Creator.StandartTagTip(c)) & vbLf
                                    s = 1
                                Else
                                    c = Array.IndexOf(Tag_Creator.StandartObjeName, Selected_(b))
                                    If c > -1 Then
                                        ' Of the object names, these two are declared as ArrayList
                                        ' and all others as Object.
                                        If Selected_(b) = "ObjectNameOfActiveScreen" Or Selected_(b) = "ObjectOfActiveScreen" Then
                                            rt.Text = rt.Text & "    Public " & Selected_(b) & " As System.Collections.ArrayList" & vbLf
                                            s = 1
                                        Else
                                            rt.Text = rt.Text & "    Public " & Selected_(b) & " As Object" & vbLf
                                            s = 1
                                        End If
                                    Else
                                        ' A name found in no table is reported, and no declaration
                                        ' is written for it. The remaining names are still
                                        ' processed.
                                        MsgBox("Tag name: " & Selected_(b) & " not found!")
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' The script is replaced only if at least one declaration was written. Parse_full(False)
        ' runs whenever the early exit was not taken.
        If s > 0 Then
            txtSourceCode.Text = rt.Text
        End If

        Parse_full(False)
    End Sub

    ''' <summary>
    ''' C# counterpart of the tag insertion. Missing names are detected the same way, but
    ''' declarations use "public Type Name;" and go after a different line.
    ''' </summary>
    Private Sub AddTag_CSharp()
        Dim c_class As Boolean
        Dim Selected_(-1) As String
        For i = 0 To ListBox1.Items.Count - 1
            If ListBox1.GetSelected(i) = True Then
                ReDim Preserve Selected_(Selected_.Length)
                Selected_(Selected_.Length - 1) = ListBox1.Items(i).ToString
            End If
        Next

        Dim a, b, c, s As Integer
        Dim ind_() As Boolean
        Dim str() As String
        Dim ayarst() As String
        Dim str_ As String
        Dim rt As RichTextBox
        Dim Regex_ As System.Text.RegularExpressions.Regex
        Dim tags() As String
        ReDim ind_(Selected_.Length - 1)
        Regex_ = New Regex("\n")
        str = Regex_.Split(txtSourceCode.Text)

        For Each str_ In str
            Regex_ = New Regex("([ \t{}();])")
            tags = Regex_.Split(str_)
            For s = 0 To tags.Length - 1
                If tags(s).ToLower.StartsWith("public") Then
                    For c = s To tags.Length - 1
                        ayarst = Split(tags(c), ",")
                        If ayarst.Length = 1 Then
                            For b = 0 To Selected_.Length - 1
                                If Selected_(b) = tags(c) Then
                                    ind_(b) = True
                                End If
                            Next
                        Else
                            For a = 0 To ayarst.Length - 1
                                For b = 0 To Selected_.Length - 1
                                    If Selected_(b) = ayarst(a) Then
                                        ind_(b) = True
                                    End If
                                Next
                            Next
                        End If
                    Next
                End If
            Next

        Next

        For b = 0 To Selected_.Length - 1
            If ind_(b) = False Then GoTo devam
        Next
        Exit Sub
devam:
        rt = New RichTextBox
        rt.Text = ""
        s = 0
        For Each str_ In str
            rt.Text = rt.Text & str_ & vbLf
            ' The header line must start with "class mainclass" in any case. The flag then waits
            ' for the next line that starts with "{".
            If str_.ToLower.StartsWith("class mainclass") Then
                c_class = True
            End If
            ' Declarations are inserted right after the first line beginning with "{" that follows
            ' the header. A brace written on the header line itself does not count, and the flag
            ' is cleared so later braces are ignored.
            If str_.ToLower.StartsWith("{") And c_class Then
                c_class = False
                For b = 0 To Selected_.Length - 1
                    If ind_(b) = False Then
                        c = Array.IndexOf(Tag_Creator.TagTableTagName, Selected_(b))
                        If c > -1 Then
                            ' C# order puts the type before the name and ends with a semicolon.
                            ' The type is resolved through TipGetir as in the VB variant.
                            rt.Text = rt.Text & "    public " & TipGetir(Tag_Creator.DataGridView1.Rows(c).Cells(2).Value) & " " & Selected_(b) & ";" & vbLf
                            s = 1
                        Else
                            If Selected_(b) = "PlcCommError" Or Selected_(b) = "TagNameTable" Or Selected_(b) = "TagValueTable" Then
                                rt.Text = rt.Text & "    public String[] " & Selected_(b) & ";" & vbLf
                                s = 1
                            Else
                                c = Array.IndexOf(Tag_Creator.standarttag, Selected_(b))
                                If c > -1 Then
                                    rt.Text = rt.Text & "    public " & TipGetir(Tag_Creator.StandartTagTip(c)) & " " & Selected_(b) & ";" & vbLf
                                    s = 1
                                Else
                                    c = Array.IndexOf(Tag_Creator.StandartObjeName, Selected_(b))
                                    If c > -1 Then
                                        If Selected_(b) = "ObjectNameOfActiveScreen" Or Selected_(b) = "ObjectOfActiveScreen" Then
                                            rt.Text = rt.Text & "    public System.Collections.ArrayList " & Selected_(b) & ";" & vbLf
                                            s = 1
                                        Else
                                            rt.Text = rt.Text & "    public object " & Selected_(b) & ";" & vbLf
                                            s = 1
                                        End If
                                    Else
                                        MsgBox("Tag name: " & Selected_(b) & " not found!")
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next

        If s > 0 Then
            txtSourceCode.Text = rt.Text
        End If

        Parse_full(False)

    End Sub

    ''' <summary>
    ''' Converts a tag type label into the type name written into declarations. Example:
    ''' "Floatpoint" gives "Single" and "Date Time" gives "DateTime". Any label not listed falls to
    ''' Case Else and gives "String".
    ''' </summary>
    Public Function TipGetir(ByVal ScadaTip As String)
        Select Case ScadaTip
            Case "Boolean"
                Return "Boolean"
            Case "Signed int16"
                Return "Int16"
            Case "Usigned int16"
                Return "UInt16"
            Case "Signed int32"
                Return "Int32"
            Case "Usigned int32"
                Return "UInt32"
            Case "Floatpoint"
                Return "Single"
            Case "Date Time"
                Return "DateTime"
            Case "String"
                Return "String"
            Case Else
                Return "String"
        End Select
    End Function

    ''' <summary>
    ''' Any change to either radio button disables both save commands.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        SaveScript.Enabled = False
        SaveAsScript.Enabled = False
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        SaveScript.Enabled = False
        SaveAsScript.Enabled = False
    End Sub
End Class
