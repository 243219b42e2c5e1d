Imports System
Imports System.Data.SqlClient
Imports System.Collections
Imports System.ComponentModel
Imports System.IO.Stream
Imports OfficeOpenXml
Imports System.Globalization

Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

#Region " Back Worker"

#Region " Result for Last Records "
    ''' <summary>
    ''' Runs on the worker thread. It counts the matching rows in AlarmTable first, then reads the
    ''' twelve alarm columns into object arrays and hands them back through e.Result. FilterStr is
    ''' appended after WHERE as raw SQL text, and an empty filter drops the WHERE clause entirely.
    ''' Returning early on a declined prompt or a zero count leaves e.Result unset.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork


        ' Success and failure both arrive at the label "last". On success Err.Number is 0, so the
        ' handler block is skipped and the result is published. On failure the block closes the
        ' reader and connection and rethrows, so RunWorkerCompleted sees the exception in e.Error.
        On Error GoTo last


        ' ALLRESS is the outer list returned as the result. RESULTS gets one Object() per database
        ' row, and its column order matches the SELECT list below.
        Dim ALLRESS As New ArrayList
        Dim RESULTS As New ArrayList

        Dim ReadAlarms As SqlDataReader
        Dim SqlCmnd As SqlCommand
        Dim Str As String
        ' Val returns a Double, which is converted into this unsigned field. A COUNT result is
        ' never negative, so the value fits.
        Dim NumberOfRecords As ULong
        Dim ACmnd As SqlCommand
        Dim ACommandStr As String
        Dim con As New SqlConnection
        Dim a As Boolean

        ACommandStr = "SELECT COUNT(LastValue) FROM AlarmTable WHERE " & FilterStr
        If FilterStr = "" Then ACommandStr = "SELECT COUNT(LastValue) FROM AlarmTable"

        con = New SqlConnection

        ' The current selector value is saved before it is flipped. When an alternative connection
        ' string exists, True picks the alternative and False picks the primary. The flip is
        ' undone once Open succeeds, so the next call chooses the same string again. If Open
        ' raises, the jump to "last" skips the restore, and the flipped value makes the next call
        ' try the other string.
        a = SQLConnectionSelector
        If SQLConnectionScriptAlternative <> "" Then
            If (SQLConnectionSelector = True) Then
                con.ConnectionString = SQLConnectionScriptAlternative
                SQLConnectionSelector = False
            Else
                con.ConnectionString = SQLConnectionScript
                SQLConnectionSelector = True
            End If
        Else
            ' With no alternative configured, the primary string is always used and the selector
            ' is left untouched.
            con.ConnectionString = SQLConnectionScript
        End If
        con.Open()
        SQLConnectionSelector = a

        ACmnd = New SqlCommand(ACommandStr, con)
        ' Both the count and the SELECT use the same FilterStr, so the count predicts how many
        ' rows the reader below will return.
        NumberOfRecords = Val(ACmnd.ExecuteScalar)

        ' Above 10000 rows the user must confirm with Yes. For example, a count of 25000 shows the
        ' prompt, and choosing No closes the connection and ends the work with no result.
        If NumberOfRecords > 10000 Then
            If MsgBox("This query return " & NumberOfRecords & " rows. Do you want to continue press Yes.", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                con.Close()
                Exit Sub
            End If
        End If


        ' A zero count ends early without running the SELECT. The completed handler then receives
        ' no result list.
        If NumberOfRecords = 0 Then
            con.Close()
            Exit Sub
        End If


        ' The column order here fixes the grid layout: 0 AlarmNo, 1 Message, 2 Value, 3 SetValue,
        ' 4 DateTime, 5 EndTime, 6 Acknowledge, 7 GroupNo, 8 PriorityNo, 9 OperatorMessage, 10
        ' AckUserName, 11 LastValue. The cell handlers and the format handlers index the grid by
        ' these positions.
        Str = "SELECT [AlarmNo],[Message],[Value],[SetValue],[DateTime],[EndTime],[Acknowledge],[GroupNo],[PriorityNo],[OperatorMessage],[AckUserName],[LastValue] FROM AlarmTable WHERE " & FilterStr
        If FilterStr = "" Then Str = "SELECT [AlarmNo],[Message],[Value],[SetValue],[DateTime],[EndTime],[Acknowledge],[GroupNo],[PriorityNo],[OperatorMessage],[AckUserName],[LastValue] FROM AlarmTable"

        SqlCmnd = New SqlCommand(Str, con)

        ReadAlarms = SqlCmnd.ExecuteReader

        If ReadAlarms.HasRows = True Then

            Do While (ReadAlarms.Read)

                ' The values are copied by ordinal into a fresh array per row. The grid can then
                ' insert each array directly as a row's cell values after the reader is closed.
                Dim b As Object() = {
                    ReadAlarms.Item(0),
                    ReadAlarms.Item(1),
                    ReadAlarms.Item(2),
                    ReadAlarms.Item(3),
                    ReadAlarms.Item(4),
                    ReadAlarms.Item(5),
                    ReadAlarms.Item(6),
                    ReadAlarms.Item(7),
                    ReadAlarms.Item(8),
                    ReadAlarms.Item(9),
                    ReadAlarms.Item(10),
                    ReadAlarms.Item(11)
                }
                RESULTS.Add(b)


            Loop
        End If

        ' The reader is closed before the connection because both use the same connection.
        ReadAlarms.Close()
        con.Close()

last:
        ' Err.GetException recovers the exception object from the unstructured handler. The reader
        ' may still be Nothing if the failure happened before ExecuteReader, hence the check.
        If Err.Number <> 0 Then
            Dim ex As Exception = Err.GetException()
            If ReadAlarms IsNot Nothing Then ReadAlarms.Close()
            con.Close()
            Throw ex
        End If
        ' The row list is wrapped as element 0 of an outer list, which is the shape
        ' RunWorkerCompleted unpacks with results(0).
        ALLRESS = New ArrayList
        ALLRESS.Add(RESULTS)
        e.Result = ALLRESS


        ' Cancellation is read from GetAlarmBackWork rather than from sender. When it is set,
        ' e.Cancel makes the completed handler return before touching the grid.
        If GetAlarmBackWork.CancellationPending = True Then
            e.Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork finishes. It first re-enables the HistoricalOld button,
    ''' then reports an error or pushes the fetched rows into DataGridView1. On Error Resume Next
    ''' lets each later statement run even if an earlier one raises.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted


        On Error Resume Next
        HistoricalOld.Enabled = True

        ' A cancelled run leaves the grid as it was, but the button is still re-enabled above.
        If e.Cancelled = True Then Exit Sub

        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
            Exit Sub
        End If


        Dim AllResults As New ArrayList
        Dim row As Object()

        Dim i, s As Integer


        Dim results = e.Result
        ' Element 0 is the RESULTS list built in DoWork. Each of its items is one Object() holding
        ' twelve values.
        AllResults = results(0)

        ' An empty result clears both the grid and the LastValue collection. TrimToSize then
        ' releases the spare capacity of the emptied list.
        If AllResults.Count = 0 Then

            DataGridView1.Rows.Clear()

            LastValue.Clear()
            LastValue.TrimToSize()

        Else

            ' Each row is inserted at index 0, so the order is reversed. For example, rows A, B, C
            ' read in that order end up as C, B, A at the top. Rows already in the grid are not
            ' cleared in this branch and are pushed down below the new ones.
            For i = 0 To AllResults.Count - 1

                row = AllResults(i)
                DataGridView1.Rows.Insert(0, row)

            Next i

        End If

        ' The fetched list is emptied once its arrays have been copied into grid rows, which
        ' releases the buffered rows.
        AllResults.Clear()
        AllResults.TrimToSize()

        ' FirstDisplayedScrollingRowIndex is -1 when no row is shown. Otherwise every visible row,
        ' from that index through GetDisplayedRowsEndIndex(), gets the current time in cell 12.
        ' That cell lies past the twelve query columns.
        i = DataGridView1.FirstDisplayedScrollingRowIndex
        If i > -1 Then
            For s = i To GetDisplayedRowsEndIndex()
                DataGridView1.Rows(s).Cells(12).Value = Now
            Next s
        End If

    End Sub
#End Region

#End Region

#Region " Mouse Events Implementations "

#Region " DataGridView "
    ''' <summary>
    ''' Lets the operator edit the OperatorMessage of an alarm by clicking its cell in column 9. The
    ''' new text is written to AlarmTable with the row's LastValue as the key, and OpMsgForRedundant
    ''' is then raised. The grid cell itself is not changed here.
    ''' </summary>
    Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick

        ' Every failure, including a Nothing cell value whose ToString raises, jumps to "hata".
        ' There it is shown to the user and any open connection is closed.
        On Error GoTo hata

        ' In property mode, clicks are used for design menus, so editing is disabled.
        If property_mode = True Then Exit Sub

        ' A RowIndex of -1 is the column header row. The upper bound check rejects any index past
        ' the last row.
        If e.RowIndex = -1 Then Exit Sub

        If e.RowIndex > DataGridView1.RowCount - 1 Then Exit Sub

        Dim LastValue1 As String
        Dim OperatorMessage As String
        Dim AlarmNo As String
        Dim Str As String
        Dim OperatorMessage1 As String
        Dim DateTime As String
        Dim con As SqlConnection = Nothing

        If e.ColumnIndex = 9 Then


            ' Cell 11 is LastValue and serves as the row key for the UPDATE. Cell 0 (AlarmNo) and
            ' cell 4 (DateTime) are passed on to the event.
            LastValue1 = DataGridView1.Rows.Item(e.RowIndex).Cells(11).Value.ToString
            OperatorMessage = DataGridView1.Rows.Item(e.RowIndex).Cells(9).Value.ToString

            AlarmNo = DataGridView1.Rows.Item(e.RowIndex).Cells(0).Value.ToString

            DateTime = DataGridView1.Rows.Item(e.RowIndex).Cells(4).Value.ToString

            OperatorMessage1 = OperatorMessage

            ' When the on-screen keyboard option is set, it is launched before the input box so
            ' the operator can type on a touch panel.
            If onscrkeyboard = True Then OskStart()

typeagain:
            ' The current message is offered as the default text. On a retry after a too-long
            ' entry, the previous input is offered again so the operator can shorten it.
            OperatorMessage1 = InputBox("Please enter the operator message.", "Alarm information:", OperatorMessage1)
            ' InputBox returns an empty string both for Cancel and for cleared text, so neither
            ' one can erase a stored message.
            If OperatorMessage1 = "" Then Exit Sub

            ' Text longer than 255 characters is refused and the input box reopens. For example, a
            ' 300-character entry triggers the warning and loops back to "typeagain".
            If OperatorMessage1.Length > 255 Then
                MsgBox("Maximum text length 255!")
                GoTo typeagain
            End If

            ' An unchanged message skips the database round trip and the event.
            If OperatorMessage = OperatorMessage1.ToString Then Exit Sub

            ' The UPDATE only runs when LastValue parses as numeric. For any other key the click
            ' does nothing further.
            If IsNumeric(LastValue1) = True Then


                Dim Sqlcommand As SqlCommand
                con = New SqlConnection

                Dim a As Boolean

                ' Same selector rule as in the DoWork handler: with an alternative string, the
                ' saved value decides which string to use and is restored after Open succeeds.
                a = SQLConnectionSelector
                If SQLConnectionScriptAlternative <> "" Then
                    If (SQLConnectionSelector = True) Then
                        con.ConnectionString = SQLConnectionScriptAlternative
                        SQLConnectionSelector = False
                    Else
                        con.ConnectionString = SQLConnectionScript
                        SQLConnectionSelector = True
                    End If
                Else
                    con.ConnectionString = SQLConnectionScript
                End If

                con.Open()
                SQLConnectionSelector = a

                ' Both values go in as parameters. Every AlarmTable row whose LastValue equals the
                ' key gets the new message.
                Str = "UPDATE AlarmTable SET [OperatorMessage]=@OperatorMessage WHERE [LastValue]=@LastValue"

                Sqlcommand = New SqlCommand(Str, con)
                Sqlcommand.Parameters.AddWithValue("@OperatorMessage", OperatorMessage1.ToString)
                Sqlcommand.Parameters.AddWithValue("@LastValue", LastValue1.ToString)
                Sqlcommand.ExecuteNonQuery()
                con.Close()

                ' Raised only after ExecuteNonQuery succeeds. It carries the new message, alarm
                ' number and start time as text so a listener can apply the same change elsewhere.
                RaiseEvent OpMsgForRedundant(Me, OperatorMessage1, AlarmNo, DateTime)

            End If

        End If

hata:
        ' Err.Description is captured before Close, because a failing Close inside the handler
        ' would overwrite the error.
        If Err.Number <> 0 Then
            Dim msg As String = Err.Description
            If con IsNot Nothing Then con.Close()
            MsgBox(msg)
        End If

    End Sub
    ''' <summary>
    ''' Only in property mode does a right click on the grid open ContextMenuStrip1.
    ''' Control.MousePosition is in screen coordinates, which is what Show expects here.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip1.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If

    End Sub
#End Region

#Region " ToolStripMenuItems "

#Region " Properties ToolStripMenuItem "

    ''' <summary>
    ''' Sets the display format of column 4 (DateTime) from the current culture's patterns, so it
    ''' follows the machine's regional settings. "Date Time" joins the short date and the long time
    ''' with a space, which under en-US gives M/d/yyyy h:mm:ss tt. Any item not listed leaves the
    ''' format unchanged.
    ''' </summary>
    Private Sub StartTimeForSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartTimeForSeç.SelectedIndexChanged

        Dim datenotation As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Select Case StartTimeForSeç.SelectedItem
            Case "Short Time"
                DataGridView1.Columns(4).DefaultCellStyle.Format = datenotation.ShortTimePattern

            Case "Long Time"
                DataGridView1.Columns(4).DefaultCellStyle.Format = datenotation.LongTimePattern

            Case "Date"
                DataGridView1.Columns(4).DefaultCellStyle.Format = datenotation.ShortDatePattern

            Case "Date Time"
                DataGridView1.Columns(4).DefaultCellStyle.Format = datenotation.ShortDatePattern + " " + datenotation.LongTimePattern

            Case "Full Date Time"
                DataGridView1.Columns(4).DefaultCellStyle.Format = datenotation.FullDateTimePattern

        End Select

    End Sub
    ''' <summary>
    ''' Same mapping as for the start time, applied to column 5 (EndTime).
    ''' </summary>
    Private Sub EndDateTimeSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndDateTimeSeç.SelectedIndexChanged

        Dim datenotation As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Select Case EndDateTimeSeç.SelectedItem
            Case "Short Time"
                DataGridView1.Columns(5).DefaultCellStyle.Format = datenotation.ShortTimePattern

            Case "Long Time"
                DataGridView1.Columns(5).DefaultCellStyle.Format = datenotation.LongTimePattern

            Case "Date"
                DataGridView1.Columns(5).DefaultCellStyle.Format = datenotation.ShortDatePattern

            Case "Date Time"
                DataGridView1.Columns(5).DefaultCellStyle.Format = datenotation.ShortDatePattern + " " + datenotation.LongTimePattern

            Case "Full Date Time"
                DataGridView1.Columns(5).DefaultCellStyle.Format = datenotation.FullDateTimePattern

        End Select

    End Sub
    ''' <summary>
    ''' Same mapping applied to column 6, the Acknowledge column of the query.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged

        Dim datenotation As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Select Case ToolStripComboBox1.SelectedItem
            Case "Short Time"
                DataGridView1.Columns(6).DefaultCellStyle.Format = datenotation.ShortTimePattern

            Case "Long Time"
                DataGridView1.Columns(6).DefaultCellStyle.Format = datenotation.LongTimePattern

            Case "Date"
                DataGridView1.Columns(6).DefaultCellStyle.Format = datenotation.ShortDatePattern

            Case "Date Time"
                DataGridView1.Columns(6).DefaultCellStyle.Format = datenotation.ShortDatePattern + " " + datenotation.LongTimePattern

            Case "Full Date Time"
                DataGridView1.Columns(6).DefaultCellStyle.Format = datenotation.FullDateTimePattern

        End Select

    End Sub

    ''' <summary>
    ''' The visibility toggles compare the selected item with the literal string "True", so any
    ''' other item, including no selection, hides the column. Each handler targets the column index
    ''' that matches the SELECT order in DoWork.
    ''' </summary>
    Private Sub AlarmNoVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlarmNoVisSeç.SelectedIndexChanged

        If AlarmNoVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(0).Visible = True
        Else
            DataGridView1.Columns(0).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 2 holds Value.
    ''' </summary>
    Private Sub ValueVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValueVisSeç.SelectedIndexChanged

        If ValueVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(2).Visible = True
        Else
            DataGridView1.Columns(2).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 3 holds SetValue.
    ''' </summary>
    Private Sub SetValVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetValVisSeç.SelectedIndexChanged

        If SetValVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(3).Visible = True
        Else
            DataGridView1.Columns(3).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 4 holds the alarm start DateTime.
    ''' </summary>
    Private Sub StartTimeVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartTimeVisSeç.SelectedIndexChanged

        If StartTimeVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(4).Visible = True
        Else
            DataGridView1.Columns(4).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 5 holds EndTime.
    ''' </summary>
    Private Sub EndTimeVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndTimeVisSeç.SelectedIndexChanged

        If EndTimeVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(5).Visible = True
        Else
            DataGridView1.Columns(5).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 6 holds Acknowledge.
    ''' </summary>
    Private Sub AckSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AckSeç.SelectedIndexChanged

        If AckSeç.SelectedItem = "True" Then
            DataGridView1.Columns(6).Visible = True
        Else
            DataGridView1.Columns(6).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 7 holds GroupNo.
    ''' </summary>
    Private Sub GroupSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupSec.SelectedIndexChanged

        If GroupSec.SelectedItem = "True" Then
            DataGridView1.Columns(7).Visible = True
        Else
            DataGridView1.Columns(7).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 8 holds PriorityNo.
    ''' </summary>
    Private Sub PrioritySec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrioritySec.SelectedIndexChanged

        If PrioritySec.SelectedItem = "True" Then
            DataGridView1.Columns(8).Visible = True
        Else
            DataGridView1.Columns(8).Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Column 9 holds OperatorMessage. Hiding it also hides the cell that CellMouseClick uses for
    ''' editing.
    ''' </summary>
    Private Sub OperatorMessageSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OperatorMessageSec.SelectedIndexChanged

        If OperatorMessageSec.SelectedItem = "True" Then
            DataGridView1.Columns(9).Visible = True
        Else
            DataGridView1.Columns(9).Visible = False
        End If

    End Sub


#End Region

#Region "Tool Bar ToolStripMenuItems"
    ''' <summary>
    ''' Outside property mode, a press on the toolbar is re-raised as this control's own MouseDown
    ''' so the host sees it. In property mode, a right click opens the toolbar design menu
    ''' ContextMenuStrip2 instead.
    ''' </summary>
    Private Sub ToolStrip1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseDown

        If property_mode = False Then

            RaiseEvent MouseDown(Me, e)

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If


    End Sub

    ''' <summary>
    ''' The button handlers below only react in property mode, where a right click opens
    ''' ContextMenuStrip2. In normal mode they do nothing and the buttons' other handlers apply.
    ''' </summary>
    Private Sub Acknowledge_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Acknowledge.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If


    End Sub
    Private Sub AcknowledgeAll_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AcknowledgeAll.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If

    End Sub
    Private Sub Historical_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Historical.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If


    End Sub
    Private Sub HistoricalOld_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HistoricalOld.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If

    End Sub
    Private Sub Active_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Active.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If

    End Sub
    Private Sub Export_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Export.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If

    End Sub
    Private Sub ToolStripButton1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripButton1.MouseDown

        If property_mode = False Then

        Else

            If e.Button = Windows.Forms.MouseButtons.Right Then

                ContextMenuStrip2.Show(System.Windows.Forms.Control.MousePosition)

            End If

        End If

    End Sub
#End Region

#Region " Properties ToolStripMenuItems "

    ''' <summary>
    ''' The toolbar-item toggles follow the same "True" string rule as the column toggles. Any other
    ''' selection hides the item.
    ''' </summary>
    Private Sub GroupBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBSeç.SelectedIndexChanged

        If GroupBSeç.SelectedItem = "True" Then
            GroupCombo.Visible = True
        Else
            GroupCombo.Visible = False
        End If

    End Sub
    Private Sub PriorityBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityBSeç.SelectedIndexChanged

        If PriorityBSeç.SelectedItem = "True" Then
            PriorityCombo.Visible = True
        Else
            PriorityCombo.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Hides or shows the first toolbar separator.
    ''' </summary>
    Private Sub Seperator_1Seç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Seperator_1Seç.SelectedIndexChanged

        If Seperator_1Seç.SelectedItem = "True" Then
            ToolStripSeparator1.Visible = True
        Else
            ToolStripSeparator1.Visible = False
        End If

    End Sub
    Private Sub AcknowledgeBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcknowledgeBSeç.SelectedIndexChanged

        If AcknowledgeBSeç.SelectedItem = "True" Then
            Acknowledge.Visible = True
        Else
            Acknowledge.Visible = False
        End If

    End Sub
    Private Sub AllAcknowledgeBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllAcknowledgeBSeç.SelectedIndexChanged

        If AllAcknowledgeBSeç.SelectedItem = "True" Then
            AcknowledgeAll.Visible = True
        Else
            AcknowledgeAll.Visible = False
        End If

    End Sub
    Private Sub Seperator_2Seç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Seperator_2Seç.SelectedIndexChanged

        If Seperator_2Seç.SelectedItem = "True" Then
            ToolStripSeparator2.Visible = True
        Else
            ToolStripSeparator2.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Controls the visibility of HistoricalOld, the button that DoWork's completed handler
    ''' re-enables.
    ''' </summary>
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged

        If ToolStripComboBox2.SelectedItem = "True" Then
            HistoricalOld.Visible = True
        Else
            HistoricalOld.Visible = False
        End If

    End Sub
    Private Sub HistoricalSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoricalSeç.SelectedIndexChanged

        If HistoricalSeç.SelectedItem = "True" Then
            Historical.Visible = True
        Else
            Historical.Visible = False
        End If

    End Sub
    Private Sub ActiveBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveBSeç.SelectedIndexChanged

        If ActiveBSeç.SelectedItem = "True" Then
            Active.Visible = True
        Else
            Active.Visible = False
        End If

    End Sub
    Private Sub Seperator_3Seç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Seperator_3Seç.SelectedIndexChanged

        If Seperator_3Seç.SelectedItem = "True" Then
            ToolStripSeparator3.Visible = True
        Else
            ToolStripSeparator3.Visible = False
        End If

    End Sub
    Private Sub ExcelBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelBSeç.SelectedIndexChanged

        If ExcelBSeç.SelectedItem = "True" Then
            Export.Visible = True
        Else
            Export.Visible = False
        End If

    End Sub
    Private Sub TextBSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBSeç.SelectedIndexChanged

        If TextBSeç.SelectedItem = "True" Then
            ToolStripButton1.Visible = True
        Else
            ToolStripButton1.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' The alignment handlers set Left only for the exact item "Left". Every other value, including
    ''' no selection, aligns the item to the right side of the toolbar.
    ''' </summary>
    Private Sub GroupAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupAlgSeç.SelectedIndexChanged

        If GroupAlgSeç.SelectedItem = "Left" Then
            GroupCombo.Alignment = ToolStripItemAlignment.Left
        Else
            GroupCombo.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub PriorityAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityAlgSeç.SelectedIndexChanged

        If PriorityAlgSeç.SelectedItem = "Left" Then
            PriorityCombo.Alignment = ToolStripItemAlignment.Left
        Else
            PriorityCombo.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub SeparatorAlgSeç1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeparatorAlgSeç1.SelectedIndexChanged

        If SeparatorAlgSeç1.SelectedItem = "Left" Then
            ToolStripSeparator1.Alignment = ToolStripItemAlignment.Left
        Else
            ToolStripSeparator1.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub AckAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AckAlgSeç.SelectedIndexChanged

        If AckAlgSeç.SelectedItem = "Left" Then
            Acknowledge.Alignment = ToolStripItemAlignment.Left
        Else
            Acknowledge.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub AllAckAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllAckAlgSeç.SelectedIndexChanged

        If AllAckAlgSeç.SelectedItem = "Left" Then
            AcknowledgeAll.Alignment = ToolStripItemAlignment.Left
        Else
            AcknowledgeAll.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub SeparatorAlgSeç2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeparatorAlgSeç2.SelectedIndexChanged

        If SeparatorAlgSeç2.SelectedItem = "Left" Then
            ToolStripSeparator2.Alignment = ToolStripItemAlignment.Left
        Else
            ToolStripSeparator2.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub HistAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistAlgSeç.SelectedIndexChanged

        If HistAlgSeç.SelectedItem = "Left" Then
            Historical.Alignment = ToolStripItemAlignment.Left
        Else
            Historical.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    ''' <summary>
    ''' Same alignment rule, applied to HistoricalOld.
    ''' </summary>
    Private Sub ToolStripComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox3.SelectedIndexChanged

        If ToolStripComboBox3.SelectedItem = "Left" Then
            HistoricalOld.Alignment = ToolStripItemAlignment.Left
        Else
            HistoricalOld.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub ActiveAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveAlgSeç.SelectedIndexChanged

        If ActiveAlgSeç.SelectedItem = "Left" Then
            Active.Alignment = ToolStripItemAlignment.Left
        Else
            Active.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub SeparatorAlgSeç3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeparatorAlgSeç3.SelectedIndexChanged

        If SeparatorAlgSeç3.SelectedItem = "Left" Then
            ToolStripSeparator3.Alignment = ToolStripItemAlignment.Left
        Else
            ToolStripSeparator3.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub ExcelAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelAlgSeç.SelectedIndexChanged

        If ExcelAlgSeç.SelectedItem = "Left" Then
            Export.Alignment = ToolStripItemAlignment.Left
        Else
            Export.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    Private Sub TextAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAlgSeç.SelectedIndexChanged

        If TextAlgSeç.SelectedItem = "Left" Then
            ToolStripButton1.Alignment = ToolStripItemAlignment.Left
        Else
            ToolStripButton1.Alignment = ToolStripItemAlignment.Right
        End If

    End Sub
    ''' <summary>
    ''' The combo index is shifted by one into the DockStyle enum, where None is 0, Top 1, Bottom 2,
    ''' Left 3, Right 4 and Fill 5. So index 0 docks at Top, and no selection (-1) gives None.
    ''' </summary>
    Private Sub ToolStripDockSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDockSeç.SelectedIndexChanged

        ToolStrip1.Dock = ToolStripDockSeç.SelectedIndex + 1


    End Sub

    ''' <summary>
    ''' Assigning Nothing sets BackColor to Color.Empty, which makes the toolbar fall back to its
    ''' inherited default color. The swatch color on BackcolorSeç is left as it was.
    ''' </summary>
    Private Sub DefaultSeç_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultSeç.Click

        ToolStrip1.BackColor = Nothing

    End Sub
    ''' <summary>
    ''' The menu item's own BackColor serves as the stored swatch. It seeds the dialog, and on OK it
    ''' is updated together with the toolbar so the next opening starts from the last chosen color.
    ''' </summary>
    Private Sub BackcolorSeç_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackcolorSeç.Click

        ColorDialog1.Color = BackcolorSeç.BackColor
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            BackcolorSeç.BackColor = ColorDialog1.Color
            ToolStrip1.BackColor = ColorDialog1.Color
        End If

    End Sub

#End Region

#End Region

#End Region

#Region " Delegates for Background Worker "


#End Region

#Region " Other Subroutines "

#End Region


End Class
