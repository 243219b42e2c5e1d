' Loads a saved settings file into the alarm view's grid, toolbar and filter controls, then
' queries alarm rows from SQL Server on a background worker. ayar_getir reads the file one line at
' a time. The first line holds layout and toolbar choices, the second holds connection details,
' and every later line describes one alarm's acknowledge rule, colors and help text.
' RefreshFromScada and the two filter combo handlers go through RefreshListOfAlarm, which builds a
' SELECT from the row-count, group and priority combos and hands it to GetAlarmBackWork. The
' DoWork handler picks between a primary and an alternative server and returns the rows together
' with their last values.
Imports System.IO
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Threading
Imports OfficeOpenXml
Imports System.ComponentModel.Design
Imports System.Drawing.Imaging

Partial Class AlarmView
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Applies the settings file at path. If the file is missing, the controls are only cleared and
    ''' given defaults. Any exception inside the Try is caught and dropped, so a malformed field
    ''' leaves the controls partly filled and skips the per-alarm arrays, but the enable step after
    ''' the Try still runs.
    ''' </summary>
    Public Sub ayar_getir(ByVal path As String)
        ' Blok stays True until the end of this method, so the GroupCombo and PriorityCombo change
        ' handlers return at once while their items are cleared and reselected here, and no query
        ' starts mid-load.
        Blok = True
        'live mode olmadığında Active butonu aktif değil
        'active button onla aktif değil
        'live mode başladığında da aktif olmayacak

        Try
            ' Export is only ever disabled here, never re-enabled.
            If ExportLicense = False Then
                Export.Enabled = False
            End If

            ' Reset so remote acknowledge stays off unless a connection line with at least five
            ' fields is read below.
            RemoteAckEnb = False
            Me.DataGridView1.Rows.Clear()
            Me.LastValue.Clear()
            Me.LastValue.TrimToSize()
            Me.GroupCombo.Items.Clear()
            Me.PriorityCombo.Items.Clear()
            ' These eight lists are filled in step, one entry per alarm line, so index i in each
            ' refers to the same alarm.
            Dim HelpText As New ArrayList
            Dim Acklanmasın As New ArrayList
            Dim AlarmFColorList As New ArrayList
            Dim AlarmBColorList As New ArrayList
            Dim AckFColorList As New ArrayList
            Dim AckBColorList As New ArrayList
            Dim NormalFColorList As New ArrayList
            Dim NormalBColorList As New ArrayList

            ' say counts the lines read: 0 is the layout line, 1 is the connection line, 2 and
            ' above are alarm lines.
            Dim say As Int32
            GroupCombo.Items.Add("All Group")
            PriorityCombo.Items.Add("All Priority")

            ' The "All" entry sits at index 0 and the numbers 1 to 255 follow, so SelectedIndex
            ' equals the group or priority number. RefreshListOfAlarm relies on this: choosing the
            ' item 5 gives SelectedIndex 5 and the filter [GroupNo]='5'.
            For i = 1 To 255
                GroupCombo.Items.Add(i)
                PriorityCombo.Items.Add(i)
            Next

            say = 0
            If My.Computer.FileSystem.FileExists(path) = True Then
                Using myreader As StreamReader = CType(GetStreamReader(path), StreamReader)


                Do While myreader.Peek() >= 0
                    Dim OkunanSatir As String = myreader.ReadLine()
                    ' Fields on every line are separated by ¶.
                    Dim values() As String = Split(OkunanSatir, "¶")
                    Select Case say
                        Case 0
                            ' A layout line with fewer than 42 fields ends reading altogether, so
                            ' the connection and alarm lines after it are never loaded.
                            If values.Length < 42 Then Exit Do
                            ' CInt throws on a non-numeric width, which sends control to the Catch
                            ' and skips all remaining loading.
                            Me.DataGridView1.Columns(0).Width = CInt(values(0))
                            Me.DataGridView1.Columns(1).Width = CInt(values(1))
                            Me.DataGridView1.Columns(2).Width = CInt(values(2))
                            Me.DataGridView1.Columns(3).Width = CInt(values(3))
                            Me.DataGridView1.Columns(4).Width = CInt(values(4))
                            Me.DataGridView1.Columns(5).Width = CInt(values(5))
                            Me.DataGridView1.Columns(6).Width = CInt(values(6))
                            Me.AlarmNoVisSeç.SelectedItem = values(7)
                            Me.ValueVisSeç.SelectedItem = values(8)
                            Me.SetValVisSeç.SelectedItem = values(9)
                            Me.StartTimeVisSeç.SelectedItem = values(10)
                            Me.EndTimeVisSeç.SelectedItem = values(11)
                            Me.AckSeç.SelectedItem = values(12)
                            Me.StartTimeForSeç.SelectedItem = values(13)
                            Me.EndDateTimeSeç.SelectedItem = values(14)
                            Me.GroupBSeç.SelectedItem = values(15)
                            Me.PriorityBSeç.SelectedItem = values(16)
                            ' values(17), and further on values(28), are not read.
                            Me.Seperator_1Seç.SelectedItem = values(18)
                            Me.AcknowledgeBSeç.SelectedItem = values(19)
                            Me.AllAcknowledgeBSeç.SelectedItem = values(20)
                            Me.Seperator_2Seç.SelectedItem = values(21)
                            Me.HistoricalSeç.SelectedItem = values(22)
                            Me.ActiveBSeç.SelectedItem = values(23)
                            Me.Seperator_3Seç.SelectedItem = values(24)
                            Me.ExcelBSeç.SelectedItem = values(25)
                            Me.GroupAlgSeç.SelectedItem = values(26)
                            Me.PriorityAlgSeç.SelectedItem = values(27)
                            Me.SeparatorAlgSeç1.SelectedItem = values(29)
                            Me.AckAlgSeç.SelectedItem = values(30)
                            Me.AllAckAlgSeç.SelectedItem = values(31)
                            Me.SeparatorAlgSeç2.SelectedItem = values(32)
                            Me.HistAlgSeç.SelectedItem = values(33)
                            Me.ActiveAlgSeç.SelectedItem = values(34)
                            Me.SeparatorAlgSeç3.SelectedItem = values(35)
                            Me.ExcelAlgSeç.SelectedItem = values(36)
                            Me.ToolStripDockSeç.SelectedIndex = values(37)
                            Me.ButtonSizeSeç.SelectedItem = values(38)
                            ' One specific stored value maps to Color.Empty. Any other value is
                            ' converted to an integer and read as an ARGB color.
                            If values(39) = "-1250856" Then
                                Me.ToolStrip1.BackColor = Color.Empty
                                Me.BackcolorSeç.BackColor = Color.Empty
                            Else
                                Me.ToolStrip1.BackColor = Color.FromArgb(values(39))
                                Me.BackcolorSeç.BackColor = Color.FromArgb(values(39))
                            End If

                            Me.AckEnbSeç.SelectedItem = values(40)
                            Me.AckAllEnbSeç.SelectedItem = values(41)
                            ' The length checks are cumulative: each newer optional field is read
                            ' only when the line is long enough to hold it. For example, a
                            ' 46-field line sets the text button and the first two tool strip
                            ' combos, but not the headers.
                            If values.Length >= 44 Then
                                Me.TextBSeç.SelectedItem = values(42)
                                Me.TextAlgSeç.SelectedItem = values(43)
                            End If

                            If values.Length >= 45 Then
                                Me.ToolStripComboBox1.SelectedItem = values(44)
                            End If
                            If values.Length >= 46 Then
                                Me.ToolStripComboBox2.SelectedItem = values(45)
                            End If
                            If values.Length >= 47 Then
                                Me.ToolStripComboBox3.SelectedItem = values(46)
                            End If
                            If values.Length >= 53 Then
                                Me.DataGridView1.Columns(0).HeaderText = values(47)
                                Me.DataGridView1.Columns(1).HeaderText = values(48)
                                Me.DataGridView1.Columns(2).HeaderText = values(49)
                                Me.DataGridView1.Columns(3).HeaderText = values(50)
                                Me.DataGridView1.Columns(4).HeaderText = values(51)
                                Me.DataGridView1.Columns(5).HeaderText = values(52)
                            End If
                            If values.Length >= 54 Then
                                Me.FontSizeCombo.SelectedItem = values(53)
                            End If
                            If values.Length >= 55 Then
                                Me.DataGridView1.Columns(6).HeaderText = values(54)
                            End If

                            ' A line of 73 or more fields carries the group and priority settings.
                            ' Fields 55 to 58 then override the values taken from fields 15, 16,
                            ' 26 and 27 above.
                            If values.Length >= 73 Then
                                Me.GroupBSeç.SelectedItem = values(55)
                                Me.PriorityBSeç.SelectedItem = values(56)
                                Me.GroupAlgSeç.SelectedItem = values(57)
                                Me.PriorityAlgSeç.SelectedItem = values(58)
                                ' If the stored text matches no item, SelectedIndex stays -1, and
                                ' the check after the loop falls back to the "All" entry.
                                Me.GroupCombo.Text = values(59)
                                Me.GroupCombo.SelectedItem = values(59)
                                Me.PriorityCombo.Text = values(60)
                                Me.PriorityCombo.SelectedItem = values(60)
                                Me.DataGridView1.Columns(7).Width = CInt(values(61))
                                Me.DataGridView1.Columns(8).Width = CInt(values(62))
                                Me.DataGridView1.Columns(9).Width = CInt(values(63))
                                Me.GroupSec.SelectedItem = values(64)
                                Me.PrioritySec.SelectedItem = values(65)
                                Me.OperatorMessageSec.SelectedItem = values(66)
                                Me.DataGridView1.Columns(7).HeaderText = values(67)
                                Me.DataGridView1.Columns(8).HeaderText = values(68)
                                Me.DataGridView1.Columns(9).HeaderText = values(69)
                                Me.GroupEnbSeç.SelectedItem = values(70)
                                Me.PriorityEnbSeç.SelectedItem = values(71)
                                Me.DtGridEnbSeç.SelectedItem = values(72)

                                ' Field 73 is the row limit used in TOP (...). Lines without it
                                ' get 1000.
                                If values.Length >= 74 Then Me.MaxRowCntCombo.SelectedItem = values(73) Else Me.MaxRowCntCombo.SelectedItem = "1000"
                            Else
                                ' Defaults for a layout line shorter than 73 fields, including
                                ' widths for grid columns 7 to 9.
                                Me.GroupBSeç.SelectedItem = "True"
                                Me.PriorityBSeç.SelectedItem = "True"
                                Me.GroupAlgSeç.SelectedItem = "Left"
                                Me.PriorityAlgSeç.SelectedItem = "Left"
                                Me.GroupCombo.SelectedItem = "All Group"
                                Me.PriorityCombo.SelectedItem = "All Priority"
                                Me.DataGridView1.Columns(7).Width = 80
                                Me.DataGridView1.Columns(8).Width = 60
                                Me.DataGridView1.Columns(9).Width = 120
                                ' These three are given the Boolean True, unlike the string "True"
                                ' used for the B selectors.
                                Me.GroupSec.SelectedItem = True
                                Me.PrioritySec.SelectedItem = True
                                Me.OperatorMessageSec.SelectedItem = True
                                Me.GroupEnbSeç.SelectedItem = "Pass.Level 0"
                                Me.PriorityEnbSeç.SelectedItem = "Pass.Level 0"

                                Me.DtGridEnbSeç.SelectedItem = "Pass.Level 0"

                                Me.MaxRowCntCombo.SelectedItem = "1000"

                            End If


                        Case 1 ' sql connetion ayar getir burda en son eklendi
                            ' A connection line with fewer than five fields also ends reading, so
                            ' no alarm lines are loaded.
                            If values.Length < 5 Then Exit Do
                            RemoteAckEnb = True
                            ServerName = values(0)
                            User = values(1)
                            Password = values(2)
                            TimeOut = values(3)
                            DbName = values(4)
                            ' ServerName may hold two servers joined by &. For example, "A&B"
                            ' gives a primary string with Server=A and an alternative with
                            ' Server=B. Without &, the alternative string is left as it was.
                            Dim servers() As String = Split(ServerName, "&")
                            SQLConnectionScript = "Server=" + servers(0) + ";uid=" + User + ";pwd=" + Password + ";database=" + DbName + ";Connection Timeout=" + TimeOut
                            If servers.Length > 1 Then
                                SQLConnectionScriptAlternative = "Server=" + servers(1) + ";uid=" + User + ";pwd=" + Password + ";database=" + DbName + ";Connection Timeout=" + TimeOut
                            End If

                            ' Starts the toggle in DoWork on the primary connection string.
                            SQLConnectionSelector = False
                        Case Else

                            ' An alarm line needs at least eight fields. A shorter one stops
                            ' reading, so later alarms are dropped.
                            If values.Length < 8 Then Exit Do
                            HelpText.Add(values(0))
                            Acklanmasın.Add(values(1))
                            ' The color fields are strings converted implicitly to integers for
                            ' Color.FromArgb. A non-numeric value throws into the Catch before the
                            ' arrays are built.
                            AlarmFColorList.Add(Color.FromArgb(values(2)))
                            AlarmBColorList.Add(Color.FromArgb(values(3)))
                            AckFColorList.Add(Color.FromArgb(values(4)))
                            AckBColorList.Add(Color.FromArgb(values(5)))
                            NormalFColorList.Add(Color.FromArgb(values(6)))
                            NormalBColorList.Add(Color.FromArgb(values(7)))
                    End Select

                    say = say + 1

                Loop

                myreader.Close()
                End Using
            End If


            ' Runs after the Try as well, so defaults also apply when the file was missing or
            ' reading stopped early.
            If FontSizeCombo.SelectedItem Is Nothing Then FontSizeCombo.SelectedItem = "8"
            ' A view placed and saved before any of these was chosen stores them empty: it gets
            ' the defaults of a shorter settings line, or its live query would ask for TOP ().
            If MaxRowCntCombo.SelectedItem Is Nothing Then MaxRowCntCombo.SelectedItem = "1000"
            ' SelectedIndex is -1 when nothing was loaded or the stored text matched no item.
            If GroupCombo.SelectedIndex = -1 Then GroupCombo.SelectedItem = "All Group"
            If PriorityCombo.SelectedIndex = -1 Then PriorityCombo.SelectedItem = "All Priority"

            ' The rename boxes mirror whatever headers are now in place, whether loaded or left
            ' unchanged.
            Me.RenameAlarmNo.Text = Me.DataGridView1.Columns(0).HeaderText
            Me.RenameMessage.Text = Me.DataGridView1.Columns(1).HeaderText
            Me.RenameValue.Text = Me.DataGridView1.Columns(2).HeaderText
            Me.RenameSetValue.Text = Me.DataGridView1.Columns(3).HeaderText
            Me.RenameStartTime.Text = Me.DataGridView1.Columns(4).HeaderText
            Me.RenameEndTime.Text = Me.DataGridView1.Columns(5).HeaderText
            Me.RenameAcknowledge.Text = Me.DataGridView1.Columns(6).HeaderText
            Me.RenameGroup.Text = Me.DataGridView1.Columns(7).HeaderText
            Me.RenamePriority.Text = Me.DataGridView1.Columns(8).HeaderText
            Me.RenameOperatorMessage.Text = Me.DataGridView1.Columns(9).HeaderText


            ' Every per-alarm array is sized from the alarm line count. With no alarm lines, ReDim
            ' to -1 yields empty arrays, and the loop below does not run.
            ReDim RemoteAck(Acklanmasın.Count - 1)
            ReDim AlarmFColor(Acklanmasın.Count - 1)
            ReDim AlarmBColor(Acklanmasın.Count - 1)
            ReDim AckFColor(Acklanmasın.Count - 1)
            ReDim AckBColor(Acklanmasın.Count - 1)
            ReDim NormalFColor(Acklanmasın.Count - 1)
            ReDim NormalBColor(Acklanmasın.Count - 1)
            ReDim AlarmHelpText(Acklanmasın.Count - 1)
            ReDim AlarmAckUserName(Me.RemoteAck.Length - 1)
            ReDim AlarmAckUserLevel(Me.RemoteAck.Length - 1)

            For i = 0 To Acklanmasın.Count - 1
                RemoteAck(i) = Acklanmasın.Item(i)
                AlarmFColor(i) = If(AlarmFColorList.Item(i) Is Nothing, Nothing, DirectCast(AlarmFColorList.Item(i), Color))
                AlarmBColor(i) = If(AlarmBColorList.Item(i) Is Nothing, Nothing, DirectCast(AlarmBColorList.Item(i), Color))
                AckFColor(i) = If(AckFColorList.Item(i) Is Nothing, Nothing, DirectCast(AckFColorList.Item(i), Color))
                AckBColor(i) = If(AckBColorList.Item(i) Is Nothing, Nothing, DirectCast(AckBColorList.Item(i), Color))
                NormalFColor(i) = If(NormalFColorList.Item(i) Is Nothing, Nothing, DirectCast(NormalFColorList.Item(i), Color))
                NormalBColor(i) = If(NormalBColorList.Item(i) Is Nothing, Nothing, DirectCast(NormalBColorList.Item(i), Color))
                AlarmHelpText(i) = HelpText.Item(i)
                ' An acknowledge entry starting with "False" carries segments separated by /. The
                ' first and last segments are skipped. For "False/User Name:op1/User Name:op2/User
                ' Level:3/", the names become "op1:op2:" and the level becomes "3". Only the text
                ' between the first and second colon of a segment is kept.
                If Me.RemoteAck(i).ToString.StartsWith("False") Then
                    Dim BOl() = Split(Me.RemoteAck(i), "/")
                    For j = 1 To BOl.Length - 2
                        Dim deneme() = Split(BOl(j), ":")
                        If BOl(j).StartsWith("User Name:") Then
                            Me.AlarmAckUserName(i) += deneme(1) & ":"
                        ElseIf BOl(j).StartsWith("User Level:") Then
                            Me.AlarmAckUserLevel(i) = deneme(1)

                        End If
                    Next
                End If

            Next

        Catch ex As Exception

        End Try
        ' In both branches Active is disabled, which RefreshListOfAlarm and RefreshFromScada treat
        ' as live mode. Only the non-property branch copies password_val into password_level.
        If Me.property_mode Then
            Me.Active.Enabled = False
            Me.GroupCombo.Enabled = True
            Me.PriorityCombo.Enabled = True
            Me.Acknowledge.Enabled = True
            Me.AcknowledgeAll.Enabled = True
        Else
            Me.Active.Enabled = False
            Me.password_level = password_val
        End If

        Me.Historical.Enabled = True
        Blok = False

    End Sub

    ''' <summary>
    ''' External refresh calls only take effect in live mode. While Active is enabled, they are
    ''' ignored.
    ''' </summary>
    Public Sub RefreshFromScada()
        If Active.Enabled = False Then
            Me.RefreshListOfAlarm()
        End If
    End Sub

    ''' <summary>
    ''' Builds the query for the current mode and filters and starts the worker. If the worker is
    ''' still busy, the request is dropped rather than queued. On Error Resume Next lets the method
    ''' continue past any failing statement.
    ''' </summary>
    Private Sub RefreshListOfAlarm()
        Dim ArgList As ArrayList
        Dim StSessTxt As String
        On Error Resume Next
        If Me.GetAlarmBackWork.IsBusy <> True Then

            ' Live mode selects alarms that are still running or not yet acknowledged. The grid is
            ' not cleared in this branch.
            If Me.Active.Enabled = False Then ' Active modda değilsek
                StSessTxt = "SELECT TOP (" & Me.MaxRowCntCombo.SelectedItem & ") [AlarmNo],[Message],[Value],[SetValue],[DateTime],[EndTime],[Acknowledge],[GroupNo],[PriorityNo],[OperatorMessage],[AckUserName],[LastValue] FROM AlarmTable WHERE ([EndTime] IS NULL OR [Acknowledge] IS NULL)"

                ' Index 0 of either combo means no filter on that field. Priority filters with <=
                ' and group with =, both against quoted values. For example, group 3 and priority
                ' 2 append " AND ([PriorityNo]<='2' AND [GroupNo]='3')".
                If (GroupCombo.SelectedIndex = 0) Then
                    If PriorityCombo.SelectedIndex = 0 Then
                    Else
                        StSessTxt &= " AND [PriorityNo]<='" & Me.PriorityCombo.SelectedIndex & "'"
                    End If
                Else
                    If PriorityCombo.SelectedIndex = 0 Then
                        StSessTxt &= " AND [GroupNo]='" & GroupCombo.SelectedIndex & "'"
                    Else
                        StSessTxt &= " AND ([PriorityNo]<='" & Me.PriorityCombo.SelectedIndex & "' AND [GroupNo]='" & GroupCombo.SelectedIndex & "')"
                    End If
                End If
                ' The query returns the newest rows first. DoWork inserts each row at the front of
                ' its list, so the result reaches the caller oldest first.
                StSessTxt += " ORDER BY [DateTime] DESC"
                ArgList = New ArrayList
                ArgList.Add(StSessTxt)
                Me.GetAlarmBackWork.RunWorkerAsync(ArgList)
            Else
                ' The historical branch starts from an empty grid and LastValue, and selects only
                ' alarms that have ended.
                Me.DataGridView1.Rows.Clear()
                Me.LastValue.Clear()
                Me.LastValue.TrimToSize()
                StSessTxt = "SELECT TOP (" & Me.MaxRowCntCombo.SelectedItem & ") [AlarmNo],[Message],[Value],[SetValue],[DateTime],[EndTime],[Acknowledge],[GroupNo],[PriorityNo],[OperatorMessage],[AckUserName],[LastValue] FROM AlarmTable WHERE [EndTime] IS NOT NULL"
                If (GroupCombo.SelectedIndex = 0) Then
                    If PriorityCombo.SelectedIndex = 0 Then
                    Else
                        StSessTxt &= " AND [PriorityNo]<='" & Me.PriorityCombo.SelectedIndex & "'"
                    End If
                Else
                    If PriorityCombo.SelectedIndex = 0 Then
                        StSessTxt &= " AND [GroupNo]='" & GroupCombo.SelectedIndex & "'"
                    Else
                        StSessTxt &= " AND ([PriorityNo]<='" & Me.PriorityCombo.SelectedIndex & "' AND [GroupNo]='" & GroupCombo.SelectedIndex & "')"
                    End If
                End If

                StSessTxt += " ORDER BY [DateTime] DESC"
                ArgList = New ArrayList
                ArgList.Add(StSessTxt)
                Me.GetAlarmBackWork.RunWorkerAsync(ArgList)

            End If

        End If

    End Sub

    ''' <summary>
    ''' While a query is running, a group change only requests cancellation and starts no new query,
    ''' so the new filter takes effect on the next refresh. Otherwise the grid is cleared and
    ''' reloaded at once.
    ''' </summary>
    Private Sub GroupCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupCombo.SelectedIndexChanged
        If Blok Then Exit Sub
        If Me.GetAlarmBackWork.IsBusy = True Then
            Me.GetAlarmBackWork.CancelAsync()
        Else
            Me.DataGridView1.Rows.Clear()
            Me.LastValue.Clear()
            Me.LastValue.TrimToSize()
            RefreshListOfAlarm()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same cancel-or-reload rule as the group combo.
    ''' </summary>
    Private Sub PriorityCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityCombo.SelectedIndexChanged
        If Blok Then Exit Sub

        If Me.GetAlarmBackWork.IsBusy = True Then
            Me.GetAlarmBackWork.CancelAsync()
        Else
            Me.DataGridView1.Rows.Clear()
            Me.LastValue.Clear()
            Me.LastValue.TrimToSize()
            RefreshListOfAlarm()
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. e.Argument is the ArrayList from RefreshListOfAlarm, with the
    ''' query text at index 0.
    ''' </summary>
    Private Sub GetAlarmBackWork_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles GetAlarmBackWork.DoWork
        On Error GoTo Hata
        Dim Args = e.Argument
        Dim StringSessiz As String = CStr(Args(0))
        Dim SatırSayName As ArrayList
        Dim datasayName As New ArrayList
        Dim DbLastValue As New ArrayList
        Dim connection As New SqlConnection
        ' The toggle flips on each attempt, and after a successful Open the saved value is
        ' restored. The worker therefore keeps using the server that last opened. A failed Open
        ' jumps to Hata with the flip kept, so the next call tries the other server.
        Dim selector = SQLConnectionSelector
        If Not SQLConnectionScriptAlternative = "" Then
            If SQLConnectionSelector Then
                connection.ConnectionString = SQLConnectionScriptAlternative
                SQLConnectionSelector = False
            Else
                connection.ConnectionString = SQLConnectionScript
                SQLConnectionSelector = True
            End If

        Else
            ' With no alternative string, every call uses the primary connection.
            connection.ConnectionString = SQLConnectionScript

        End If

        connection.Open()
        SQLConnectionSelector = selector
        Dim command As New SqlCommand(StringSessiz, connection)

        Dim read As SqlClient.SqlDataReader
        read = command.ExecuteReader
        ' Each row is copied into a 12-element array and inserted at index 0. Column 11 is also
        ' kept in DbLastValue at the same position as its row.
        If read.HasRows Then
            While read.Read = True
                Dim ss(11) As Object
                ss(0) = read.Item(0)
                ss(1) = read.Item(1)
                ss(2) = read.Item(2)
                ss(3) = read.Item(3)
                ss(4) = read.Item(4)
                ss(5) = read.Item(5)
                ss(6) = read.Item(6)
                ss(7) = read.Item(7)
                ss(8) = read.Item(8)
                ss(9) = read.Item(9)
                ss(10) = read.Item(10)
                ss(11) = read.Item(11)
                DbLastValue.Insert(0, read.Item(11))
                datasayName.Insert(0, ss)

            End While
        End If

        read.Close()
        connection.Close()

' Reached both after an error and after normal completion. Closing an already closed reader or
' connection does nothing. The result is always a two-item list of rows and last values, which may
' hold the rows read before an error.
Hata:
        If read IsNot Nothing Then read.Close()
        If connection IsNot Nothing Then connection.Close()
        SatırSayName = New ArrayList
        SatırSayName.Add(datasayName)
        SatırSayName.Add(DbLastValue)
        e.Result = SatırSayName
        ' When Cancel is set, the worker reports the run as cancelled, and its Result cannot then
        ' be read in the completed handler.
        If Me.GetAlarmBackWork.CancellationPending Then
            e.Cancel = True
        End If
    End Sub

End Class
