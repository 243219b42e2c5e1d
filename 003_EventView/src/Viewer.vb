Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports Microsoft.Win32
Imports OfficeOpenXml

''' <summary>
''' Event-list control built around DataGridView1, which shows rows of EventTable in eight columns,
''' from LastValue through OperatorMessage. property_mode selects its behaviour. When it is True,
''' the control is being configured: right-clicks open the context menus and the runtime actions
''' exit early. When it is False, AyarGetir starts a load of the newest 1000 rows. A timer then
''' polls for new rows. Zoom loads a filtered set instead, and Export writes the grid to an xlsx
''' file.
''' </summary>
Public Class Viewer
    ''' <summary>
    ''' True by default. While True, cell editing, Zoom, Active and Export return at once, and
    ''' right-clicks show ContextMenuStrip1 or ContextMenuStrip2. While False, the reverse holds.
    ''' </summary>
    Public property_mode As Boolean = True
    Public SQLConnectionScript As String
    Public SQLConnectionScriptAlternative As String
    ''' <summary>
    ''' Each connection attempt uses the alternative string when this is True, otherwise the primary
    ''' string, and flips this flag before Open. After a successful Open the saved value is put
    ''' back. A failed Open therefore leaves the flag flipped. Example: the flag is False and both
    ''' strings are set. The primary is tried and the flag becomes True. Open fails, so the next
    ''' attempt anywhere in the class uses the alternative.
    ''' </summary>
    Public SQLConnectionSelector As Boolean = False
    ''' <summary>
    ''' Poll interval in milliseconds for RemoteRefreshTimer. AyarGetir raises anything below 1000
    ''' to 1000 before applying it.
    ''' </summary>
    Public RemoteRefresh As Integer = 1000
    ''' <summary>
    ''' When True, OskStart runs before the operator-message prompt, and the value is handed on to
    ''' the Filter dialog.
    ''' </summary>
    Public onscrkeyboard As Boolean

    ''' <summary>
    ''' Kernel32 switch that turns WOW64 file-system redirection off (False) or back on (True) for
    ''' the calling thread.
    ''' </summary>
    Private Declare Function Wow64EnableWow64FsRedirection Lib "kernel32.dll" (ByVal Enable As Boolean) As Boolean

    ''' <summary>
    ''' Redirection is turned off around the launch so that a 32-bit process on 64-bit Windows can
    ''' resolve "osk" to the native on-screen keyboard. On Error Resume Next ignores a failed launch
    ''' or a missing entry point, and execution still reaches the re-enable call.
    ''' </summary>
    Friend Sub OskStart()
        On Error Resume Next
        Call Wow64EnableWow64FsRedirection(False)
        System.Diagnostics.Process.Start("osk")
        ' Redirection is restored straight away so that later file access on this thread behaves
        ' normally.
        Call Wow64EnableWow64FsRedirection(True)
    End Sub
   
    ''' <summary>
    ''' At runtime, a click on column 7 (operator message) lets the user edit that text and writes
    ''' it to every EventTable row whose LastValue equals the value in column 0. The grid cell is
    ''' not changed here. The next live refresh copies column 7 from the database into the matching
    ''' rows.
    ''' </summary>
    Private Sub DataGridView1_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseClick
        If property_mode = True Then Exit Sub
        ' RowIndex -1 is the header row; the next check ignores indices past the last row.
        If e.RowIndex = -1 Then Exit Sub
        If e.RowIndex > DataGridView1.RowCount - 1 Then Exit Sub
        If e.ColumnIndex = 7 Then
            Dim LastValue As String = DataGridView1.Rows(e.RowIndex).Cells(0).Value.ToString
            Dim OldOpM As String = DataGridView1.Rows(e.RowIndex).Cells(7).Value.ToString
            Dim YeniOpM As String = OldOpM
            If onscrkeyboard = True Then
                OskStart()
            End If
            ' The prompt repeats, prefilled with the last entry, until the text is 255 characters
            ' or fewer. An empty result, which is also what Cancel returns, leaves without saving,
            ' so the message cannot be cleared to empty here.
            Do
                YeniOpM = InputBox("Please enter the operator message.", "Alarm information:", YeniOpM)
                If YeniOpM = "" Then Exit Sub
                If YeniOpM.Length > 255 Then
                    MsgBox("Maximum text length 255!")
                Else : Exit Do
                End If
            Loop
            ' When the text is unchanged, no database round trip is made.
            If OldOpM = YeniOpM.ToString Then Exit Sub
            ' Only rows whose key text is numeric are written back.
            If IsNumeric(LastValue) Then
                ' The same primary/alternative selection as in the background workers. Using
                ' disposes the connection when the update finishes or throws.
                Using SQLCon As New SqlConnection
                Dim SQLCS As Boolean = SQLConnectionSelector
                If SQLConnectionScriptAlternative <> "" Then
                    If SQLConnectionSelector Then
                        SQLCon.ConnectionString = SQLConnectionScriptAlternative
                        SQLConnectionSelector = False
                    Else
                        SQLCon.ConnectionString = SQLConnectionScript
                        SQLConnectionSelector = True
                    End If
                Else
                    SQLCon.ConnectionString = SQLConnectionScript
                End If
                SQLCon.Open()
                ' The selector is restored only once Open has succeeded. An exception from Open
                ' propagates with the flag left flipped.
                SQLConnectionSelector = SQLCS
                ' Parameterised update; it changes all rows sharing this LastValue, and none when
                ' the key is absent.
                Dim SqlStr As String = "UPDATE EventTable SET [OperatorMessage]=@OperatorMessage WHERE [LastValue]=@LastValue"
                Dim SqlCmd As New SqlCommand(SqlStr, SQLCon)
                SqlCmd.Parameters.AddWithValue("@OperatorMessage", YeniOpM.ToString)
                SqlCmd.Parameters.AddWithValue("@LastValue", LastValue.ToString)
                SqlCmd.ExecuteNonQuery()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-raised with Me as sender, so a host handles keys from both the grid and the tool strip as
    ''' coming from this control.
    ''' </summary>
    Public Event KeyDown(ByVal sender As Object, ByVal e As  _
     System.Windows.Forms.KeyEventArgs)
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles DataGridView1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    ''' <summary>
    ''' In configuration mode a right-click on the grid shows ContextMenuStrip1 at the cursor.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        If property_mode = False Then Exit Sub
        If e.Button = MouseButtons.Right Then
            ContextMenuStrip1.Show(MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Mouse events from the inner grid and tool strip are re-raised under this control as sender.
    ''' </summary>
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub

    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub
    Private Sub ToolStrip1_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles ToolStrip1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    ''' <summary>
    ''' At runtime the press is forwarded to the host. In configuration mode it is not forwarded; a
    ''' right-click shows the tool-strip context menu instead.
    ''' </summary>
    Private Sub ToolStrip1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseDown
        If property_mode = False Then
            RaiseEvent MouseDown(Me, e)
        Else
            If e.Button = MouseButtons.Right Then
                ContextMenuStrip2.Show(MousePosition)
            End If
        End If
    End Sub

    Private Sub ToolStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub

    ''' <summary>
    ''' Shared handler for the three tool-strip buttons, so a right-click on any of them opens the
    ''' same menu in configuration mode.
    ''' </summary>
    Private Sub Active_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Active.MouseDown, Zoom.MouseDown, Export.MouseDown
        If property_mode = False Then Exit Sub
        If e.Button = MouseButtons.Right Then
            ContextMenuStrip2.Show(MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Only requests cancellation of the four workers when the control is disposed; it does not
    ''' wait for them.
    ''' </summary>
    Private Sub Viewer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        BackgroundWorker2.CancelAsync()
        BackgroundWorker3.CancelAsync()
        BackgroundWorker4.CancelAsync()
        BackgroundWorker5.CancelAsync()
    End Sub

    ''' <summary>
    ''' Returns a reader whose encoding can read the ¶-separated settings line. The first line is
    ''' probed with the default reader. If splitting it on ¶ gives more than one field, the file is
    ''' reopened the same way. Otherwise, or if anything fails, it is reopened with the system ANSI
    ''' code page. Either way the returned reader starts at the first line, and the caller must
    ''' close it.
    ''' </summary>
    Public Function GetStreamReader(ByVal path As String) As Object
        On Error GoTo l0
        Dim objStreamReader As StreamReader
        objStreamReader = My.Computer.FileSystem.OpenTextFileReader(path)
        Dim strLine As String = objStreamReader.ReadLine
        Dim words As String() = Split(strLine, "¶")
        ' The probe reader is closed before reopening so that the returned reader does not compete
        ' with it for the file.
        objStreamReader.Close()
        If words.Length > 1 Then
            Return My.Computer.FileSystem.OpenTextFileReader(path)
        End If
l0:
        Return My.Computer.FileSystem.OpenTextFileReader(path, System.Text.Encoding.Default)
    End Function

    ''' <summary>
    ''' Applies a settings file written by Ayar_gotur to the grid and tool strip. It then copies the
    ''' headers into the rename boxes, and at runtime starts the first data load and lays out the
    ''' Filter panels. Fields are read by fixed position, so this method and Ayar_gotur must keep
    ''' the same order.
    ''' </summary>
    Public Sub AyarGetir(ByVal path As String)
        ' Any failing statement is skipped and the rest still run. A non-numeric width, for
        ' example, leaves that one column unchanged.
        On Error Resume Next
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        If My.Computer.FileSystem.FileExists(path) = True Then
            Dim objStreamReader As StreamReader = GetStreamReader(path)
            Dim words As String()
            ' Only the first line is read; Exit While stops after it.
            While objStreamReader.Peek() >= 0
                Dim strLine As String = objStreamReader.ReadLine
                words = Split(strLine, "¶")
                Exit While
            End While
            objStreamReader.Close()
            ' Files with fewer than 31 fields are ignored completely and the designer defaults
            ' stay. Fields 31 to 34 are optional, so shorter files still load.
            If words.Length >= 31 Then
                ' Fields 0 to 6 are the widths of columns 0 to 6.
                DataGridView1.Columns(0).Width = CInt(words(0))
                DataGridView1.Columns(1).Width = CInt(words(1))
                DataGridView1.Columns(2).Width = CInt(words(2))
                DataGridView1.Columns(3).Width = CInt(words(3))
                DataGridView1.Columns(4).Width = CInt(words(4))
                DataGridView1.Columns(5).Width = CInt(words(5))
                DataGridView1.Columns(6).Width = CInt(words(6))
                ' Fields 7 to 13 are "True"/"False" strings. Selecting them fires the combo
                ' handlers, which set the columns' Visible flags.
                EventNoVisSeç.SelectedItem = words(7)
                DateTimeVisSeç.SelectedItem = words(8)
                UserVisSeç.SelectedItem = words(9)
                ParentVisSeç.SelectedItem = words(10)
                ChildVisSeç.SelectedItem = words(11)
                InfoVisSeç.SelectedItem = words(12)
                ValueVisSec.SelectedItem = words(13)
                ' Field 14 is the date display format name, 15 to 17 are button visibility, and 18
                ' to 20 are button alignment ("Left" or "Right").
                DateTimeSeç.SelectedItem = words(14)
                ZoomSec.SelectedItem = words(15)
                ActiveSeç.SelectedItem = words(16)
                ExcelSeç.SelectedItem = words(17)
                ZoomAlignSec.SelectedItem = words(18)
                ActiveAlgSeç.SelectedItem = words(19)
                ExcelAlgSeç.SelectedItem = words(20)
                ' Field 21 is the dock combo index, and its handler turns it into a DockStyle;
                ' field 22 is the button size.
                ToolStripDockSeç.SelectedIndex = CInt(words(21))
                ButtonSizeSeç.SelectedItem = words(22)
                ' Field 23 is a signed ARGB integer. This one stored value restores the empty
                ' default colour on the tool strip and the swatch; any other value is applied as a
                ' colour.
                If words(23) = "-1250856" Then
                    ToolStrip1.BackColor = Color.Empty
                    BackcolorSeç.BackColor = Color.Empty
                Else
                    ToolStrip1.BackColor = Color.FromArgb(CInt(words(23)))
                    BackcolorSeç.BackColor = Color.FromArgb(CInt(words(23)))
                End If
                ' Fields 24 to 30 are header texts. A header containing ¶ would shift every later
                ' field, so headers must not contain that character.
                DataGridView1.Columns(0).HeaderText = words(24)
                DataGridView1.Columns(1).HeaderText = words(25)
                DataGridView1.Columns(2).HeaderText = words(26)
                DataGridView1.Columns(3).HeaderText = words(27)
                DataGridView1.Columns(4).HeaderText = words(28)
                DataGridView1.Columns(5).HeaderText = words(29)
                DataGridView1.Columns(6).HeaderText = words(30)
                ' Optional trailing fields: 31 is the font size, 32 is operator-message visibility
                ' (defaulting to "True" when absent), 33 is its header and 34 is its width.
                If words.Length >= 32 Then
                    FontSizeCombo.SelectedItem = words(31)
                End If
                If words.Length >= 33 Then
                    OpMsgVisSec.SelectedItem = words(32)
                Else
                    OpMsgVisSec.SelectedItem = "True"
                End If
                If words.Length >= 34 Then
                    DataGridView1.Columns(7).HeaderText = words(33)
                End If
                If words.Length >= 35 Then
                    DataGridView1.Columns(7).Width = CInt(words(34))
                End If
            End If
        End If

        ' Falls back to size "8", which fires the font handler, when no stored size was selected.
        If FontSizeCombo.SelectedItem Is Nothing Then FontSizeCombo.SelectedItem = "8"
        ' The rename boxes are seeded from the headers. Their TextChanged handlers write the same
        ' text back, so nothing changes.
        RenameEventNo.Text = DataGridView1.Columns(0).HeaderText
        RenameDateTime.Text = DataGridView1.Columns(1).HeaderText
        RenameUserName.Text = DataGridView1.Columns(2).HeaderText
        RenameParent.Text = DataGridView1.Columns(3).HeaderText
        RenameChild.Text = DataGridView1.Columns(4).HeaderText
        RenameInfo.Text = DataGridView1.Columns(5).HeaderText
        RenameValue.Text = DataGridView1.Columns(6).HeaderText
        RenameOpMsg.Text = DataGridView1.Columns(7).HeaderText
        ' Active.Enabled doubles as the view state. False means live view, and only then does the
        ' refresh timer poll; True means a filtered view or configuration mode.
        If property_mode = True Then
            Active.Enabled = True
        Else
            Active.Enabled = False
            ' Example: a RemoteRefresh of 250 becomes 1000 ms.
            If RemoteRefresh < 1000 Then RemoteRefresh = 1000
            RemoteRefreshTimer.Interval = RemoteRefresh
            ' The first load of the newest 1000 rows. Its completion handler turns the refresh
            ' timer on.
            If BackgroundWorker4.IsBusy <> True Then
                ' Start the BackgroundWorker.
                BackgroundWorker4.RunWorkerAsync()
            End If
            ' Five 30-pixel panels are stacked at y = 1, 34, 67, 100 and 133, a 33-pixel pitch
            ' that leaves a 3-pixel gap.
            Filter.Panel2.Height = 30
            Filter.Panel3.Height = 30
            Filter.Panel4.Height = 30
            Filter.Panel5.Height = 30
            Filter.Panel6.Height = 30
            Dim p As New Point()
            p.Y = 1
            p.X = 1
            Filter.Panel2.Location = p
            p.Y = 34
            Filter.Panel3.Location = p
            p.Y = 67
            Filter.Panel4.Location = p
            p.Y = 100
            Filter.Panel5.Location = p
            p.Y = 133
            Filter.Panel6.Location = p
        End If
    End Sub

    ''' <summary>
    ''' Writes every setting as one ¶-separated line in the exact order AyarGetir reads it: 35
    ''' fields, numbered 0 to 34. An empty path does nothing. Any error is shown in a message box
    ''' rather than raised.
    ''' </summary>
    Public Sub Ayar_gotur(ByRef path As String)
        Try
            If path = "" Then Exit Sub
            ' False means an existing file is overwritten, not appended to.
            Using objStreamWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(path, False)
            Dim Yazilacak As String
            Yazilacak = DataGridView1.Columns(0).Width & "¶" & DataGridView1.Columns(1).Width & "¶" & DataGridView1.Columns(2).Width & "¶" & DataGridView1.Columns(3).Width & "¶" & DataGridView1.Columns(4).Width & "¶" & DataGridView1.Columns(5).Width & "¶" & DataGridView1.Columns(6).Width & "¶"
            ' Visibility is taken from the columns themselves. Boolean.ToString gives
            ' "True"/"False", which matches the strings the combos compare against.
            Yazilacak = Yazilacak & DataGridView1.Columns(0).Visible.ToString & "¶" & DataGridView1.Columns(1).Visible.ToString & "¶" & DataGridView1.Columns(2).Visible.ToString & "¶" & DataGridView1.Columns(3).Visible.ToString & "¶" & DataGridView1.Columns(4).Visible.ToString & "¶" & DataGridView1.Columns(5).Visible.ToString & "¶" & DataGridView1.Columns(6).Visible.ToString & "¶"
            ' An unselected combo (Nothing) concatenates as an empty field, so the field count
            ' stays the same.
            Yazilacak &= DateTimeSeç.SelectedItem & "¶"
            Yazilacak = Yazilacak & Zoom.Visible.ToString & "¶" & Active.Visible.ToString & "¶" & Export.Visible.ToString & "¶"
            ' ToolStripItemAlignment.ToString yields "Left" or "Right", the values the alignment
            ' combos test for.
            Yazilacak = Yazilacak & Zoom.Alignment.ToString & "¶" & Active.Alignment.ToString & "¶" & Export.Alignment.ToString & "¶"
            Yazilacak &= ToolStripDockSeç.SelectedIndex & "¶" & ButtonSizeSeç.SelectedItem & "¶" & ToolStrip1.BackColor.ToArgb & "¶"
            Yazilacak = Yazilacak & DataGridView1.Columns(0).HeaderText & "¶" & DataGridView1.Columns(1).HeaderText & "¶" & DataGridView1.Columns(2).HeaderText & "¶"
            Yazilacak = Yazilacak & DataGridView1.Columns(3).HeaderText & "¶" & DataGridView1.Columns(4).HeaderText & "¶" & DataGridView1.Columns(5).HeaderText & "¶" & DataGridView1.Columns(6).HeaderText & "¶"
            ' The last field has no trailing separator, so splitting the line gives exactly 35
            ' parts.
            Yazilacak &= FontSizeCombo.SelectedItem & "¶" & OpMsgVisSec.SelectedItem & "¶" & DataGridView1.Columns(7).HeaderText & "¶" & DataGridView1.Columns(7).Width
            objStreamWriter.WriteLine(Yazilacak)
            objStreamWriter.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns from a filtered view to the live view. Sorting is switched off because live refresh
    ''' updates rows by position, in step with the LastValue list; a user sort would misalign them.
    ''' It runs only when the loader is idle.
    ''' </summary>
    Private Sub Active_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Active.Click
        If property_mode = True Then Exit Sub
        If BackgroundWorker4.IsBusy <> True Then
            For i = 0 To DataGridView1.Columns.Count - 1
                DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Clearing the "Active" caption and disabling Active marks the live view for the
            ' timer.
            Zoom.Text = ""
            Active.Enabled = False
            BackgroundWorker4.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' WHERE-clause text built on the UI thread by Zoom_Click and read by BackgroundWorker3; empty
    ''' means no WHERE clause.
    ''' </summary>
    Friend FilterStr As String

    ''' <summary>
    ''' Opens the Filter dialog with the connection string currently selected and the grid's header
    ''' names. On OK it stops live refresh, allows sorting and clears the grid. It then builds
    ''' FilterStr and loads the matching rows in the background.
    ''' </summary>
    Private Sub Zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom.Click
        On Error Resume Next
        If property_mode = True Then Exit Sub
        ' Chooses the string the selector points at without flipping it; this is a read only.
        If SQLConnectionScriptAlternative <> "" Then
            If SQLConnectionSelector = True Then
                Filter.SQLConnectionScript = SQLConnectionScriptAlternative
            Else
                Filter.SQLConnectionScript = SQLConnectionScript
            End If
        Else
            Filter.SQLConnectionScript = SQLConnectionScript
        End If
        Filter.CheckBox1.Text = DataGridView1.Columns(0).HeaderText
        Filter.CheckBox2.Text = DataGridView1.Columns(1).HeaderText
        Filter.Button10.Text = DataGridView1.Columns(2).HeaderText
        Filter.Button8.Text = DataGridView1.Columns(3).HeaderText
        Filter.Button6.Text = DataGridView1.Columns(4).HeaderText
        Filter.Button4.Text = DataGridView1.Columns(5).HeaderText
        Filter.Button1.Text = DataGridView1.Columns(6).HeaderText
        Filter.onscrkeyboard = onscrkeyboard
        If Filter.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Sorting is safe in the filtered view, because no live merge runs there.
            For i = 0 To DataGridView1.Columns.Count - 1
                DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
            Next
            ' The timer is stopped and any running poll is asked to cancel, so live rows stop
            ' arriving.
            RemoteRefreshTimer.Enabled = False
            BackgroundWorker5.CancelAsync()
            ' The "Active" caption marks that a filter is in force.
            Zoom.Text = "Active"
            DataGridView1.Rows.Clear()
            FilterStr = ""
            If Filter.CheckBox2.Checked Then
                ' Both ends are inclusive and are written with the en-US "G" pattern
                ' (month/day/year, 12-hour time with AM/PM). The text then does not depend on the
                ' user's culture.
                FilterStr = FilterStr + "[DateTime] >= '" + Filter.StartDate.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "' AND [DateTime] <= '" + Filter.EndDate.Value.ToString("G", CultureInfo.CreateSpecificCulture("en-US")) + "'"
            End If
            ' An inclusive LastValue range, joined with AND when a date range is already present.
            If Filter.CheckBox1.Checked Then
                If FilterStr.Length > 0 Then
                    FilterStr = FilterStr & " AND [LastValue] >= '" & Filter.NumericUpDown1.Value & "' AND [LastValue] <= '" & Filter.NumericUpDown2.Value & "'"
                Else
                    FilterStr = FilterStr & "[LastValue] >= '" & Filter.NumericUpDown1.Value & "' AND [LastValue] <= '" & Filter.NumericUpDown2.Value & "'"
                End If
            End If
            ' Each DataGridView5 row holds a ready-made condition that starts with a bracketed
            ' column name. Conditions on the same column are joined with OR, and the groups with
            ' AND. Example: a date range D, user conditions U1 and U2, and a parent condition P1
            ' give "D AND (U1 OR U2) AND (P1)". Rows with any other prefix are ignored.
            If Filter.DataGridView5.RowCount > 0 Then
                Dim UserStr As String = ""
                Dim ParentStr As String = ""
                Dim ChildStr As String = ""
                Dim InfoStr As String = ""
                Dim ValueStr As String = ""
                For i = 0 To Filter.DataGridView5.RowCount - 1
                    If Filter.DataGridView5.Rows(i).Cells(0).Value.ToString.StartsWith("[User") Then
                        If UserStr.Length > 0 Then
                            UserStr = UserStr & " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            UserStr = UserStr & Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If
                    ElseIf Filter.DataGridView5.Rows(i).Cells(0).Value.ToString.StartsWith("[Parent") Then
                        If ParentStr.Length > 0 Then
                            ParentStr = ParentStr & " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            ParentStr = ParentStr & Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If
                    ElseIf Filter.DataGridView5.Rows(i).Cells(0).Value.ToString.StartsWith("[Child") Then
                        If ChildStr.Length > 0 Then
                            ChildStr = ChildStr & " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            ChildStr = ChildStr & Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If
                    ElseIf Filter.DataGridView5.Rows(i).Cells(0).Value.ToString.StartsWith("[Info") Then
                        If InfoStr.Length > 0 Then
                            InfoStr = InfoStr & " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            InfoStr = InfoStr & Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If
                    ElseIf Filter.DataGridView5.Rows(i).Cells(0).Value.ToString.StartsWith("[Value") Then
                        If ValueStr.Length > 0 Then
                            ValueStr = ValueStr & " OR " & Filter.DataGridView5.Rows(i).Cells(0).Value
                        Else
                            ValueStr = ValueStr & Filter.DataGridView5.Rows(i).Cells(0).Value
                        End If
                    End If
                Next
                If FilterStr.Length > 0 Then
                    If UserStr.Length > 0 Then FilterStr = FilterStr & " AND (" & UserStr & ")"
                Else
                    If UserStr.Length > 0 Then FilterStr = UserStr
                End If
                If FilterStr.Length > 0 Then
                    If ParentStr.Length > 0 Then FilterStr = FilterStr & " AND (" & ParentStr & ")"
                Else
                    If ParentStr.Length > 0 Then FilterStr = ParentStr
                End If
                If FilterStr.Length > 0 Then
                    If ChildStr.Length > 0 Then FilterStr = FilterStr & " AND (" & ChildStr & ")"
                Else
                    If ChildStr.Length > 0 Then FilterStr = ChildStr
                End If
                If FilterStr.Length > 0 Then
                    If InfoStr.Length > 0 Then FilterStr = FilterStr & " AND (" & InfoStr & ")"
                Else
                    If InfoStr.Length > 0 Then FilterStr = InfoStr
                End If
                If FilterStr.Length > 0 Then
                    If ValueStr.Length > 0 Then FilterStr = FilterStr & " AND (" & ValueStr & ")"
                Else
                    If ValueStr.Length > 0 Then FilterStr = ValueStr
                End If
            End If
            ' Zoom stays disabled until the load completes, which stops a second load starting on
            ' top of it.
            If BackgroundWorker3.IsBusy <> True Then
                Zoom.Enabled = False
                BackgroundWorker3.RunWorkerAsync()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the filtered rows. First it counts the matches, asks for confirmation when there are
    ''' more than 5000, and stops at zero. Then it reads every row into an eight-element array. The
    ''' result is an ArrayList whose item 0 is the list of rows.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        ' Do a time-consuming operation on a separate thread.
        On Error GoTo l0
        Dim ReturnList As New ArrayList
        Dim InList As New ArrayList
        Dim WaitForm As New Form
        Dim ProgBar As ProgressBar
        Dim SqlStr As String
        If FilterStr.Length > 0 Then
            SqlStr = "SELECT COUNT(LastValue) FROM EventTable WHERE " + FilterStr
        Else
            SqlStr = "SELECT COUNT(LastValue) FROM EventTable"
        End If

        Dim SQLCon As New SqlConnection
        ' The same primary/alternative selection as elsewhere. A failed Open jumps to l0 and the
        ' selector stays flipped.
        Dim SQLCS As Boolean = SQLConnectionSelector
        If SQLConnectionScriptAlternative <> "" Then
            If SQLConnectionSelector = True Then
                SQLCon.ConnectionString = SQLConnectionScriptAlternative
                SQLConnectionSelector = False
            Else
                SQLCon.ConnectionString = SQLConnectionScript
                SQLConnectionSelector = True
            End If
        Else
            SQLCon.ConnectionString = SQLConnectionScript
        End If
        SQLCon.Open()
        SQLConnectionSelector = SQLCS
        Dim SqlCmd As New SqlCommand(SqlStr, SQLCon)
        ' Val turns the scalar into a number for the ULong count.
        Dim Count As ULong = Val(SqlCmd.ExecuteScalar)
        ' Answering No leaves e.Result as Nothing. The completion handler then fails on
        ' e.Result(0), and its error jump re-enables the buttons with the grid left empty.
        If Count > 5000 Then
            Select Case MsgBox("This query return " + CStr(Count) + " rows. Do you want to continue press Yes.", MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes

                Case Else
                    SQLCon.Close()
                    Exit Sub
            End Select
        End If
        ' No matching rows ends the same way, with the cleared grid left empty.
        If Count = 0 Then
            SQLCon.Close()
            Exit Sub
        End If
        ProgBar = New ProgressBar
        ProgBar.Dock = DockStyle.Fill
        WaitForm.Height = 100
        WaitForm.Width = 300
        WaitForm.StartPosition = FormStartPosition.CenterParent
        WaitForm.Controls.Add(ProgBar)
        WaitForm.Text = "Please wait while!"
        ' The wait form is shown only for large results (more than 5000). Its progress bar goes
        ' from 0 to Count, one step per row read.
        If Count > 5000 Then WaitForm.Show()
        ProgBar.Value = 0
        ProgBar.Maximum = Count
        If FilterStr.Length > 0 Then
            SqlStr = "SELECT [LastValue],[DateTime],[User],[Parent],[Child],[Info],[Value],[OperatorMessage] FROM EventTable WHERE " + FilterStr
        Else
            SqlStr = "SELECT [LastValue],[DateTime],[User],[Parent],[Child],[Info],[Value],[OperatorMessage] FROM EventTable"
        End If
        SqlCmd = New SqlCommand(SqlStr, SQLCon)
        Dim dataReader As SqlDataReader = SqlCmd.ExecuteReader()
        If dataReader.HasRows = True Then
            Do While dataReader.Read
                ' Index 7 gives eight slots, in the grid's column order.
                Dim row(7) As Object
                row(0) = dataReader(0)
                row(1) = dataReader(1)
                row(2) = dataReader(2)
                row(3) = dataReader(3)
                row(4) = dataReader(4)
                row(5) = dataReader(5)
                row(6) = dataReader(6)
                row(7) = dataReader(7)
                InList.Add(row)
                ProgBar.Value += 1
            Loop
        End If
        dataReader.Close()
        SQLCon.Close()
' Reached both after success and by the error jump. Closing an already closed reader or connection
' has no effect, so the double close is harmless.
l0:
        WaitForm.Close()
        WaitForm.Dispose()
        If dataReader IsNot Nothing Then dataReader.Close()
        SQLCon.Close()
        ' Rethrowing makes the failure arrive in RunWorkerCompleted as e.Error.
        If Err.Number <> 0 Then Throw Err.GetException()
        ReturnList.Add(InList)
        e.Result = ReturnList
    End Sub
    ''' <summary>
    ''' Shows the filtered rows. Each row is inserted at index 0, so the grid shows them in reverse
    ''' of the order they were read. An error is shown in a message box and skips to restoring the
    ''' buttons.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        On Error GoTo l0

        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
            GoTo l0
        End If
        Dim dataGelen As ArrayList
        Dim i As Integer
        Dim row() As Object
        dataGelen = e.Result(0)
        ' Hiding the grid during the bulk insert avoids a repaint for every row.
        DataGridView1.Visible = False
        For i = 0 To dataGelen.Count - 1
            row = dataGelen.Item(i)
            DataGridView1.Rows.Insert(0, row)
        Next
        dataGelen.Clear()
        dataGelen.TrimToSize()
        dataGelen = Nothing
l0:
        ' Runs on every path. Enabling Active keeps the refresh timer idle while the filtered view
        ' is shown.
        DataGridView1.Visible = True
        Zoom.Enabled = True
        Active.Enabled = True
    End Sub

    ''' <summary>
    ''' Shared by all Viewer instances. It is set on the UI thread before BackgroundWorker2 starts
    ''' and read by the worker and its completion handler.
    ''' </summary>
    Public Shared File_Name As String

    ''' <summary>
    ''' At runtime, with at least one row, asks for an .xlsx path and exports in the background.
    ''' Export stays disabled until the worker completes.
    ''' </summary>
    Private Sub Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Export.Click
        If property_mode = True Then Exit Sub
        If DataGridView1.RowCount = 0 Then Exit Sub
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.Filter = "Excel files (*.xlsx)|*.xlsx"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            File_Name = SaveFileDialog1.FileName
            If BackgroundWorker2.IsBusy <> True Then
                Export.Enabled = False
                ' Start the BackgroundWorker.
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the workbook with EPPlus. Row 1 holds the headers and data starts at row 2. Only
    ''' visible columns are written, but each keeps its grid position, so a hidden column leaves an
    ''' empty sheet column. Example: with column 2 hidden, sheet column C stays blank. Cell values
    ''' are written as text.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Do a time-consuming operation on a separate thread.
        Dim WaitForm As New Form
        Try
            Using pck As New ExcelPackage()
            Dim ws As ExcelWorksheet = pck.Workbook.Worksheets.Add("Sheet 1")
            Dim ProgBar As New ProgressBar
            ProgBar.Dock = DockStyle.Fill
            WaitForm.Height = 100
            WaitForm.Width = 300
            WaitForm.StartPosition = FormStartPosition.CenterParent
            WaitForm.Controls.Add(ProgBar)
            WaitForm.Text = "Please wait while!"
            WaitForm.Show()
            ProgBar.Value = 0
            ' Progress runs from 0 to RowCount-1, set to the current row index, so the last row
            ' reaches the maximum.
            ProgBar.Maximum = DataGridView1.RowCount - 1
            For i As Integer = 0 To DataGridView1.Columns.Count - 1
                If DataGridView1.Columns(i).Visible = True Then ws.Cells(1, i + 1).Value = DataGridView1.Columns(i).HeaderText()
            Next
            For i As Integer = 0 To DataGridView1.RowCount - 1
                For j As Integer = 0 To DataGridView1.Columns.Count - 1
                    If DataGridView1.Columns(j).Visible = True Then ws.Cells(i + 2, j + 1).Value = DataGridView1.Rows(i).Cells(j).Value.ToString
                Next
                ProgBar.Value = i
            Next
            WaitForm.Close()
            WaitForm.Dispose()
            Dim fi As FileInfo = New FileInfo(File_Name)
            ' Writes the file to File_Name, replacing any existing file.
            pck.SaveAs(fi)
            End Using
        Catch ex As Exception
            Try
                WaitForm.Close()
                WaitForm.Dispose()
            Catch
            End Try
            MsgBox(ex.ToString)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables Export. If the Excel.Application key exists under HKEY_CLASSES_ROOT and the
    ''' export was not cancelled, it opens the file in Excel. The path is quoted so that names with
    ''' spaces survive. Launch errors are ignored.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        On Error Resume Next
        Export.Enabled = True
        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Registry.ClassesRoot.OpenSubKey("Excel.Application")
        If Not regKey Is Nothing AndAlso Not e.Cancelled Then
            System.Diagnostics.Process.Start("EXCEL.EXE", """" & File_Name & """")
        End If
        If Not regKey Is Nothing Then regKey.Close()

    End Sub

    ''' <summary>
    ''' Reads the newest 1000 rows for the live view, newest first. Here the error jump does not
    ''' rethrow, so a failure still returns the rows read so far, possibly none, rather than
    ''' e.Error.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        ' Do a time-consuming operation on a separate thread.
        On Error GoTo l0
        Dim ReturnList As New ArrayList
        Dim InList As New ArrayList

        Dim SQLCon As New SqlConnection
        Dim SQLCS As Boolean = SQLConnectionSelector
        If SQLConnectionScriptAlternative <> "" Then
            If SQLConnectionSelector Then
                SQLCon.ConnectionString = SQLConnectionScriptAlternative
                SQLConnectionSelector = False
            Else
                SQLCon.ConnectionString = SQLConnectionScript
                SQLConnectionSelector = True
            End If
        Else
            SQLCon.ConnectionString = SQLConnectionScript
        End If
        SQLCon.Open()
        SQLConnectionSelector = SQLCS
        ' Descending LastValue order is the newest-first layout that the live merge in
        ' BackgroundWorker5's completion handler depends on.
        Dim SqlStr As String = "SELECT TOP(1000) [LastValue],[DateTime],[User],[Parent],[Child],[Info],[Value],[OperatorMessage] FROM EventTable ORDER BY [LastValue] DESC"
        Dim SqlCmd As New SqlCommand(SqlStr, SQLCon)
        Dim dataReader As SqlDataReader = SqlCmd.ExecuteReader()
        If dataReader.HasRows = True Then
            Do While dataReader.Read
                Dim row(7) As Object
                row(0) = dataReader(0)
                row(1) = dataReader(1)
                row(2) = dataReader(2)
                row(3) = dataReader(3)
                row(4) = dataReader(4)
                row(5) = dataReader(5)
                row(6) = dataReader(6)
                row(7) = dataReader(7)
                InList.Add(row)
            Loop
        End If
        dataReader.Close()
        SQLCon.Close()
l0:
        If dataReader IsNot Nothing Then dataReader.Close()
        SQLCon.Close()
        ReturnList.Add(InList)
        e.Result = ReturnList
    End Sub

    ''' <summary>
    ''' Holds the LastValue of every grid row at the same index as the row. The live merge looks up
    ''' positions here instead of scanning the grid.
    ''' </summary>
    Dim LastValue As New ArrayList
    ''' <summary>
    ''' Replaces the grid and the key list with the fetched rows in query order, so the newest row
    ''' is at the top. It then turns the timer on. The timer is turned on even when an error skips
    ''' the fill.
    ''' </summary>
    Private Sub BackgroundWorker4_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker4.RunWorkerCompleted
        On Error GoTo l0

        DataGridView1.Visible = False
        DataGridView1.Rows.Clear()
        LastValue.Clear()
        LastValue.TrimToSize()
        Dim dataGelen As ArrayList
        Dim i As Integer
        Dim row() As Object
        dataGelen = e.Result(0)
        For i = 0 To dataGelen.Count - 1
            row = dataGelen.Item(i)
            DataGridView1.Rows.Add(row)
            LastValue.Add(row(0))
        Next
        dataGelen.Clear()
        dataGelen.TrimToSize()
        dataGelen = Nothing
l0:
        DataGridView1.Visible = True
        RemoteRefreshTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' An enabled Active button means a filtered view or configuration mode, so no poll runs. The
    ''' timer is switched off while a poll runs and the completion handler switches it back on.
    ''' Polls therefore never overlap, and the interval is counted from the end of the previous one.
    ''' </summary>
    Private Sub RemoteRefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoteRefreshTimer.Tick
        If Active.Enabled = True Then Exit Sub
        If BackgroundWorker5.IsBusy <> True Then
            RemoteRefreshTimer.Enabled = False
            ' Start the BackgroundWorker.
            BackgroundWorker5.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' The same newest-1000 query as the initial load. Here errors are rethrown, so the completion
    ''' handler sees them.
    ''' </summary>
    Private Sub BackgroundWorker5_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        ' Do a time-consuming operation on a separate thread.
        On Error GoTo l0
        Dim ReturnList As New ArrayList
        Dim InList As New ArrayList

        Dim SQLCon As New SqlConnection
        Dim SQLCS As Boolean = SQLConnectionSelector
        If SQLConnectionScriptAlternative <> "" Then
            If SQLConnectionSelector Then
                SQLCon.ConnectionString = SQLConnectionScriptAlternative
                SQLConnectionSelector = False
            Else
                SQLCon.ConnectionString = SQLConnectionScript
                SQLConnectionSelector = True
            End If
        Else
            SQLCon.ConnectionString = SQLConnectionScript
        End If
        SQLCon.Open()
        SQLConnectionSelector = SQLCS
        Dim SqlStr As String = "SELECT TOP(1000) [LastValue],[DateTime],[User],[Parent],[Child],[Info],[Value],[OperatorMessage] FROM EventTable ORDER BY [LastValue] DESC"
        Dim SqlCmd As New SqlCommand(SqlStr, SQLCon)
        Dim dataReader As SqlDataReader = SqlCmd.ExecuteReader()
        If dataReader.HasRows = True Then
            Do While dataReader.Read
                Dim row(7) As Object
                row(0) = dataReader(0)
                row(1) = dataReader(1)
                row(2) = dataReader(2)
                row(3) = dataReader(3)
                row(4) = dataReader(4)
                row(5) = dataReader(5)
                row(6) = dataReader(6)
                row(7) = dataReader(7)
                InList.Add(row)
            Loop
        End If
        dataReader.Close()
        SQLCon.Close()
l0:
        If dataReader IsNot Nothing Then dataReader.Close()
        SQLCon.Close()
        If Err.Number <> 0 Then Throw Err.GetException()
        ReturnList.Add(InList)
        e.Result = ReturnList
    End Sub

    ''' <summary>
    ''' Merges a poll into the grid. Both lists are newest first. The oldest fetched key is looked
    ''' up in LastValue. Fetched rows are then walked from oldest to newest: while j points at a
    ''' row, only its operator message is updated and j moves up; once j is -1, rows are inserted at
    ''' the top. Example: the grid holds 105..102 and the poll returns 107..103. 103 is found at
    ''' j=2, rows 2, 1 and 0 get updated, then 106 and 107 are inserted, giving 107..102.
    ''' </summary>
    Private Sub BackgroundWorker5_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker5.RunWorkerCompleted
        On Error GoTo l0

        Dim dataGelen As ArrayList
        Dim i As Integer
        Dim row() As Object
        dataGelen = e.Result(0)
        ' An empty result means the table has no rows, so the grid and the key list are both
        ' cleared.
        If dataGelen.Count = 0 Then
            LastValue.Clear()
            LastValue.TrimToSize()
            DataGridView1.Rows.Clear()
            GoTo l0
        End If
        ' When the worker failed, reading e.Result throws. The error jump then only re-enables the
        ' timer, so the next tick retries. A key that is not found (j = -1) makes every fetched
        ' row count as new.
        Dim j As Integer = LastValue.IndexOf(dataGelen.Item(dataGelen.Count - 1)(0))
        For i = 0 To dataGelen.Count - 1
            row = dataGelen.Item(dataGelen.Count - (i + 1))
            If j = -1 Then
                DataGridView1.Rows.Insert(0, row)
                LastValue.Insert(0, row(0))
            Else
                DataGridView1.Rows(j).Cells(7).Value = row(7)
                j -= 1
            End If
        Next
        dataGelen.Clear()
        dataGelen.TrimToSize()
        dataGelen = Nothing

        ' Setting RowCount on an unbound grid drops rows from the bottom, which are the oldest.
        ' RemoveRange trims the key list the same way so the two stay aligned. Example: 1003 rows
        ' lose indices 1000 to 1002.
        If DataGridView1.RowCount > 1000 Then
            DataGridView1.RowCount = 1000
            LastValue.RemoveRange(1000, LastValue.Count - 1000)
            LastValue.TrimToSize()
        End If
l0:
        ' Runs on every path, so polling always resumes after a tick's work.
        RemoteRefreshTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Each rename box writes its column's header as the user types. Ayar_gotur later saves these
    ''' headers.
    ''' </summary>
    Private Sub RenameEventNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameEventNo.TextChanged
        DataGridView1.Columns(0).HeaderText = RenameEventNo.Text
    End Sub
    Private Sub RenameDateTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameDateTime.TextChanged
        DataGridView1.Columns(1).HeaderText = RenameDateTime.Text
    End Sub
    Private Sub RenameUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameUserName.TextChanged
        DataGridView1.Columns(2).HeaderText = RenameUserName.Text
    End Sub
    Private Sub RenameParent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameParent.TextChanged
        DataGridView1.Columns(3).HeaderText = RenameParent.Text
    End Sub
    Private Sub RenameChild_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameChild.TextChanged
        DataGridView1.Columns(4).HeaderText = RenameChild.Text
    End Sub
    Private Sub RenameInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameInfo.TextChanged
        DataGridView1.Columns(5).HeaderText = RenameInfo.Text
    End Sub
    Private Sub RenameValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameValue.TextChanged
        DataGridView1.Columns(6).HeaderText = RenameValue.Text
    End Sub

    Private Sub RenameOpMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameOpMsg.TextChanged
        DataGridView1.Columns(7).HeaderText = RenameOpMsg.Text
    End Sub

    ''' <summary>
    ''' Maps the list label to a point size, for example "10" to 9.75 and "16" to 15.75, and applies
    ''' it to the grid. A label not in the list leaves Size at 0. The Font constructor then fails,
    ''' the error is skipped, and the existing grid font is reapplied to the rows.
    ''' </summary>
    Private Sub FontSizeCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontSizeCombo.SelectedIndexChanged
        On Error Resume Next
        Dim Size As Single
        Select Case FontSizeCombo.SelectedItem
            Case "8"
                Size = 8.25
            Case "9"
                Size = 9
            Case "10"
                Size = 9.75
            Case "11"
                Size = 11.25
            Case "12"
                Size = 12
            Case "14"
                Size = 14.25
            Case "16"
                Size = 15.75
            Case "18"
                Size = 18
            Case "20"
                Size = 20.25
            Case "22"
                Size = 21.75
            Case "24"
                Size = 24
            Case "26"
                Size = 26.25
            Case "28"
                Size = 27.75
            Case "36"
                Size = 36
            Case "48"
                Size = 48
            Case "72"
                Size = 72
        End Select
        DataGridView1.Font = New System.Drawing.Font(DataGridView1.Font.Name, Size, DataGridView1.Font.Style)
        ' With no rows, the grid's default cell style takes the font; otherwise each existing
        ' row's style is set.
        If DataGridView1.RowCount = 0 Then
            DataGridView1.DefaultCellStyle.Font = DataGridView1.Font
        Else
            For i = 0 To DataGridView1.RowCount - 1
                DataGridView1.Rows(i).DefaultCellStyle.Font = DataGridView1.Font
            Next
        End If
    End Sub

    ''' <summary>
    ''' The visibility combos compare with the string "True"; any other selection, including none,
    ''' hides the column.
    ''' </summary>
    Private Sub EventNoVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EventNoVisSeç.SelectedIndexChanged
        If EventNoVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(0).Visible = True
        Else
            DataGridView1.Columns(0).Visible = False
        End If
    End Sub

    Private Sub DateTimeVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimeVisSeç.SelectedIndexChanged
        If DateTimeVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(1).Visible = True
        Else
            DataGridView1.Columns(1).Visible = False
        End If
    End Sub

    Private Sub UserVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserVisSeç.SelectedIndexChanged
        If UserVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(2).Visible = True
        Else
            DataGridView1.Columns(2).Visible = False
        End If
    End Sub

    Private Sub ParentVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentVisSeç.SelectedIndexChanged
        If ParentVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(3).Visible = True
        Else
            DataGridView1.Columns(3).Visible = False
        End If
    End Sub

    Private Sub ChildVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChildVisSeç.SelectedIndexChanged
        If ChildVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(4).Visible = True
        Else
            DataGridView1.Columns(4).Visible = False
        End If
    End Sub

    Private Sub InfoVisSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoVisSeç.SelectedIndexChanged
        If InfoVisSeç.SelectedItem = "True" Then
            DataGridView1.Columns(5).Visible = True
        Else
            DataGridView1.Columns(5).Visible = False
        End If
    End Sub

    Private Sub ValueVisSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValueVisSec.SelectedIndexChanged
        If ValueVisSec.SelectedItem = "True" Then
            DataGridView1.Columns(6).Visible = True
        Else
            DataGridView1.Columns(6).Visible = False
        End If
    End Sub

    Private Sub OpMsgVisSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpMsgVisSec.SelectedIndexChanged
        If OpMsgVisSec.SelectedItem = "True" Then
            DataGridView1.Columns(7).Visible = True
        Else
            DataGridView1.Columns(7).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Formats column 1 with patterns from the current culture. A name not listed leaves the
    ''' current format as it is.
    ''' </summary>
    Private Sub DateTimeSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimeSeç.SelectedIndexChanged
        Dim dtfi As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
        Select Case DateTimeSeç.SelectedItem
            Case "Short Time"
                DataGridView1.Columns(1).DefaultCellStyle.Format = dtfi.ShortTimePattern
            Case "Long Time"
                DataGridView1.Columns(1).DefaultCellStyle.Format = dtfi.LongTimePattern
            Case "Date"
                DataGridView1.Columns(1).DefaultCellStyle.Format = dtfi.ShortDatePattern
            Case "Date Time"
                DataGridView1.Columns(1).DefaultCellStyle.Format = dtfi.ShortDatePattern & " " & dtfi.LongTimePattern
            Case "Full Date Time"
                DataGridView1.Columns(1).DefaultCellStyle.Format = dtfi.FullDateTimePattern
        End Select
    End Sub

    ''' <summary>
    ''' The button visibility combos follow the same "True"-string rule as the column combos.
    ''' </summary>
    Private Sub ZoomSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomSec.SelectedIndexChanged
        If ZoomSec.SelectedItem = "True" Then
            Zoom.Visible = True
        Else
            Zoom.Visible = False
        End If
    End Sub

    Private Sub ActiveSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveSeç.SelectedIndexChanged
        If ActiveSeç.SelectedItem = "True" Then
            Active.Visible = True
        Else
            Active.Visible = False
        End If
    End Sub

    Private Sub ExcelSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelSeç.SelectedIndexChanged
        If ExcelSeç.SelectedItem = "True" Then
            Export.Visible = True
        Else
            Export.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The alignment combos treat anything other than "Left" as Right.
    ''' </summary>
    Private Sub ZoomAlignSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomAlignSec.SelectedIndexChanged
        If ZoomAlignSec.SelectedItem = "Left" Then
            Zoom.Alignment = ToolStripItemAlignment.Left
        Else
            Zoom.Alignment = ToolStripItemAlignment.Right
        End If
    End Sub

    Private Sub ActiveAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActiveAlgSeç.SelectedIndexChanged
        If ActiveAlgSeç.SelectedItem = "Left" Then
            Active.Alignment = ToolStripItemAlignment.Left
        Else
            Active.Alignment = ToolStripItemAlignment.Right
        End If
    End Sub

    Private Sub ExcelAlgSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelAlgSeç.SelectedIndexChanged
        If ExcelAlgSeç.SelectedItem = "Left" Then
            Export.Alignment = ToolStripItemAlignment.Left
        Else
            Export.Alignment = ToolStripItemAlignment.Right
        End If
    End Sub

    ''' <summary>
    ''' SelectedIndex is offset by one onto DockStyle: 0 gives Top, 1 Bottom, 2 Left and 3 Right. No
    ''' selection (-1) gives None.
    ''' </summary>
    Private Sub ToolStripDockSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDockSeç.SelectedIndexChanged
        ToolStrip1.Dock = CType(ToolStripDockSeç.SelectedIndex + 1, DockStyle)
    End Sub

    ''' <summary>
    ''' The dialog starts at the swatch colour. On OK the swatch and the tool strip are updated
    ''' together, so the colour that Ayar_gotur saves matches the swatch.
    ''' </summary>
    Private Sub BackcolorSeç_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackcolorSeç.Click
        ColorDialog1.Color = BackcolorSeç.BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            BackcolorSeç.BackColor = ColorDialog1.Color
            ToolStrip1.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Resets only the tool strip to the empty default colour; the swatch keeps its colour.
    ''' </summary>
    Private Sub DefaultSeç_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultSeç.Click
        ToolStrip1.BackColor = Color.Empty
    End Sub

    ''' <summary>
    ''' "Big" gives 32x32 images on a 39-pixel strip; any other choice gives 16x16 images on a
    ''' 25-pixel strip. The Point is turned into a Size through the explicit conversion in
    ''' System.Drawing.
    ''' </summary>
    Private Sub ButtonSizeSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSizeSeç.SelectedIndexChanged
        Dim p As Point
        If ButtonSizeSeç.SelectedItem = "Big" Then
            p.X = 32
            p.Y = 32
            ToolStrip1.ImageScalingSize = CType(p, System.Drawing.Size)
            ToolStrip1.Height = 39
        Else
            p.X = 16
            p.Y = 16
            ToolStrip1.ImageScalingSize = CType(p, System.Drawing.Size)
            ToolStrip1.Height = 25
        End If
    End Sub
End Class
