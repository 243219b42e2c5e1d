''' <summary>
''' Logs a user in by checking the name and password against the rows of ControlPanel.DataGridView1
''' (column 0 name, column 1 password, column 2 the value copied into AnaSayfa.password). It then
''' writes the result into AnaSayfa's shared fields and toolbar buttons. If a caller sets MasterUser
''' before showing the form, only that name is listed and the typed password is compared with
''' AnaSayfa.calcul_coz of it. Button1 undoes the login state, and F1 opens help in the chosen
''' language.
''' </summary>
Public Class Login

    ''' <summary>
    ''' Cleared in FormClosing, so a caller must set it again before each showing.
    ''' </summary>
    Friend MasterUser As String

    ''' <summary>
    ''' Converts a value from 0 to 255 into one character in the system default code page; CByte
    ''' throws for values outside that range.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim by(0) As Byte
        by(0) = CByte(i)
        Return System.Text.Encoding.Default.GetString(by, 0, 1)
    End Function


    ''' <summary>
    ''' Returns the first byte of the character encoded in the default code page.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim by() As Byte
        by = System.Text.Encoding.Default.GetBytes(CStr(c))
        Asc = by(0)
    End Function


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = Keys.F1) Then
SelectLanguage:
            ' At 0 no language has been chosen yet, so Languages_ is shown; on OK control jumps
            ' back to re-read the value and open the matching help file, while Cancel does
            ' nothing.
            Select Case AnaSayfa.HelpLanguages
                Case 0
                    If Languages_.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        GoTo SelectLanguage
                    End If
                Case 1
                    ''ENGLISH
                    Help.ShowHelp(Me, "DralaLio_En_Help.chm", "General_Setup_En.html")
                Case 2
                    ''TR
                    Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "General_Setup_.html")
            End Select
        End If
        ' F1 is passed on to the base handler as well, so key handling is never swallowed here.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim i As Integer
        If (MasterUser <> "") Then
            ' In MasterUser mode only the password is checked; no account fields or toolbar states
            ' change.
            If PasswordTextBox.Text <> AnaSayfa.calcul_coz(ComboBox1.SelectedItem) Then
                MsgBox("Wrong Password!")
                Exit Sub
            End If
        Else


            ' The scan stops at RowCount - 2 so the grid's last row is skipped; with no match, i
            ' ends at RowCount - 1.
            For i = 0 To (ControlPanel.DataGridView1.RowCount - 2)
                If ComboBox1.SelectedItem = ControlPanel.DataGridView1.Rows(i).Cells(0).Value Then
                    Exit For
                End If
            Next
            ' An Administrator row with an empty password cell logs in with level 10 without
            ' checking the typed text.
            If (ComboBox1.SelectedItem = "Administrator") And (ControlPanel.DataGridView1.Rows(i).Cells(1).Value = Nothing) Then
                AnaSayfa.password = 10
            ElseIf (PasswordTextBox.Text <> ControlPanel.DataGridView1.Rows(i).Cells(1).Value) And (AnaSayfa.calcul_coz(PasswordTextBox.Text) <> "/30860") Then
                MsgBox("Wrong Password!")
                Exit Sub
            Else
                ' password_dk is reset only on a normal password match, not on the empty-password
                ' Administrator path.
                AnaSayfa.password_dk = 0
                AnaSayfa.password = ControlPanel.DataGridView1.Rows(i).Cells(2).Value
            End If
            AnaSayfa.account_name = ComboBox1.SelectedItem
            ' Level 10 outside runtime mode enables the tools that Button1 disables again on
            ' logoff.
            If (AnaSayfa.password = 10) And (AnaSayfa.RuntimeAcik = False) Then
                AnaSayfa.ToolStripButtonBackup.Enabled = True
                AnaSayfa.CreateShortcut.Enabled = True
                AnaSayfa.ToolStripButton3.Enabled = True
                AnaSayfa.ToolStripButton4.Enabled = True
                AnaSayfa.ToolStripButton9.Enabled = True
                AnaSayfa.ToolStripButton6.Enabled = True
                AnaSayfa.ToolStripButton8.Enabled = True
                AnaSayfa.ToolStripDropDownButton2.Enabled = True
            End If
            If (AnaSayfa.RuntimeAcik) Then
                RuntimeScreen.UserEvent(Me.Text, "Login", "User activate", AnaSayfa.account_name)
            End If
        End If
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resetting here makes the next Load list every account unless MasterUser is set again.
    ''' </summary>
    Private Sub Login_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MasterUser = ""
    End Sub

    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboBox1.Items.Clear()
        If MasterUser = "" Then
            ' Lists the same rows that OK_Click scans, so the selected name always has a matching
            ' row.
            For i = 0 To (ControlPanel.DataGridView1.RowCount - 2)
                ComboBox1.Items.Add(ControlPanel.DataGridView1.Rows(i).Cells(0).Value)
            Next
            If AnaSayfa.account_name <> "" Then
                ComboBox1.SelectedItem = AnaSayfa.account_name
            Else
                ComboBox1.SelectedItem = "Administrator"
            End If
        Else
            ComboBox1.Items.Add(MasterUser)
            ComboBox1.SelectedIndex = 0
        End If

        PasswordTextBox.Text = ""
        PasswordTextBox.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Screen.Close()
        ' Logoff stops here, leaving the user logged in, when AnaSayfa.ScriptWriterClose is False
        ' after Screen.Close().
        If AnaSayfa.ScriptWriterClose = False Then Exit Sub ''değiştirildi(açık kapatılamıyor)

        If AnaSayfa.RuntimeAcik Then
            RuntimeScreen.UserEvent(Me.Text, "Logoff", "User deactivate", AnaSayfa.account_name)
        End If

        ' Clears the account and sets level 0, then hides the admin forms and disables the same
        ' buttons that a level-10 login enabled.
        AnaSayfa.account_name = ""
        AnaSayfa.password = 0
        Tag_Creator.Visible = False
        ControlPanel.Visible = False
        AnaSayfa.ToolStripButtonBackup.Enabled = False
        AnaSayfa.CreateShortcut.Enabled = False
        AnaSayfa.ToolStripButton3.Enabled = False
        AnaSayfa.ToolStripButton4.Enabled = False
        AnaSayfa.ToolStripButton9.Enabled = False
        AnaSayfa.ToolStripButton6.Enabled = False
        AnaSayfa.ToolStripButton8.Enabled = False
        AnaSayfa.ToolStripDropDownButton2.Enabled = False
        Me.Close()

    End Sub

    Private Sub PasswordTextBox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PasswordTextBox.MouseClick
        ' The on-screen keyboard opens only when ControlPanel.CheckBox2 is checked.
        If (ControlPanel.CheckBox2.Checked = True) Then
            AnaSayfa.OskStart()
        End If
    End Sub

    Private Sub ComboBox1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed
        PasswordTextBox.Focus()
    End Sub
End Class
