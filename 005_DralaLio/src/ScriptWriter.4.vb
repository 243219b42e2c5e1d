' Provides syntax coloring for the form's source-code RichTextBox, plus zoom and text search.
' Parse_full splits the whole text into lines, clears the box and rebuilds it line by line through
' ParseLine_Vb or ParseLine_C, chosen by the language combo box. Each of those splits a line into
' tokens and inserts them colored: red for string literals, green from a comment marker to line
' end, blue for keywords, black otherwise. ParseLine_Vb2 and ParseLine_C2 apply the same rules but
' recolor text already in the box. keyword() fills the two lookup arrays that the keyword test
' reads, and AnaSayfa.ScriptZooom carries the zoom shared by the zoom buttons and Parse_full.
Imports System.Text.RegularExpressions

Partial Public Class ScriptWriter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lowercase keyword tables searched with Array.IndexOf against each lowercased token;
    ''' keyword() fills them, the VB list for ToolStripComboBox1 index 0 and the C list for any
    ''' other index.
    ''' </summary>
    Dim keywords_vb(), keywords_c() As String
    ''' <summary>
    ''' Set to True for the whole rebuild in Parse_full, while the box's Text is cleared and
    ''' reinserted piece by piece, and reset to False at the end.
    ''' </summary>
    Dim blok_ As Boolean

    ''' <summary>
    ''' Message that makes a window stop painting when wParam is 0 and resume when wParam is 1;
    ''' Parse_full uses it around the rebuild so the box does not repaint after every inserted
    ''' token.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = &HB
    ''' <summary>
    ''' Declared with a ByRef Integer lParam; calls that pass IntPtr.Zero resolve by overload to the
    ''' private SendMessage wrapper below, not to this declaration.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal handle As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

    ''' <summary>
    ''' Raw user32 entry point, reached only through the SendMessage wrapper so the platform check
    ''' runs first.
    ''' </summary>
    Private Declare Function SendMessageUser32 Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' WM_SETREDRAW exists only on Windows: elsewhere (Mono's user32 emulation aborts on it) the
    ''' box simply keeps repainting.
    ''' </summary>
    Private Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
        ' On any platform other than Win32NT the message is not sent and zero is returned, so
        ' painting stays on during the rebuild.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return IntPtr.Zero
        Return SendMessageUser32(hWnd, msg, wParam, lParam)
    End Function


    ''' <summary>
    ''' Recolors one line already in txtSourceCode in place: each token is found with Find, which
    ''' selects the match, and the selection's color and font are then set. Nothing is inserted, so
    ''' the text and its length stay the same.
    ''' </summary>
    Private Sub ParseLine_Vb2(ByVal line As String, ByVal lineindex As Integer)
        ' Any runtime error in this routine is skipped and execution continues with the next
        ' statement, so a failed step leaves that token's formatting as it was.
        On Error Resume Next
        ' The capture group keeps the separators in the Split result. For example, "If (x) Then"
        ' gives "If", " ", "", "(", "x", ")", "", " ", "Then", so spaces and brackets become
        ' tokens of their own. The empty strings are dropped by the Length test below.
        Dim separator As New Regex("([ \t{}();])")
        Dim words() As String = separator.Split(line)
        ' Search start for Find, beginning at the line's first character so a match on an earlier
        ' line is not picked up.
        Dim startIndex As Integer = txtSourceCode.GetFirstCharIndexFromLine(lineindex)

        ' Double quote character, used to detect where string literals start and end.
        Dim chr_ As String = Chr(34)
        ' Stays True while tokens lie inside a string literal that spans several tokens, such as
        ' one with spaces in it.
        Dim stringlock As Boolean
        ' Once True it stays True for the rest of the line, so every later token is colored as
        ' comment.
        Dim commentlock As Boolean

        For Each word As String In words
            If word.Length > 0 Then
                ' The empty branch ensures that, once in a comment, quotes are no longer treated
                ' as strings; control falls to the comment coloring below.
                If commentlock = True Then

                ElseIf word = chr_ OrElse word.StartsWith(chr_) Or stringlock Then

                    ' And binds tighter than Or, so this reads (ends with a quote and is not a
                    ' lone quote) Or (lone quote while inside a string). Example: "a" opens and
                    ' closes in one token, so stringlock stays False. "a followed by b" sets it
                    ' True, the " " token keeps it True, and b" ends with a quote and clears it.
                    If word.EndsWith(chr_) And word <> chr_ Or word = chr_ And stringlock Then
                        stringlock = False
                    Else
                        stringlock = True
                    End If
                    ' Find selects the matching text, so the color and font set next apply to that
                    ' token; the returned position becomes the start for the next search.
                    startIndex = txtSourceCode.Find(word, startIndex, RichTextBoxFinds.MatchCase)
                    txtSourceCode.SelectionColor = Color.Red
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    Continue For
                ElseIf word = "'" OrElse word.StartsWith("'") Then

                    ' A token starting with an apostrophe begins a VB comment; the rest of the
                    ' line is colored green by the check that follows.
                    commentlock = True
                End If
                If commentlock = True Then
                    startIndex = txtSourceCode.Find(word, startIndex, RichTextBoxFinds.MatchCase)
                    txtSourceCode.SelectionColor = Color.Green
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    Continue For
                End If
                startIndex = txtSourceCode.Find(word, startIndex, RichTextBoxFinds.MatchCase)
                ' Lowercasing makes the lookup case-insensitive for the lowercase table entries,
                ' so "Dim" and "DIM" both match "dim".
                Dim index_ As Integer = Array.IndexOf(keywords_vb, word.ToLower)
                If index_ > -1 Then
                    txtSourceCode.SelectionColor = Color.Blue
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                Else
                    txtSourceCode.SelectionColor = Color.Black
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' C-style twin of ParseLine_Vb2: the string rules are the same, but a token starting with //
    ''' begins the comment and keywords come from keywords_c.
    ''' </summary>
    Private Sub ParseLine_C2(ByVal line As String, ByVal lineindex As Integer)
        On Error Resume Next
        Dim separator As New Regex("([ \t{}();])")
        Dim words() As String = separator.Split(line)
        Dim startIndex As Integer = txtSourceCode.GetFirstCharIndexFromLine(lineindex)

        Dim chr_ As String = Chr(34)
        Dim stringlock As Boolean

        Dim commentlock As Boolean

        For Each word As String In words
            If word.Length > 0 Then
                If commentlock = True Then

                ElseIf word = chr_ OrElse word.StartsWith(chr_) Or stringlock Then

                    ' Same precedence as the VB version: a token that both opens and closes a
                    ' quote stays a single red token, and a lone quote toggles the string state.
                    If word.EndsWith(chr_) And word <> chr_ Or word = chr_ And stringlock Then
                        stringlock = False
                    Else
                        stringlock = True
                    End If
                    startIndex = txtSourceCode.Find(word, startIndex, RichTextBoxFinds.MatchCase)
                    txtSourceCode.SelectionColor = Color.Red
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    Continue For
                ElseIf word = "//" OrElse word.StartsWith("//") Then

                    ' // must begin a token to count, so a comment marker glued to the end of a
                    ' word, as in x//note, is not recognised.
                    commentlock = True
                End If
                If commentlock = True Then
                    startIndex = txtSourceCode.Find(word, startIndex, RichTextBoxFinds.MatchCase)
                    txtSourceCode.SelectionColor = Color.Green
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    Continue For
                End If
                startIndex = txtSourceCode.Find(word, startIndex, RichTextBoxFinds.MatchCase)
                ' Matches against the C table; a token not found falls to black.
                Dim index_ As Integer = Array.IndexOf(keywords_c, word.ToLower)
                If index_ > -1 Then
                    txtSourceCode.SelectionColor = Color.Blue
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                Else
                    txtSourceCode.SelectionColor = Color.Black
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the whole box: splits the text on line feeds, clears it, and writes each line back
    ''' through the per-language line parser, which inserts colored tokens at the caret. With Paste
    ''' False, painting is suspended for the duration; with Paste True the box keeps repainting.
    ''' </summary>
    Private Sub Parse_full(ByVal Paste As Boolean)
        ' advanced parsing
        ' Note: performing a tedious task, parsing the entire contents 
        ' of the buffer each time there is a change to the text control content
        ' may slow down the application if the code text of the file is fairly 
        ' large (e.g. more than 2000 or 3000 lines)
        On Error Resume Next
        ' Painting is turned off only when Paste is False, and the matching turn-on below also
        ' runs only in that case, so the two calls stay paired.
        If Paste = False Then
            ' turn off text rendering
            SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 0, IntPtr.Zero)
        End If
        Dim s As String
        Dim separetor As New Regex("\n")
        ' Splitting on \n gives one element per line. Text ending in a line feed yields a trailing
        ' empty element, so the final line break is restored by the loop.
        Dim lines() As String = separetor.Split(txtSourceCode.Text)
        ' The bar advances once per line, so Maximum equals the line count and the bar ends full.
        ToolStripProgressBar1.Maximum = lines.Length
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        Dim lineBreakNeeded As Boolean
        ' Raised before Text is cleared and kept up until the last line has been written back.
        blok_ = True
        ' Clearing leaves the caret at position 0; each SelectedText assignment in the line
        ' parsers then inserts at the caret and moves it past the insertion, so lines are appended
        ' in order.
        txtSourceCode.Text = ""

        ' Index 0 selects the VB rules and every other index selects the C rules.
        If ToolStripComboBox1.SelectedIndex = 0 Then
            For Each s In lines
                ToolStripProgressBar1.Value += 1
                ' A line feed goes before every line except the first. Example: "a\nb" splits into
                ' "a" and "b" and is rebuilt as "a", vbLf, "b", so line count and order are
                ' unchanged.
                If lineBreakNeeded Then
                    txtSourceCode.SelectedText = vbLf
                End If
                ParseLine_Vb(s)
                lineBreakNeeded = True
            Next s
        Else
            For Each s In lines
                ToolStripProgressBar1.Value += 1
                If lineBreakNeeded Then
                    txtSourceCode.SelectedText = vbLf
                End If
                ParseLine_C(s)
                lineBreakNeeded = True
            Next s
        End If

        ToolStripProgressBar1.Visible = False
        ' Moves the caret back to the top after the rebuild leaves it at the end of the text.
        txtSourceCode.SelectionStart = 0
        If Paste = True Then
        Else
            ' turn on text rendering
            SendMessage(txtSourceCode.Handle, WM_SETREDRAW, 1, IntPtr.Zero)
            ' Forces a full repaint once redraw is back on, since the changes made while it was
            ' off were not painted.
            txtSourceCode.Invalidate()
        End If
        blok_ = False
        ' Reapplies the shared zoom so the rebuilt text shows at the level last set by the zoom
        ' buttons.
        txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
    End Sub

    ''' <summary>
    ''' Writes one line into the box at the caret, token by token. For each token the selection's
    ''' color and font are set first, and the token is then inserted through SelectedText so it
    ''' takes that formatting. Parse_full calls this once per line for VB.
    ''' </summary>
    Private Sub ParseLine_Vb(ByVal line As String)
        On Error Resume Next
        Dim separator As New Regex("([ \t{}();])")
        ' Same separator pattern as the in-place parsers, so separators are kept as tokens and
        ' written back unchanged; the rebuilt line reads exactly like the original.
        Dim words() As String = separator.Split(line)
        Dim chr_ As String = Chr(34)
        Dim stringlock As Boolean
        Dim commentlock As Boolean

        ' The state flags are local, so a string or comment never carries over to the next line.
        For Each word As String In words
            If word.Length > 0 Then
                If commentlock = True Then

                ElseIf word = chr_ OrElse word.StartsWith(chr_) Or stringlock Then

                    ' Same open/close rule as in ParseLine_Vb2: for example, a lone quote while
                    ' not in a string opens one, and a lone quote while in one closes it.
                    If word.EndsWith(chr_) And word <> chr_ Or word = chr_ And stringlock Then
                        stringlock = False
                    Else
                        stringlock = True
                    End If
                    txtSourceCode.SelectionColor = Color.Red
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    ' Inserting at the caret with the color already set gives the new text that
                    ' color; the caret then sits after it, ready for the next token.
                    txtSourceCode.SelectedText = word
                    Continue For
                ElseIf word = "'" OrElse word.StartsWith("'") Then
                    ' Everything from an apostrophe-led token to the end of the line, including
                    ' separators, goes in green.
                    commentlock = True
                End If
                If commentlock = True Then
                    txtSourceCode.SelectionColor = Color.Green
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    txtSourceCode.SelectedText = word
                    Continue For
                End If

                ' Starts at -1 so that, if the lookup below fails, the token is written in black.
                Dim index_ As Integer = -1
                index_ = Array.IndexOf(keywords_vb, word.ToLower)
                If index_ > -1 Then
                    txtSourceCode.SelectionColor = Color.Blue
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                Else
                    txtSourceCode.SelectionColor = Color.Black
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                End If
                ' Keyword and plain tokens share this single insertion after their color is
                ' chosen.
                txtSourceCode.SelectedText = word
            End If
        Next

    End Sub

    ''' <summary>
    ''' C-style twin of ParseLine_Vb, called by Parse_full for any combo index other than 0; it
    ''' differs only in the // comment marker and in using keywords_c.
    ''' </summary>
    Private Sub ParseLine_C(ByVal line As String)
        On Error Resume Next
        Dim separator As New Regex("([ \t{}();])")
        Dim words() As String = separator.Split(line)
        Dim chr_ As String = Chr(34)
        Dim stringlock As Boolean

        Dim commentlock As Boolean

        For Each word As String In words
            If word.Length > 0 Then
                If commentlock = True Then

                ElseIf word = chr_ OrElse word.StartsWith(chr_) Or stringlock Then

                    If word.EndsWith(chr_) And word <> chr_ Or word = chr_ And stringlock Then
                        stringlock = False
                    Else
                        stringlock = True
                    End If
                    txtSourceCode.SelectionColor = Color.Red
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    txtSourceCode.SelectedText = word
                    Continue For
                ElseIf word = "//" OrElse word.StartsWith("//") Then
                    ' From here the rest of the line is inserted in green.
                    commentlock = True
                End If
                If commentlock = True Then
                    txtSourceCode.SelectionColor = Color.Green
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                    txtSourceCode.SelectedText = word
                    Continue For
                End If

                Dim index_ As Integer = -1
                ' A lowercased token found in keywords_c is written in blue.
                index_ = Array.IndexOf(keywords_c, word.ToLower)
                If index_ > -1 Then
                    txtSourceCode.SelectionColor = Color.Blue
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                Else
                    txtSourceCode.SelectionColor = Color.Black
                    txtSourceCode.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)
                End If
                txtSourceCode.SelectedText = word
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills both keyword tables by fixed index. The parsers compare each token after lowercasing
    ''' it, so any entry with uppercase letters never matches.
    ''' </summary>
    Public Sub keyword()
        keywords_vb(0) = "boolean"
        keywords_vb(1) = "byte"
        keywords_vb(2) = "uint16"
        keywords_vb(3) = "uınt16"
        keywords_vb(4) = ""
        keywords_vb(5) = "short"
        keywords_vb(6) = "int16"
        keywords_vb(7) = "ınt16"
        keywords_vb(8) = "uint32"
        keywords_vb(9) = "uınt32"
        keywords_vb(10) = "integer"
        keywords_vb(11) = "ınteger"
        keywords_vb(12) = "int32"
        keywords_vb(13) = "ınt32"
        keywords_vb(14) = "single"
        keywords_vb(15) = "sıngle"
        keywords_vb(16) = "string"
        keywords_vb(17) = "strıng"
        keywords_vb(18) = "datetime"
        keywords_vb(19) = "datetIme"
        keywords_vb(20) = "private"
        keywords_vb(21) = "prıvate"
        keywords_vb(22) = "public"
        keywords_vb(23) = "publıc"
        keywords_vb(24) = "friend"
        keywords_vb(25) = "frıend"
        keywords_vb(26) = "dim"
        keywords_vb(27) = "dım"
        keywords_vb(28) = "sub"
        keywords_vb(29) = "imports"
        keywords_vb(30) = "ımports"
        keywords_vb(31) = "class"
        keywords_vb(32) = "end"
        keywords_vb(33) = "as"
        keywords_vb(34) = "namespace"
        keywords_vb(35) = "for"
        keywords_vb(36) = "in"
        keywords_vb(37) = "ın"
        keywords_vb(38) = "each"
        keywords_vb(39) = "next"
        keywords_vb(40) = "if"
        keywords_vb(41) = "ıf"
        keywords_vb(42) = "to"
        keywords_vb(43) = "exit"
        keywords_vb(44) = "exıt"
        keywords_vb(45) = "and"
        keywords_vb(46) = "or"
        keywords_vb(47) = "new"
        keywords_vb(48) = "byval"
        keywords_vb(49) = "then"
        keywords_vb(50) = "true"
        keywords_vb(51) = "false"
        keywords_vb(52) = "return"
        keywords_vb(53) = "goto"
        keywords_vb(54) = "try"
        keywords_vb(55) = "catch"
        keywords_vb(56) = "function"
        keywords_vb(57) = "handles"
        keywords_vb(58) = "object"
        keywords_vb(59) = "me"
        keywords_vb(60) = "cInt"
        keywords_vb(61) = "do"
        keywords_vb(62) = "while"
        keywords_vb(63) = "Whıle"
        keywords_vb(64) = "not"
        keywords_vb(65) = "loop"
        keywords_vb(66) = "else"
        keywords_vb(65) = "case"
        keywords_vb(66) = "select"
        keywords_vb(67) = "addhandler"
        keywords_vb(68) = "addressof"
        keywords_vb(69) = "alias"
        keywords_vb(70) = "alıas"
        keywords_vb(71) = "andalso"
        keywords_vb(72) = "byref"
        keywords_vb(73) = "call"
        keywords_vb(74) = "cbool"
        keywords_vb(75) = "cbyte"
        keywords_vb(76) = "cchar"
        keywords_vb(77) = "cdate"
        keywords_vb(78) = "cdec"
        keywords_vb(79) = "cdbl"
        keywords_vb(80) = "char"
        keywords_vb(81) = "cint"
        keywords_vb(82) = "clng"
        keywords_vb(83) = "cobj"
        keywords_vb(84) = "const"
        keywords_vb(85) = "continue"
        keywords_vb(86) = "contınue"
        keywords_vb(87) = "csbyte"
        keywords_vb(88) = "cshort"
        keywords_vb(89) = "csng"
        keywords_vb(90) = "cstr"
        keywords_vb(91) = "ctype"
        keywords_vb(92) = "cuint"
        keywords_vb(93) = "cuınt"
        keywords_vb(94) = "culng"
        keywords_vb(95) = "cushort"
        keywords_vb(96) = "date"
        keywords_vb(97) = "decimal"
        keywords_vb(98) = "decımal"
        keywords_vb(99) = "declare"
        keywords_vb(100) = "default"
        keywords_vb(101) = "delegate"
        keywords_vb(102) = "directcast"
        keywords_vb(103) = "dırectcast"
        keywords_vb(104) = "double"
        keywords_vb(105) = "else"
        keywords_vb(106) = "elseif"
        keywords_vb(107) = "elseıf"
        keywords_vb(108) = "enum"
        keywords_vb(109) = "erase"
        keywords_vb(110) = "error"
        keywords_vb(111) = "event"
        keywords_vb(112) = "finally"
        keywords_vb(113) = "fınally"
        keywords_vb(114) = "get"
        keywords_vb(115) = "gettype"
        keywords_vb(116) = "getxmlnamespace"
        keywords_vb(117) = "global"
        keywords_vb(118) = "gosub"
        keywords_vb(119) = "implements"
        keywords_vb(120) = "ımplements"
        keywords_vb(121) = "inherits"
        keywords_vb(122) = "ınherits"
        keywords_vb(123) = "ınherıts"
        keywords_vb(124) = "is"
        keywords_vb(125) = "ıs"
        keywords_vb(126) = "isnot"
        keywords_vb(127) = "ısnot"
        keywords_vb(128) = "let"
        keywords_vb(129) = "lib"
        keywords_vb(130) = "lıb"
        keywords_vb(131) = "like"
        keywords_vb(132) = "lıke"
        keywords_vb(133) = "long"
        keywords_vb(134) = "loop"
        keywords_vb(135) = "mod"
        keywords_vb(136) = "module"
        keywords_vb(137) = "mustinherit"
        keywords_vb(138) = "mustınherıt"
        keywords_vb(139) = "mustoverride"
        keywords_vb(140) = "mustoverrıde"
        keywords_vb(141) = "mybase"
        keywords_vb(142) = "myclass"
        keywords_vb(143) = "narrowing"
        keywords_vb(144) = "nothing"
        keywords_vb(145) = "notinheritable"
        keywords_vb(146) = "notınheritable"
        keywords_vb(147) = "notınherıtable"
        keywords_vb(148) = "notoverridable"
        keywords_vb(149) = "notoverrıdable"
        keywords_vb(150) = "of"
        keywords_vb(151) = "on"
        keywords_vb(152) = "operator"
        keywords_vb(153) = "option"
        keywords_vb(154) = "optıon"
        keywords_vb(155) = "optional"
        keywords_vb(156) = "optıonal"
        keywords_vb(157) = "orelse"
        keywords_vb(158) = "overloads"
        keywords_vb(159) = "overridable"
        keywords_vb(160) = "overrıdable"
        keywords_vb(161) = "overrides"
        keywords_vb(162) = "overrıdes"
        keywords_vb(163) = "paramarray"
        keywords_vb(164) = "partial"
        keywords_vb(165) = "partıal"
        keywords_vb(166) = "property"
        keywords_vb(167) = "protected"
        keywords_vb(168) = "raiseevent"
        keywords_vb(169) = "raıseevent"
        keywords_vb(170) = "readonly"
        keywords_vb(171) = "redim"
        keywords_vb(172) = "redım"
        keywords_vb(173) = "rem"
        keywords_vb(174) = "removehandler"
        keywords_vb(175) = "resume"
        keywords_vb(176) = "sbyte"
        keywords_vb(177) = "set"
        keywords_vb(178) = "shadows"
        keywords_vb(179) = "shared"
        keywords_vb(180) = "static"
        keywords_vb(181) = "statıc"
        keywords_vb(182) = "step"
        keywords_vb(183) = "stop"
        keywords_vb(184) = "structure"
        keywords_vb(185) = "synclock"
        keywords_vb(186) = "throw"
        keywords_vb(187) = "trycast"
        keywords_vb(188) = "typeof"
        keywords_vb(189) = "variant"
        keywords_vb(190) = "varıant"
        keywords_vb(191) = "wend"
        keywords_vb(192) = "uinteger"
        keywords_vb(193) = "uınteger"
        keywords_vb(194) = "ulong"
        keywords_vb(195) = "ushort"
        keywords_vb(196) = "using"
        keywords_vb(197) = "usıng"
        keywords_vb(198) = "when"
        keywords_vb(199) = "widening"
        keywords_vb(200) = "wıdenıng"
        keywords_vb(201) = "with"
        keywords_vb(202) = "wıth"
        keywords_vb(203) = "withevents"
        keywords_vb(204) = "wıthevents"
        keywords_vb(205) = "writeonly"
        keywords_vb(206) = "wrıteonly"
        keywords_vb(207) = "xor"
        keywords_vb(208) = "#const"
        keywords_vb(209) = "#else"
        keywords_vb(210) = "#elseif"
        keywords_vb(211) = "#elseıf"
        keywords_vb(212) = "#end"
        keywords_vb(213) = "#if"
        keywords_vb(214) = "#ıf"
        keywords_vb(215) = "mustınherit"
        keywords_vb(216) = "interface"
        keywords_vb(217) = "ınterface"
        keywords_vb(218) = "cınt"


        ' The C table reuses the same pattern, including the dotless-ı spellings for words
        ' containing i.
        keywords_c(0) = "boolean"
        keywords_c(1) = "byte"
        keywords_c(2) = "uint16"
        keywords_c(3) = "uınt16"
        keywords_c(4) = ""
        keywords_c(5) = "short"
        keywords_c(6) = "int16"
        keywords_c(7) = "ınt16"
        keywords_c(8) = "uint32"
        keywords_c(9) = "uınt32"
        keywords_c(10) = "integer"
        keywords_c(11) = "ınteger"
        keywords_c(12) = "int32"
        keywords_c(13) = "ınt32"
        keywords_c(14) = "single"
        keywords_c(15) = "sıngle"
        keywords_c(16) = "string"
        keywords_c(17) = "strıng"
        keywords_c(18) = "datetime"
        keywords_c(19) = "datetIme"
        keywords_c(20) = "public"
        keywords_c(21) = "publıc"
        keywords_c(22) = "void"
        keywords_c(23) = "voıd"
        keywords_c(24) = "using"
        keywords_c(25) = "usıng"
        keywords_c(26) = "static"
        keywords_c(27) = "statıc"
        keywords_c(28) = "class"
        keywords_c(29) = "float"
        keywords_c(30) = "params"
        keywords_c(31) = "typeof"
        keywords_c(32) = "catch"
        keywords_c(33) = "for"
        keywords_c(34) = "private"
        keywords_c(35) = "prıvate"
        keywords_c(36) = "uint"
        keywords_c(37) = "uınt"
        keywords_c(38) = "char"
        keywords_c(39) = "foreach"
        keywords_c(40) = "protected"
        keywords_c(41) = "ulong"
        keywords_c(42) = "checked"
        keywords_c(43) = "goto"
        keywords_c(44) = "unchecked"
        keywords_c(45) = "if"
        keywords_c(46) = "ıf"
        keywords_c(47) = "readonly"
        keywords_c(48) = "unsafe"
        keywords_c(49) = "const"
        keywords_c(50) = "implicit"
        keywords_c(51) = "ımplıcıt"
        keywords_c(52) = "ımplicit"
        keywords_c(53) = "ref"
        keywords_c(54) = "ushort"
        keywords_c(55) = "continue"
        keywords_c(56) = "contınue"
        keywords_c(57) = "in"
        keywords_c(58) = "ın"
        keywords_c(59) = "return"
        keywords_c(60) = "decimal"
        keywords_c(61) = "decımal"
        keywords_c(62) = "int"
        keywords_c(63) = "ınt"
        keywords_c(64) = "sbyte"
        keywords_c(65) = "virtual"
        keywords_c(66) = "vırtual"
        keywords_c(67) = "default"
        keywords_c(68) = "interface"
        keywords_c(69) = "ınterface"
        keywords_c(70) = "sealed"
        keywords_c(71) = "volatile"
        keywords_c(72) = "volatıle"
        keywords_c(73) = "delegate"
        keywords_c(74) = "internal"
        keywords_c(75) = "ınternal"
        keywords_c(76) = "do"
        keywords_c(77) = "is"
        keywords_c(78) = "ıs"
        keywords_c(79) = "sizeof"
        keywords_c(80) = "sızeof"
        keywords_c(81) = "while"
        keywords_c(82) = "whıle"
        keywords_c(83) = "double"
        keywords_c(84) = "lock"
        keywords_c(85) = "stackalloc"
        keywords_c(86) = "else"
        keywords_c(87) = "long"
        keywords_c(88) = "enum"
        keywords_c(89) = "namespace"
        keywords_c(90) = "add"
        keywords_c(91) = "from"
        keywords_c(92) = "get"
        keywords_c(93) = "global"
        keywords_c(94) = "group"
        keywords_c(95) = "into"
        keywords_c(96) = "ınto"
        keywords_c(97) = "join"
        keywords_c(98) = "joın"
        keywords_c(99) = "let"
        keywords_c(100) = "orderby"
        keywords_c(101) = "partial"
        keywords_c(102) = "partıal"
        keywords_c(103) = "remove"
        keywords_c(104) = "select"
        keywords_c(105) = "set"
        keywords_c(106) = "value"
        keywords_c(107) = "var"
        keywords_c(108) = "where"
        keywords_c(109) = "yield"
        keywords_c(110) = "abstract"
        keywords_c(111) = "event"
        keywords_c(112) = "new"
        keywords_c(113) = "struct"
        keywords_c(114) = "as"
        keywords_c(115) = "explicit"
        keywords_c(116) = "explıcıt"
        keywords_c(117) = "null"
        keywords_c(118) = "switch"
        keywords_c(119) = "swıtch"
        keywords_c(120) = "base"
        keywords_c(121) = "extern"
        keywords_c(122) = "object"
        keywords_c(123) = "this"
        keywords_c(124) = "thıs"
        keywords_c(125) = "bool"
        keywords_c(126) = "false"
        keywords_c(127) = "operator"
        keywords_c(128) = "throw"
        keywords_c(129) = "break"
        keywords_c(130) = "finally"
        keywords_c(131) = "fınally"
        keywords_c(132) = "out"
        keywords_c(133) = "true"
        keywords_c(134) = "case"
        keywords_c(135) = "fixed"
        keywords_c(136) = "fıxed"
        keywords_c(137) = "override"
        keywords_c(138) = "overrıde"
        keywords_c(139) = "try"
    End Sub


    ''' <summary>
    ''' Raises the shared zoom by 0.1 while it is below 2.0, then enables each button only if its
    ''' direction still has room. Example: from 1.9 one click gives about 2.0, and ZoomIn is
    ''' disabled once the value is no longer below 2.0.
    ''' </summary>
    Private Sub ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomIn.Click
        If AnaSayfa.ScriptZooom < 2.0F Then AnaSayfa.ScriptZooom += 0.1
        ' Both buttons are re-evaluated on every click, so a ZoomOut button disabled at the lower
        ' bound comes back after one zoom-in.
        If AnaSayfa.ScriptZooom < 2.0F Then ZoomIn.Enabled = True Else ZoomIn.Enabled = False
        If AnaSayfa.ScriptZooom > 0.5F Then ZoomOut.Enabled = True Else ZoomOut.Enabled = False
        ' The value is stored in AnaSayfa.ScriptZooom, so Parse_full can reapply it after a
        ' rebuild.
        txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
    End Sub

    ''' <summary>
    ''' Mirror of ZoomIn_Click: lowers the zoom by 0.1 while it is above 0.5 and updates both
    ''' buttons' enabled state the same way.
    ''' </summary>
    Private Sub ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOut.Click
        If AnaSayfa.ScriptZooom > 0.5F Then AnaSayfa.ScriptZooom -= 0.1
        If AnaSayfa.ScriptZooom < 2.0F Then ZoomIn.Enabled = True Else ZoomIn.Enabled = False
        If AnaSayfa.ScriptZooom > 0.5F Then ZoomOut.Enabled = True Else ZoomOut.Enabled = False
        txtSourceCode.ZoomFactor = AnaSayfa.ScriptZooom
    End Sub


    ''' <summary>
    ''' Finds the next case-insensitive occurrence of SearchText after the caret and wraps to the
    ''' start if none follows; Find selects the match.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        ' Starting one past the caret skips the match already selected, so repeated clicks step
        ' through the occurrences. Math.Min keeps the start within TextLength when the caret is at
        ' the end.
        Dim Index As Long = txtSourceCode.Find(SearchText.Text, Math.Min(txtSourceCode.SelectionStart + 1, txtSourceCode.TextLength), RichTextBoxFinds.None)
        ' Wrap-around: with nothing after the caret, the search restarts at position 0, so the
        ' first occurrence is found again.
        If Index = -1 Then Index = txtSourceCode.Find(SearchText.Text, 0, _
                                                       RichTextBoxFinds.None)

        ' Focus is given only on a hit, so the box shows the selected match; on a miss, focus
        ' stays in the search field.
        If Index > -1 Then
            txtSourceCode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs the same next-match-with-wrap search as SearchButton_Click when Enter is pressed in the
    ''' search field.
    ''' </summary>
    Private Sub SearchText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchText.KeyDown
        ' Only the Enter key starts a search; all other keys pass through to the text box
        ' normally.
        If e.KeyCode = Keys.Return Then
            Dim Index As Long = txtSourceCode.Find(SearchText.Text, Math.Min(txtSourceCode.SelectionStart + 1, txtSourceCode.TextLength), RichTextBoxFinds.None)
            If Index = -1 Then Index = txtSourceCode.Find(SearchText.Text, 0, _
                                                           RichTextBoxFinds.None)
            If Index > -1 Then
                txtSourceCode.Focus()
            End If
        End If
    End Sub

End Class
