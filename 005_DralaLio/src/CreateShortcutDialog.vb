' Creates a desktop shortcut that starts the open project: in development (the project path), in
' runtime ("path**") or in runtime with the task bar hidden ("path***"); CheckBox2 marks it to run
' as Administrator (set by Tag_Creator for OPC). ShortCutPath is the file made, "" when none.
Public Class CreateShortcutDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1, RadioButton2, RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents OK_Button, Cancel_Button As System.Windows.Forms.Button
    Friend ShortCutPath As String = ""

    Public Sub New()
        TextBox1 = New System.Windows.Forms.TextBox With {.Location = New Point(10, 10), .Width = 290}
        RadioButton1 = New System.Windows.Forms.RadioButton With {.Text = "Development", .Location = New Point(10, 40), .Checked = True, .AutoSize = True}
        RadioButton2 = New System.Windows.Forms.RadioButton With {.Text = "Runtime", .Location = New Point(10, 65), .AutoSize = True}
        RadioButton3 = New System.Windows.Forms.RadioButton With {.Text = "Runtime (hide task bar)", .Location = New Point(10, 90), .AutoSize = True}
        CheckBox2 = New System.Windows.Forms.CheckBox With {.Text = "Run as Administrator", .Location = New Point(10, 115), .AutoSize = True}
        OK_Button = New System.Windows.Forms.Button With {.Text = "OK", .Location = New Point(140, 145)}
        Cancel_Button = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(225, 145), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {TextBox1, RadioButton1, RadioButton2, RadioButton3, CheckBox2, OK_Button, Cancel_Button})
        CancelButton = Cancel_Button
        FormBorderStyle = FormBorderStyle.FixedDialog
        Text = "Create Shortcut"
        Size = New Size(325, 215)
        StartPosition = FormStartPosition.CenterParent
        Name = "CreateShortcutDialog"
    End Sub

    Private Sub CreateShortcutDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ShortCutPath = ""
        Dim b() As String = Split(AnaSayfa.OpenFileDialog1.FileName, IO.Path.DirectorySeparatorChar)
        TextBox1.Text = Mid(b(b.Length - 1), 1, Math.Max(b(b.Length - 1).Length - 4, 0))
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If AnaSayfa.OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Exit Sub
        End If
        If AnaSayfa.karekter(TextBox1.Text) = False Then Exit Sub
        Dim arg As String = AnaSayfa.OpenFileDialog1.FileName
        If RadioButton2.Checked Then arg &= "**"
        If RadioButton3.Checked Then arg &= "***"
        Dim masaustu As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Try
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim shell As Object = CreateObject("WScript.Shell")
                Dim lnk As Object = shell.CreateShortcut(masaustu & "\" & TextBox1.Text & ".lnk")
                lnk.TargetPath = Application.ExecutablePath
                lnk.Arguments = """" & arg & """"
                lnk.WorkingDirectory = Application.StartupPath
                lnk.Save()
                ShortCutPath = masaustu & "\" & TextBox1.Text & ".lnk"
            Else
                ShortCutPath = IO.Path.Combine(masaustu, TextBox1.Text & ".desktop")
                IO.Directory.CreateDirectory(masaustu)
                IO.File.WriteAllText(ShortCutPath, "[Desktop Entry]" & vbLf & "Type=Application" & vbLf & "Name=" & TextBox1.Text & vbLf & _
                    "Exec=env MONO_IOMAP=all mono """ & Application.ExecutablePath & """ """ & arg & """" & vbLf & "Path=" & Application.StartupPath & vbLf)
            End If
            DialogResult = DialogResult.OK
        Catch ex As Exception
            ShortCutPath = ""
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
