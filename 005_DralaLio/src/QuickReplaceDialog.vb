''' <summary>
''' Lets the user pick one entry from a combo box whose contents depend on Tip, and returns that
''' entry in Result. The caller sets Tip and OldValue before showing the dialog. Load fills the list
''' from other open forms or from the script folder next to the opened project file, then preselects
''' OldValue. OK accepts only text that equals a listed item and closes with DialogResult.OK. Each
''' of the four known Tip values starts its list with "NotSet", and choosing it asks for
''' confirmation.
''' </summary>
Public Class QuickReplaceDialog
    Friend Tip As String
    Friend OldValue As String
    Friend OldValue2 As String
    Friend Result As String
    ''' <summary>
    ''' Writes the integer into a one-byte array and decodes that byte with the system default code
    ''' page. A value outside 0–255 raises an overflow on the Byte assignment.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim s(0) As Byte
        s(0) = i
        Chr = System.Text.Encoding.Default.GetString(s, 0, 1)
    End Function
    ''' <summary>
    ''' Encodes the character with the default encoding and returns only the first byte, so a
    ''' character that encodes to several bytes yields just its lead byte.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim b As Byte()
        b = System.Text.ASCIIEncoding.Default.GetBytes(c)
        Asc = b(0)
    End Function

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Picking NotSet needs confirmation; answering anything but Yes keeps the dialog open with
        ' nothing returned.
        If ComboBox1.Text = "NotSet" Then
            If MsgBox("Are you sure? This function will be deleted", vbYesNo) <> MsgBoxResult.Yes Then
                Return
            End If
        End If

        ' Typed text counts only when it exactly equals a list item. Otherwise the message is
        ' shown, the dialog stays open and Result is unchanged.
        For i As Integer = 0 To ComboBox1.Items.Count - 1 Step 1
            If ComboBox1.Items(i) = ComboBox1.Text Then
                Result = ComboBox1.Text

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
        Next
        MsgBox("Input value invalid!")
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub QuickReplaceDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Errors while filling the list are skipped, so the dialog still opens with whatever items
        ' were already added.
        On Error Resume Next
        ComboBox1.Items.Clear()

        Select Case Me.Tip
            Case "Script"

                Label1.Text = "Select Action Script"
                Dim Directory_ As String

                Dim VbsDirectory As String = AnaSayfa.OpenFileDialog1.FileName
                ' With no file chosen in the main form's dialog, the list stays empty and the
                ' OldValue preselection at the end is skipped.
                If VbsDirectory = "" Then Exit Sub
                ' Drops the last four characters (a dot and a three-letter extension) and appends
                ' a backslash to form the folder path, e.g. C:\P\demo.prj becomes C:\P\demo\.
                Directory_ = Mid(VbsDirectory, 1, VbsDirectory.Length - 4) & "\"
                ComboBox1.Items.Add("NotSet")

                ' Directory_ is reused as the loop variable; GetFiles has already read the folder
                ' path before the variable is overwritten.
                For Each Directory_ In System.IO.Directory.GetFiles(Directory_)
                    If Mid(Directory_, Directory_.Length - 2, 3) = "vbs" Or Mid(Directory_, Directory_.Length - 2, 3) = "css" Then
                        ' Scans back to the last backslash and adds the file name without its
                        ' four-character extension. For C:\P\demo\run.vbs (17 characters) the
                        ' backslash is at position 10, found when i = 7, so Mid from 11 for 3
                        ' characters gives run.
                        For i As Integer = 0 To Directory_.Length Step 1
                            If Mid(Directory_, Directory_.Length - i, 1) = "\" Then
                                ComboBox1.Items.Add(Mid(Directory_, Directory_.Length - i + 1, i - 4))
                                Exit For
                            End If
                        Next
                    End If
                Next
            Case "CreateReport"
                Label1.Text = "Select Report"
                ComboBox1.Items.Add("NotSet")
                For i As Integer = 0 To ControlPanel.ReportDatagrid.RowCount - 1 Step 1
                    ComboBox1.Items.Add(ControlPanel.ReportDatagrid.Rows(i).Cells(0).Value)
                Next

            Case "PrintDocument"
                Label1.Text = "Select Print Document"
                ComboBox1.Items.Add("NotSet")
                For i As Integer = 0 To ControlPanel.TemplateCombo.Items.Count - 1 Step 1
                    ComboBox1.Items.Add(ControlPanel.TemplateCombo.Items(i))
                Next

            Case "OpenScreen"
                Label1.Text = "Select Screen"
                ComboBox1.Items.Add("NotSet")
                ComboBox1.Items.Add("Login")
                For i As Integer = 0 To AnaSayfa.DataGridView1.RowCount - 1 Step 1
                    ComboBox1.Items.Add(AnaSayfa.DataGridView1.Rows(i).Cells(1).Value)
                Next
                ComboBox1.Items.Add("Exit Screen")
                ComboBox1.Items.Add("Previous Screen")
                ComboBox1.Items.Add("ShutDown")
        End Select

        ' Preselects the caller's previous choice among the freshly built items.
        ComboBox1.SelectedItem = OldValue

    End Sub
End Class
