Imports System.Globalization

Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System
Imports System.Data.SqlClient

Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Handles the alarm panel's acknowledge buttons and its switches between the active list, the
    ''' historical list and a filtered historical query. Acknowledgements either raise the
    ''' Acknowlodge event with the chosen alarm numbers or, when RemoteAckEnb is set, become SQL
    ''' UPDATEs. RemoteAckToServer hands each UPDATE to its own BackgroundWorker, and
    ''' AckBackWorker_DoWork picks a connection string under the shared SelectorLock and runs it.
    ''' The view switches reset password_level from password_val, clear the grid and LastValue, and
    ''' reload through RefreshListOfAlarm, but if GetAlarmBackWork is still running they only cancel
    ''' it. The filtered view turns the Filter dialog into the FilterStr condition and starts
    ''' BackgroundWorker3.
    ''' </summary>
    Private Sub AcknowledgeAll_Click(sender As System.Object, e As System.EventArgs) Handles AcknowledgeAll.Click
        ' On both paths Nothing stands for all alarms: RemoteAckToServer then updates every row
        ' not yet acknowledged, and event handlers receive Nothing instead of a list.
        If RemoteAckEnb Then
            RemoteAckToServer(Nothing)
        Else
            RaiseEvent Acknowlodge(Me, Nothing)
        End If
    End Sub

    Private Sub Acknowledge_Click(sender As System.Object, e As System.EventArgs) Handles Acknowledge.Click
        ' property_mode makes this button do nothing, as it does for the view buttons below;
        ' AcknowledgeAll_Click has no such check.
        If property_mode Then
            Exit Sub
        End If

        ' Holds alarm numbers as strings from cell 0 of the selected rows; the IndexOf test keeps
        ' a number from being added twice when several selected rows share it.
        Dim AckeList As New Collections.ArrayList

        If RemoteAckEnb Then
            For selectedI As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                Dim AlarmNo As Integer = CInt(DataGridView1.Rows(DataGridView1.SelectedRows(selectedI).Index).Cells(0).Value)
                If AckeList.IndexOf(AlarmNo.ToString) = -1 Then
                    ' A stored name list is split on ":" and every piece but the last is compared
                    ' with UserName; a match adds the alarm at once and skips the level test.
                    If AlarmAckUserName(AlarmNo) IsNot Nothing Then
                        Dim Ack() As String = Split(AlarmAckUserName(AlarmNo), ":")
                        For ackii As Integer = 0 To Ack.Length - 2
                            If UserName = Ack(ackii) Then
                                AckeList.Add(DataGridView1.Rows(DataGridView1.SelectedRows(selectedI).Index).Cells(0).Value.ToString())
                                GoTo LastStep
                            End If
                        Next
                    End If
                    ' Without a name match, an alarm is added when its level is from 1 up to
                    ' password_level, or when it has neither a name list nor a positive level.
                    ' Example with password_level 5: level 3 is added, level 7 is skipped, and
                    ' level 0 is added only if AlarmAckUserName is Nothing.
                    If AlarmAckUserLevel(AlarmNo) <= password_level And AlarmAckUserLevel(AlarmNo) > 0 Then
                        ' nothing
                    ElseIf AlarmAckUserName(AlarmNo) IsNot Nothing Or AlarmAckUserLevel(AlarmNo) > 0 Then

                        GoTo LastStep
                    End If
                    AckeList.Add(DataGridView1.Rows(DataGridView1.SelectedRows(selectedI).Index).Cells(0).Value.ToString())
                End If
LastStep:
            Next
            ' No server call is made when no selected alarm passed the checks.
            If AckeList.Count > 0 Then
                RemoteAckToServer(AckeList)
            End If
        Else
            ' Without remote acknowledgement no user or level check is made here; every distinct
            ' selected alarm number goes to the event.
            For selectedI As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                If AckeList.IndexOf(DataGridView1.Rows(DataGridView1.SelectedRows(selectedI).Index).Cells(0).Value.ToString()) = -1 Then
                    AckeList.Add(DataGridView1.Rows(DataGridView1.SelectedRows(selectedI).Index).Cells(0).Value.ToString())
                End If
            Next
            If AckeList.Count > 0 Then
                RaiseEvent Acknowlodge(Me, AckeList)
            End If
        End If
    End Sub

    Private Sub RemoteAckToServer(ByVal AckList As Collections.ArrayList)
        ' Any error while building or starting a worker is skipped, and the loop carries on with
        ' the next alarm.
        On Error Resume Next
        Dim dataString As String = ""

        If AckList IsNot Nothing Then
            For i As Integer = 0 To AckList.Count - 1
                ' The acknowledge time is written into the SQL text in en-US general format (month
                ' first, 12-hour clock), while the user name and alarm number go in as parameters.
                ' The IS NULL test leaves alarms that are already acknowledged, with their first
                ' time and user, untouched.
                dataString = "UPDATE AlarmTable SET [Acknowledge]='"
                dataString = dataString + Now.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "',"
                dataString = dataString + "[AckUserName]=@AckUserName"
                dataString = dataString + " WHERE [AlarmNo]=@AlarmNo AND [Acknowledge] IS NULL"
                ' Each alarm gets its own worker, so the UI thread does not wait on the database.
                ' The argument list is SQL text, user name, alarm number, and AckBackWorker_DoWork
                ' reads it by position.
                Dim AckBackWorker As New System.ComponentModel.BackgroundWorker
                AckBackWorker.WorkerSupportsCancellation = True
                AddHandler AckBackWorker.DoWork, AddressOf AckBackWorker_DoWork
                Dim DataString_Col As New Collections.ArrayList
                DataString_Col.Add(dataString)
                DataString_Col.Add(If(UserName, ""))
                DataString_Col.Add(If(AckList(i), ""))
                AckBackWorker.RunWorkerAsync(DataString_Col)
            Next
        Else
            ' With no list the statement has no AlarmNo condition, so one worker acknowledges
            ' every unacknowledged row in AlarmTable. The argument list then has only two entries,
            ' which tells AckBackWorker_DoWork not to add @AlarmNo.
            dataString = "UPDATE AlarmTable SET [Acknowledge]='"
            dataString = dataString + Now.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "',"
            dataString = dataString + "[AckUserName]=@AckUserName"
            dataString = dataString + " WHERE [Acknowledge] IS NULL"
            Dim AckBackWorker As New System.ComponentModel.BackgroundWorker
            AckBackWorker.WorkerSupportsCancellation = True
            AddHandler AckBackWorker.DoWork, AddressOf AckBackWorker_DoWork
            Dim DataString_Col As New Collections.ArrayList
            DataString_Col.Add(dataString)
            DataString_Col.Add(If(UserName, ""))
            AckBackWorker.RunWorkerAsync(DataString_Col)
        End If

    End Sub

    ''' <summary>
    ''' Shared by all AlarmView instances, so reading and flipping SQLConnectionSelector and opening
    ''' the connection happen one worker at a time.
    ''' </summary>
    Private Shared ReadOnly SelectorLock As New Object

    Private Sub AckBackWorker_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
        ' Any failure, including a failed Open, jumps to the cleanup below; the update is then not
        ' run and nothing is retried here.
        On Error GoTo ExitStep
        Dim SqlCon As New SqlConnection
        Dim lockTaken As Boolean = False
        System.Threading.Monitor.Enter(SelectorLock)
        lockTaken = True
        ' The selector is flipped before Open and restored right after a successful Open, so the
        ' flip survives only when Open throws. Example: selector True with an alternative set, so
        ' this call opens the alternative; if that fails the selector stays False and the next
        ' worker tries SQLConnectionScript instead.
        Dim selector As Boolean = SQLConnectionSelector
        ' With no alternative connection string the primary one is used and the selector is left
        ' as it is.
        If SQLConnectionScriptAlternative <> "" Then
            If SQLConnectionSelector Then
                SqlCon.ConnectionString = SQLConnectionScriptAlternative
                SQLConnectionSelector = False
            Else
                SqlCon.ConnectionString = SQLConnectionScript
                SQLConnectionSelector = True
            End If
        Else
            SqlCon.ConnectionString = SQLConnectionScript
        End If

        SqlCon.Open()
        SQLConnectionSelector = selector
        ' The lock is released before the query runs, so other workers can open their connections
        ' while this update executes; lockTaken tells the cleanup whether it still has to release.
        System.Threading.Monitor.Exit(SelectorLock)
        lockTaken = False
        Dim dataString As String = e.Argument(0)
        Dim sqlcom As New SqlCommand(dataString, SqlCon)
        sqlcom.Parameters.AddWithValue("@AckUserName", e.Argument(1))
        ' Only per-alarm calls put a third entry in the argument list.
        If e.Argument.Count > 2 Then
            sqlcom.Parameters.AddWithValue("@AlarmNo", e.Argument(2))
        End If
        sqlcom.ExecuteNonQuery()
        SqlCon.Close()
' Also reached normally after Close. sqlcom is Nothing when the error came before the command was
' created, hence the check.
ExitStep:
        If lockTaken Then System.Threading.Monitor.Exit(SelectorLock)
        If sqlcom IsNot Nothing Then sqlcom.Dispose()
        SqlCon.Dispose()

    End Sub

    Private Sub Active_Click(sender As System.Object, e As System.EventArgs) Handles Active.Click
        If property_mode Then
            Exit Sub
        End If
        ' The active list is kept unsortable, so rows stay in the order RefreshListOfAlarm gives
        ' them.
        For i As Integer = 0 To DataGridView1.Columns.Count - 1
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Active.Enabled = False
        Historical.Enabled = True
        HistoricalOld.Text = ""
        ' Switching views drops any level raised earlier back to password_val.
        password_level = password_val
        ' While GetAlarmBackWork is running it is only asked to cancel, and the grid, LastValue
        ' and the reload are left alone; the clear and RefreshListOfAlarm run only when the worker
        ' is idle at the click.
        If GetAlarmBackWork.IsBusy Then
            GetAlarmBackWork.CancelAsync()
            Exit Sub
        End If
        DataGridView1.Rows.Clear()
        LastValue.Clear()
        LastValue.TrimToSize()
        RefreshListOfAlarm()
    End Sub

    Private Sub Historical_Click(sender As System.Object, e As System.EventArgs) Handles Historical.Click
        If property_mode Then
            Exit Sub
        End If
        For i As Integer = 0 To DataGridView1.Columns.Count - 1
            ' The historical list lets the user sort by clicking any column header.
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
        Next

        Active.Enabled = True
        Historical.Enabled = False
        ' Both acknowledge buttons are disabled here, and Active_Click does not turn them back on.
        Acknowledge.Enabled = False
        AcknowledgeAll.Enabled = False
        password_level = password_val

        HistoricalOld.Text = ""
        If GetAlarmBackWork.IsBusy Then
            GetAlarmBackWork.CancelAsync()
            Exit Sub
        End If
        DataGridView1.Rows.Clear()
        LastValue.Clear()
        LastValue.TrimToSize()
        RefreshListOfAlarm()
    End Sub

    Private Sub HistoricalOld_Click(sender As System.Object, e As System.EventArgs) Handles HistoricalOld.Click
        ' Any error, such as a grid with fewer than ten columns or an empty cell in the condition
        ' list, ends the handler without running a query.
        On Error GoTo ExitStep
        If property_mode Then
            Exit Sub
        End If
        ' The dialog's captions copy the grid's column headers 0 to 9, so they follow whatever
        ' headers the grid shows.
        Filter.Button10.Text = DataGridView1.Columns(0).HeaderText
        Filter.Button8.Text = DataGridView1.Columns(1).HeaderText
        Filter.CheckBox4.Text = DataGridView1.Columns(2).HeaderText
        Filter.CheckBox5.Text = DataGridView1.Columns(3).HeaderText
        Filter.CheckBox2.Text = DataGridView1.Columns(4).HeaderText
        Filter.CheckBox1.Text = DataGridView1.Columns(5).HeaderText
        Filter.CheckBox3.Text = DataGridView1.Columns(6).HeaderText
        Filter.Label11.Text = DataGridView1.Columns(7).HeaderText
        Filter.Label12.Text = DataGridView1.Columns(8).HeaderText
        Filter.CheckBox6.Text = DataGridView1.Columns(9).HeaderText
        ' The group and priority ranges are editable only when the combo index is not above
        ' password_val; otherwise they are pinned to the current combo choice below.
        If GroupEnbSeç.SelectedIndex <= password_val Then
            Filter.NumericUpDown5.Enabled = True
            Filter.NumericUpDown6.Enabled = True
        Else
            Filter.NumericUpDown5.Enabled = False
            Filter.NumericUpDown6.Enabled = False
        End If

        If PriorityEnbSeç.SelectedIndex <= password_val Then
            Filter.NumericUpDown8.Enabled = True
            Filter.NumericUpDown7.Enabled = True
        Else
            Filter.NumericUpDown8.Enabled = False
            Filter.NumericUpDown7.Enabled = False
        End If

        If Filter.NumericUpDown5.Enabled = False Then
            ' "All Group" becomes the full 0 to 255 range, which adds no group condition later; a
            ' single group sets both bounds to it.
            If CStr(GroupCombo.SelectedItem) = "All Group" Then
                Filter.NumericUpDown5.Value = 0
                Filter.NumericUpDown6.Value = 255
            Else
                Filter.NumericUpDown5.Value = GroupCombo.SelectedItem
                Filter.NumericUpDown6.Value = GroupCombo.SelectedItem
            End If

        End If
        If Filter.NumericUpDown8.Enabled = False Then
            If CStr(PriorityCombo.SelectedItem) = "All Priority" Then
                Filter.NumericUpDown8.Value = 0
                Filter.NumericUpDown7.Value = 255
            Else
                ' Priority differs from group: choosing 3 gives 0 to 3, so all priorities up to
                ' the chosen one are included.
                Filter.NumericUpDown8.Value = 0
                Filter.NumericUpDown7.Value = PriorityCombo.SelectedItem
            End If

        End If
        Filter.onscrkeyboard = onscrkeyboard
        ' The view does not change when the dialog is closed with anything other than OK.
        If Filter.ShowDialog() = System.Windows.Forms.DialogResult.OK Then



            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
            Next

            Active.Enabled = True
            Historical.Enabled = True
            Acknowledge.Enabled = False
            AcknowledgeAll.Enabled = False
            GroupCombo.Enabled = False
            PriorityCombo.Enabled = False
            DataGridView1.Rows.Clear()
            LastValue.Clear()
            LastValue.TrimToSize()

            ' The combos are locked and the button reads "Zoom" for this filtered view;
            ' Active_Click and Historical_Click clear that text.
            HistoricalOld.Text = "Zoom"
            ' FilterStr is rebuilt from scratch each time, and each condition adds " AND " only if
            ' something is already there. Example: with only the value range 10 to 20 checked, the
            ' result is [Value] >= '10' AND [Value] <= '20'.
            FilterStr = ""
            If Filter.CheckBox2.Checked Then
                ' Dates are compared as quoted en-US general-format text, the same form
                ' RemoteAckToServer writes for the acknowledge time.
                FilterStr += "[DateTime] >= '" + Filter.StartDate.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                "' AND [DateTime] <= '" + Filter.EndDate.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
            End If
            If Filter.CheckBox1.Checked Then
                If FilterStr.Length > 0 Then
                    ' For end time DateTimePicker2 is the lower bound and DateTimePicker1 the
                    ' upper; for acknowledge time DateTimePicker4 and DateTimePicker3 play the
                    ' same roles.
                    FilterStr += " AND [EndTime] >= '" + Filter.DateTimePicker2.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [EndTime] <= '" + Filter.DateTimePicker1.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
                Else
                    FilterStr += "[EndTime] >= '" + Filter.DateTimePicker2.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [EndTime] <= '" + Filter.DateTimePicker1.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"

                End If
            End If
            If Filter.CheckBox3.Checked Then
                If FilterStr.Length > 0 Then
                    FilterStr += " AND [Acknowledge] >= '" + Filter.DateTimePicker4.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [Acknowledge] <= '" + Filter.DateTimePicker3.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
                Else
                    FilterStr += "[Acknowledge] >= '" + Filter.DateTimePicker4.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [Acknowledge] <= '" + Filter.DateTimePicker3.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"

                End If
            End If
            If Filter.CheckBox4.Checked Then
                If FilterStr.Length > 0 Then
                    FilterStr += " AND [Value] >= '" + Filter.NumericUpDown1.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [Value] <= '" + Filter.NumericUpDown2.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
                Else
                    FilterStr += "[Value] >= '" + Filter.NumericUpDown1.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [Value] <= '" + Filter.NumericUpDown2.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"

                End If

            End If

            If Filter.CheckBox5.Checked Then
                If FilterStr.Length > 0 Then
                    FilterStr += " AND [SetValue] >= '" + Filter.NumericUpDown3.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [SetValue] <= '" + Filter.NumericUpDown4.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
                Else
                    FilterStr += "[SetValue] >= '" + Filter.NumericUpDown3.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + _
                    "' AND [SetValue] <= '" + Filter.NumericUpDown4.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
                End If

            End If

            ' Each row of DataGridView5 holds a ready condition. Rows starting with [AlarmNo are
            ' joined with OR, rows starting with [Message likewise, and any other row is ignored.
            If Filter.DataGridView5.RowCount > 0 Then
                Dim nameFilter As String = ""
                Dim messageFilter As String = ""
                For i As Integer = 0 To Filter.DataGridView5.RowCount - 1
                    If Filter.DataGridView5.Rows(i).Cells(0).Value.ToString().StartsWith("[AlarmNo") Then
                        If nameFilter.Length > 0 Then
                            nameFilter &= " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            nameFilter &= Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If


                    ElseIf Filter.DataGridView5.Rows(i).Cells(0).Value.ToString().StartsWith("[Message") Then
                        If messageFilter.Length > 0 Then
                            messageFilter &= " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            messageFilter &= Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If

                    End If
                Next
                ' An OR group is put in parentheses only when it follows an earlier condition; as
                ' the first part it goes in as it stands.
                If FilterStr.Length > 0 Then
                    If nameFilter.Length > 0 Then
                        FilterStr += " AND (" + nameFilter + ")"
                    End If
                Else
                    If nameFilter.Length > 0 Then
                        FilterStr += nameFilter
                    End If
                End If
                If FilterStr.Length > 0 Then
                    If messageFilter.Length > 0 Then
                        FilterStr += " AND (" + messageFilter + ")"
                    End If
                Else
                    If messageFilter.Length > 0 Then

                        FilterStr += messageFilter
                    End If
                End If
            End If

            ' RadioButton1 selects alarms without an operator message, and the other choice
            ' selects those with one.
            If Filter.CheckBox6.Checked Then
                If FilterStr.Length > 0 Then
                    If Filter.RadioButton1.Checked Then
                        FilterStr += " AND [OperatorMessage] IS NULL"
                    Else
                        FilterStr += " AND [OperatorMessage] IS NOT NULL"
                    End If
                Else
                    If Filter.RadioButton1.Checked Then
                        FilterStr += "[OperatorMessage] IS NULL"
                    Else
                        FilterStr += "[OperatorMessage] IS NOT NULL"
                    End If
                End If

            End If

            ' A group condition is added only when the range is narrower than 0 to 255, so the
            ' "All Group" default adds nothing; priority below works the same way.
            If Filter.NumericUpDown5.Value > 0 Or Filter.NumericUpDown6.Value < 255 Then
                If FilterStr.Length > 0 Then
                    FilterStr += " AND [GroupNo] >= '" & Filter.NumericUpDown5.Value _
                    & "' AND [GroupNo] <= '" & (Filter.NumericUpDown6.Value) & "'"
                Else
                    FilterStr += "[GroupNo] >= '" & Filter.NumericUpDown5.Value _
                    & "' AND [GroupNo] <= '" & (Filter.NumericUpDown6.Value) & "'"
                End If

            End If

            If Filter.NumericUpDown8.Value > 0 Or Filter.NumericUpDown7.Value < 255 Then
                If FilterStr.Length > 0 Then
                    FilterStr += " AND [PriorityNo] >= '" & Filter.NumericUpDown8.Value _
                    & "' AND [PriorityNo] <= '" & (Filter.NumericUpDown7.Value) & "'"
                Else
                    FilterStr += "[PriorityNo] >= '" & Filter.NumericUpDown8.Value _
                    & "' AND [PriorityNo] <= '" & (Filter.NumericUpDown7.Value) & "'"
                End If

            End If


            ' HistoricalOld is disabled while BackgroundWorker3 runs, so the query cannot be
            ' started twice. If the worker is already busy no new query starts, though FilterStr
            ' has been replaced. FilterStr is not passed to the worker as an argument.
            If Not BackgroundWorker3.IsBusy Then
                HistoricalOld.Enabled = False
                BackgroundWorker3.RunWorkerAsync()
            End If


        End If
ExitStep:
    End Sub


End Class
