' Start-up check of the SQL Server connection set in ControlPanel (server, user, password): OK when
' it opens, else the error is shown and the settings can be changed and tried again; Cancel ends the
' program (AnaSayfa_Load).
Public Class CheckSqlServer
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1, TextBox2, TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Retry_Button, Cancel_Button As System.Windows.Forms.Button

    Public Sub New()
        Label1 = New System.Windows.Forms.Label With {.Location = New Point(10, 10), .Size = New Size(380, 60)}
        TextBox1 = New System.Windows.Forms.TextBox With {.Location = New Point(10, 75), .Width = 380}
        TextBox2 = New System.Windows.Forms.TextBox With {.Location = New Point(10, 105), .Width = 380}
        TextBox3 = New System.Windows.Forms.TextBox With {.Location = New Point(10, 135), .Width = 380, .UseSystemPasswordChar = True}
        Retry_Button = New System.Windows.Forms.Button With {.Text = "Retry", .Location = New Point(220, 170)}
        Cancel_Button = New System.Windows.Forms.Button With {.Text = "Cancel", .Location = New Point(310, 170), .DialogResult = DialogResult.Cancel}
        Controls.AddRange(New Control() {Label1, TextBox1, TextBox2, TextBox3, Retry_Button, Cancel_Button})
        CancelButton = Cancel_Button
        Text = "SQL Server"
        Size = New Size(420, 240)
        StartPosition = FormStartPosition.CenterScreen
        Name = "CheckSqlServer"
    End Sub

    Private Sub CheckSqlServer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        TextBox1.Text = ControlPanel.TextBox6.Text
        TextBox2.Text = ControlPanel.TextBox8.Text
        TextBox3.Text = ControlPanel.TextBox7.Text
        Test()
    End Sub

    Private Sub Retry_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Retry_Button.Click
        ControlPanel.TextBox6.Text = TextBox1.Text
        ControlPanel.TextBox8.Text = TextBox2.Text
        ControlPanel.TextBox7.Text = TextBox3.Text
        Test()
    End Sub

    Private Sub Test()
        Cursor.Current = Cursors.WaitCursor
        Label1.Text = "Connecting to " & ControlPanel.TextBox6.Text & " ..."
        Label1.Refresh()
        Try
            Using cn As New SqlClient.SqlConnection("Server=" & ControlPanel.TextBox6.Text & ";uid=" & ControlPanel.TextBox8.Text & ";pwd=" & ControlPanel.TextBox7.Text & ";Connection Timeout=10")
                cn.Open()
            End Using
            DialogResult = DialogResult.OK
        Catch ex As Exception
            Label1.Text = "SQL Server cannot connect: " & ex.Message
        End Try
        Cursor.Current = Cursors.Default
    End Sub
End Class
