' A user control that shows alarms in a grid. It re-raises the grid's and tool strip's mouse and
' key input as its own events, with the control itself as sender. It also lets rename boxes set
' the grid's column headers and combo boxes resize the toolbar icons and fonts. Label1 and Label2
' hold the two font templates used for row styles, so changing the font size rebuilds both and
' then reapplies them to each row. On disposal it asks its three background workers to stop, and
' OskStart opens the Windows on-screen keyboard.
Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub AcknowlodgeEventHandler(ByVal sender As Object, ByVal AlrNo As ArrayList)
    Public Delegate Sub KeyDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Carries an operator message with the alarm number and start time it belongs to.
    ''' </summary>
    Public Delegate Sub OpMsgForRedundantEventHandler(ByVal sender As Object, ByVal Msg As String, ByVal AlarmNo As String, ByVal StartTime As Date)

    ''' <summary>
    ''' "Big" gives 32x32 icons on a 39-pixel bar. Any other selection, including no selection,
    ''' falls to 16x16 icons on a 25-pixel bar.
    ''' </summary>
    Private Sub ButtonSizeSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSizeSeç.SelectedIndexChanged

        Dim a As New Point

        If ButtonSizeSeç.SelectedItem = "Big" Then
            a.X = 32
            a.Y = 32
            ToolStrip1.ImageScalingSize = a
            ToolStrip1.Height = 39
        Else
            a.X = 16
            a.Y = 16
            ToolStrip1.ImageScalingSize = a
            ToolStrip1.Height = 25

        End If

    End Sub

    ''' <summary>
    ''' Passing Me instead of sender makes handlers outside see the control rather than its inner
    ''' grid.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub ToolStrip1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStrip1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    ''' <summary>
    ''' CancelAsync only asks the workers to stop. It throws if a worker's
    ''' WorkerSupportsCancellation is False, and each worker's DoWork must check CancellationPending
    ''' to end.
    ''' </summary>
    Private Sub AlarmView_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        BackgroundWorker2.CancelAsync()
        BackgroundWorker3.CancelAsync()
        GetAlarmBackWork.CancelAsync()
    End Sub

    ''' <summary>
    ''' Each rename box is tied to a fixed column index from 0 to 9. Reordering the grid's columns
    ''' changes which header a box edits, and a missing index throws.
    ''' </summary>
    Private Sub RenameAlarmNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameAlarmNo.TextChanged
        DataGridView1.Columns.Item(0).HeaderText = RenameAlarmNo.Text
    End Sub

    Private Sub RenameMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMessage.TextChanged
        DataGridView1.Columns.Item(1).HeaderText = RenameMessage.Text
    End Sub

    Private Sub RenameValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameValue.TextChanged
        DataGridView1.Columns.Item(2).HeaderText = RenameValue.Text
    End Sub

    Private Sub RenameSetValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameSetValue.TextChanged
        DataGridView1.Columns.Item(3).HeaderText = RenameSetValue.Text
    End Sub

    Private Sub RenameStartTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameStartTime.TextChanged
        DataGridView1.Columns.Item(4).HeaderText = RenameStartTime.Text
    End Sub

    Private Sub RenameEndTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameEndTime.TextChanged
        DataGridView1.Columns.Item(5).HeaderText = RenameEndTime.Text
    End Sub

    Private Sub RenameAcknowledge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameAcknowledge.TextChanged
        DataGridView1.Columns.Item(6).HeaderText = RenameAcknowledge.Text
    End Sub

    Private Sub RenameGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameGroup.TextChanged
        DataGridView1.Columns.Item(7).HeaderText = RenameGroup.Text
    End Sub

    Private Sub RenamePriority_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenamePriority.TextChanged
        DataGridView1.Columns.Item(8).HeaderText = RenamePriority.Text
    End Sub

    Private Sub RenameOperatorMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameOperatorMessage.TextChanged
        DataGridView1.Columns.Item(9).HeaderText = RenameOperatorMessage.Text
    End Sub

    ''' <summary>
    ''' On Error Resume Next skips failing statements. An item not listed leaves pt at 0, so each
    ''' Font constructor throws and is skipped, and the old fonts stay.
    ''' </summary>
    Private Sub FontSizeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontSizeCombo.SelectedIndexChanged

        On Error Resume Next
        Dim pt As Single
        Select Case FontSizeCombo.SelectedItem
            ' Each size is a multiple of 0.75 pt, which is a whole pixel count at 96 DPI. For
            ' example, "10" becomes 9.75 pt, which is 13 pixels.
            Case "8"
                pt = 8.25
            Case "9"
                pt = 9
            Case "10"
                pt = 9.75
            Case "11"
                pt = 11.25
            Case "12"
                pt = 12
            Case "14"
                pt = 14.25
            Case "16"
                pt = 15.75
            Case "18"
                pt = 18
            Case "20"
                pt = 20.25
            Case "22"
                pt = 21.75
            Case "24"
                pt = 24
            Case "26"
                pt = 26.25
            Case "28"
                pt = 27.75
            Case "36"
                pt = 36
            Case "48"
                pt = 48
            Case "72"
                pt = 72
        End Select

        ' With no rows there are no per-row styles to keep, so only the templates and the grid's
        ' default font change.
        If DataGridView1.RowCount = 0 Then
            Label1.Font = New Drawing.Font(Label1.Font.Name, pt, Label1.Font.Style)
            Label2.Font = New Drawing.Font(Label2.Font.Name, pt, Label2.Font.Style)
            DataGridView1.Font = Label2.Font
            Exit Sub
        End If

        Dim x As Integer
        ' Rows using Label1's font must be found before Label1 is replaced, because afterwards
        ' Equals would no longer match them. A row whose style font is Nothing makes Equals throw,
        ' and it is skipped and left unflagged.
        Dim Label1F(0 To DataGridView1.RowCount - 1) As Boolean
        For x = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(x).DefaultCellStyle.Font.Equals(Label1.Font) Then Label1F(x) = True
        Next
        ' The new fonts keep each template's name and style and change only the size.
        Label1.Font = New Drawing.Font(Label1.Font.Name, pt, Label1.Font.Style)
        Label2.Font = New Drawing.Font(Label2.Font.Name, pt, Label2.Font.Style)
        ' Flagged rows get the new Label1 font. Every other row, including one that had some third
        ' font, gets Label2's font.
        For x = 0 To DataGridView1.RowCount - 1
            If Label1F(x) Then
                DataGridView1.Rows(x).DefaultCellStyle.Font = Label1.Font
            Else
                DataGridView1.Rows(x).DefaultCellStyle.Font = Label2.Font
            End If
        Next
        DataGridView1.Font = Label2.Font


    End Sub


    ''' <summary>
    ''' The context menu opens only in property mode and only on a right click.
    ''' Control.MousePosition is in screen coordinates, which Show(Point) expects.
    ''' </summary>
    Private Sub GroupCombo_MouseDown(sender As Object, e As MouseEventArgs) Handles GroupCombo.MouseDown
        If Not property_mode Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip2.Show(Control.MousePosition)
        End If
    End Sub
    Private Sub PriorityCombo_MouseDown(sender As Object, e As MouseEventArgs) Handles PriorityCombo.MouseDown
        If Not property_mode Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip2.Show(Control.MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Starts the on-screen keyboard program "osk".
    ''' </summary>
    Friend Sub OskStart()
        On Error Resume Next
        ' Turning off WOW64 file system redirection lets a 32-bit process find the 64-bit system
        ' copy of osk. Because of On Error Resume Next, redirection is turned back on even when
        ' Process.Start fails.
        Wow64EnableWow64FsRedirection(False)
        System.Diagnostics.Process.Start("osk")
        Wow64EnableWow64FsRedirection(True)
    End Sub

End Class
