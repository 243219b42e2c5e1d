' Event handlers of the ControlPanel form for four settings areas: PDF logging, web access, a
' serial barcode reader and SMS/e-mail sending. Most handlers turn dependent controls on or off
' and, when a parent option is switched off, clear the values that belong to it. The barcode
' reader works as a chain: Button25 configures and opens SerialPort2, DataReceived only raises
' TimeOutSyc, the BarcodeReader timer counts ticks on PollSyc and then reads, trims and stores the
' data, and WakeUp sends a poll byte while nothing is pending. GSM sending goes ModemAc, then
' ModemKomut for each AT command, sharing ResponseData and ResponseErr, with GsmTimeOutTimer
' closing SerialPort1 once it sits idle. Mail goes out through SmtpClient with the settings typed
' on the form.
Imports System.IO.Ports
Imports System.Threading
Imports Microsoft.Office.Interop
Imports System.Text
Imports System.Net

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

#Region "Pdf Log"
    ''' <summary>
    ''' Unchecking also unchecks CheckBox6 and CheckBox9 before disabling them, so CheckBox9's own
    ''' handler runs and clears its combo and grid as well.
    ''' </summary>
    Private Sub UsePdf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsePdf.CheckedChanged
        If UsePdf.Checked = False Then
            TextBox20.Text = ""
            CheckBox6.Checked = False
            CheckBox9.Checked = False

            CheckBox6.Enabled = False
            CheckBox9.Enabled = False

            Button20.Enabled = False

        Else
            Button20.Enabled = True
            CheckBox6.Enabled = True
            CheckBox9.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The selection and rows are cleared before the controls are disabled, so no stale entries
    ''' remain once the option is switched off.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = False Then
            ComboBox16.SelectedIndex = -1
            DataGridView7.Rows.Clear()
            ComboBox16.Enabled = False
            DataGridView7.Enabled = False
        Else
            ComboBox16.Enabled = True
            DataGridView7.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each closing of the list with an item selected adds one new row, so picking the same item
    ''' twice gives two rows.
    ''' </summary>
    Private Sub ComboBox16_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.DropDownClosed
        If ComboBox16.SelectedIndex < 0 Then Exit Sub
        DataGridView7.Rows.Add(ComboBox16.SelectedItem)
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        ' If assigning the stored path raises an error, execution carries on and the dialog still
        ' opens.
        On Error Resume Next
        If TextBox20.Text <> "" Then FolderBrowserDialog2.SelectedPath = TextBox20.Text
        ' Only an OK result replaces the path; cancelling keeps the previous text.
        If FolderBrowserDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox20.Text = FolderBrowserDialog2.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' Forcing RadioButton5 on first runs its handler, which clears TextBox22 and disables
    ''' Button22. Unchecking CheckBox11 likewise empties DataGridView8 and ComboBox17 before
    ''' everything is disabled.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = False Then
            RadioButton5.Checked = True
            TextBox21.Text = ""
            CheckBox7.Checked = False
            CheckBox11.Checked = False
            RadioButton5.Enabled = False
            RadioButton6.Enabled = False
            Button21.Enabled = False
            CheckBox7.Enabled = False
            CheckBox11.Enabled = False
        Else
            RadioButton5.Enabled = True
            RadioButton6.Enabled = True
            Button21.Enabled = True
            CheckBox7.Enabled = True
            CheckBox11.Enabled = True
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        ' This runs on both checking and unchecking, so any change to RadioButton5 empties the
        ' chosen file path. The file picker is only available while RadioButton5 is off.
        TextBox22.Text = ""
        If RadioButton5.Checked = True Then
            Button22.Enabled = False
        Else
            Button22.Enabled = True
        End If
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        ' Same pattern as CheckBox9: clear the grid and selection, then disable both.
        If CheckBox11.Checked = False Then
            DataGridView8.Rows.Clear()
            ComboBox17.SelectedIndex = -1
            DataGridView8.Enabled = False
            ComboBox17.Enabled = False
        Else
            DataGridView8.Enabled = True
            ComboBox17.Enabled = True
        End If
    End Sub

    Private Sub ComboBox17_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox17.DropDownClosed
        ' Like ComboBox16, each closing with an item selected appends one row, with no check for
        ' duplicates.
        If ComboBox17.SelectedIndex < 0 Then Exit Sub
        DataGridView8.Rows.Add(ComboBox17.SelectedItem)
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        If OpenFileDialog3.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBox22.Text = OpenFileDialog3.FileName
        End If
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        ' Shares FolderBrowserDialog2 with Button20. The dialog starts from TextBox21's path, and
        ' errors while setting it are ignored.
        On Error Resume Next
        If TextBox21.Text <> "" Then FolderBrowserDialog2.SelectedPath = TextBox21.Text
        If FolderBrowserDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox21.Text = FolderBrowserDialog2.SelectedPath
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Whenever tab index 6 is opened, both combos are rebuilt from ComboBox15, the e-mail
        ' address list, so additions and removals made there show up. Clearing first prevents
        ' repeated items. Rows already in the grids are left untouched.
        If TabControl1.SelectedIndex = 6 Then

            ComboBox16.Items.Clear()
            ComboBox17.Items.Clear()

            For i = 0 To ComboBox15.Items.Count - 1
                ComboBox16.Items.Add(ComboBox15.Items(i))
                ComboBox17.Items.Add(ComboBox15.Items(i))
            Next
        End If
    End Sub

#End Region

#Region "Web Access"

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        ' Unchecking hides every web-access control and empties DataGridView9. It then sets
        ' HTTPSession.RuntimeKapandı and stops its tcpListener.
        If CheckBox12.Checked = False Then
            CheckBox18.Visible = False
            CheckBox17.Visible = False
            CheckBox15.Visible = False
            CheckBox14.Visible = False
            Label69.Visible = False
            Label70.Visible = False
            TextBox24.Visible = False
            TextBox1.Visible = False
            Label71.Visible = False
            Label101.Visible = False
            NumericUpDown12.Visible = False
            NumericUpDown13.Visible = False
            GroupBox18.Visible = False
            DataGridView9.Rows.Clear()
            ' From here to the end of the procedure, errors are skipped silently, including any
            ' raised while stopping the listener.
            On Error Resume Next
            HTTPSession.RuntimeKapandı = True
            HTTPSession.tcpListener.Stop()
        Else

            CheckBox18.Visible = True
            CheckBox17.Visible = True
            CheckBox15.Visible = True
            CheckBox14.Visible = True
            Label69.Visible = True
            Label70.Visible = True
            TextBox24.Visible = True
            TextBox1.Visible = True
            TextBox24.Text = "http://" + Dns.GetHostByName(Dns.GetHostName()).AddressList(0).ToString() + ":" & NumericUpDown12.Value
            Label71.Visible = True
            Label101.Visible = True
            NumericUpDown12.Visible = True
            NumericUpDown13.Visible = True
            GroupBox18.Visible = True
            On Error Resume Next
            ' RuntimeKapandı is reset to False before WebServer.Main is called. The unchecked
            ' branch sets it back to True.
            HTTPSession.RuntimeKapandı = False
            WebServer.Main()
        End If
    End Sub

    Private Sub CheckBox17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox17.CheckedChanged
        ' Label101 and TextBox1 can only be edited while CheckBox17 is checked.
        If CheckBox17.Checked = True Then
            Label101.Enabled = True
            TextBox1.Enabled = True
        Else
            Label101.Enabled = False
            TextBox1.Enabled = False
        End If
    End Sub

    Private Sub CheckBox15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox15.CheckedChanged
        ' Checking CheckBox15 only disables CheckBox18; it does not change CheckBox18's checked
        ' state.
        If CheckBox15.Checked = True Then
            CheckBox18.Enabled = False
        Else
            CheckBox18.Enabled = True
        End If
    End Sub

    Private Sub DataGridView9_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView9.CellClick

        ' Column 2 holds the allowed users, either "All Users" or names joined by commas. A click
        ' there opens UserSelectForWeb. Its DataGridView1 is filled with every user and its
        ' DataGridView2 with the users currently allowed.
        If e.ColumnIndex = 2 And e.RowIndex >= 0 Then


            UserSelectForWeb.DataGridView1.Rows.Clear()
            UserSelectForWeb.DataGridView2.Rows.Clear()

            ' An empty cell leaves both lists empty.
            If DataGridView9.Rows(e.RowIndex).Cells(e.ColumnIndex).Value <> "" Then
                If DataGridView9.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "All Users" Then
                    ' The loop stops one row before the end of DataGridView1, so that grid's last
                    ' row is never offered.
                    For i = 0 To DataGridView1.RowCount - 2
                        UserSelectForWeb.DataGridView1.Rows.Add(DataGridView1.Rows(i).Cells(0).Value)
                        UserSelectForWeb.DataGridView2.Rows.Add(DataGridView1.Rows(i).Cells(0).Value)
                    Next
                Else
                    ' The cell is split on commas; for example, "ann,bob" gives {"ann","bob"}. A
                    ' user is added to the right-hand list only when its name equals one of these
                    ' parts exactly.
                    Dim DIZI() As String = Split(DataGridView9.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, ",")

                    For i = 0 To DataGridView1.RowCount - 2
                        UserSelectForWeb.DataGridView1.Rows.Add(DataGridView1.Rows(i).Cells(0).Value)
                        If Array.IndexOf(DIZI, UserSelectForWeb.DataGridView1.Rows(UserSelectForWeb.DataGridView1.RowCount - 1).Cells(0).Value) > -1 Then
                            UserSelectForWeb.DataGridView2.Rows.Add(DataGridView1.Rows(i).Cells(0).Value)
                        End If
                    Next
                End If
            End If

            If UserSelectForWeb.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' A list is stored only when some users are chosen, but not all of them. Choosing
                ' none or all writes "All Users" instead.
                If UserSelectForWeb.DataGridView2.RowCount > 0 And UserSelectForWeb.DataGridView2.RowCount <> UserSelectForWeb.DataGridView1.RowCount Then

                    Dim UserList As String = ""

                    For j = 0 To UserSelectForWeb.DataGridView2.RowCount - 1
                        ' Each name gets a trailing comma, and Mid then drops the last one; for
                        ' example, "ann,bob," becomes "ann,bob".
                        UserList = UserList + UserSelectForWeb.DataGridView2.Rows(j).Cells(0).Value.ToString + ","
                    Next

                    UserList = Mid(UserList, 1, UserList.Length - 1)
                    DataGridView9.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = UserList

                    ' A restricted list requires CheckBox14. Declining the prompt puts "All Users"
                    ' back into the cell.
                    If CheckBox14.Checked = False Then
                        If MsgBox("You restrict users, You must set 'Password Protection'. Do you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            CheckBox14.Checked = True
                        Else
                            DataGridView9.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "All Users"
                        End If
                    End If
                Else
                    DataGridView9.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "All Users"
                End If
            End If


        End If

    End Sub

    Private Sub CheckBox14_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox14.MouseClick


        ' Checked already holds the new state when MouseClick runs, so False means the user has
        ' just cleared password protection, which is refused while any row restricts users.
        If CheckBox14.Checked = False Then
            For i = 0 To DataGridView9.RowCount - 1
                If DataGridView9.Rows(i).Cells(2).Value <> "All Users" Then
                    ' On Yes every row is reset to "All Users", so later iterations no longer
                    ' prompt. On No the box is checked again and the handler exits.
                    If MsgBox("You restrict users, you must enable all users. Do you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        For j = 0 To DataGridView9.RowCount - 1
                            DataGridView9.Rows(j).Cells(2).Value = "All Users"
                        Next
                    Else
                        CheckBox14.Checked = True
                        Exit Sub
                    End If
                End If
            Next
        End If

    End Sub


    Private Sub NumericUpDown12_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown12.ValueChanged
        ' Rebuilds the URL in the same way as CheckBox12 whenever the port changes.
        TextBox24.Text = "http://" + Dns.GetHostByName(Dns.GetHostName()).AddressList(0).ToString() + ":" & NumericUpDown12.Value
    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Dim i As Integer

        ' A screen must be chosen, and the same screen may appear in only one row.
        If ComboBox18.SelectedIndex < 0 Then
            MsgBox("First of all you must select screen")
            Exit Sub
        End If

        For i = 0 To DataGridView9.RowCount - 1
            If DataGridView9.Rows(i).Cells(0).Value = ComboBox18.SelectedItem Then
                MsgBox("You have already selected this screen")
                Exit Sub
            End If
        Next

        Dim EnAz1Char As String = ComboBox18.SelectedItem.ToString

        ' Every character is tested on its own against IsValidURL's character class. For example,
        ' "Main Screen" is refused because of its space: MatchString trims the space to an empty
        ' string, which does not match.
        For j = 1 To EnAz1Char.Length
            If IsValidURL(Mid(EnAz1Char, j, 1)) = False Then
                MsgBox("This screen name is not supported for url. Possible charecters are 'A-Z 0-9 and /~*?.,;:-%=_$s&'@!)(+'")
                Exit Sub
            End If
        Next

        ' The first row is appended. After that, the new row goes in at the index of the first row
        ' that has a selected row or cell. If nothing is selected, the loop ends with i equal to
        ' RowCount, so Insert adds the row at the end. New rows default to "Home & Each Page" and
        ' "All Users".
        If DataGridView9.RowCount = 0 Then
            DataGridView9.Rows.Add(ComboBox18.SelectedItem, "Home & Each Page", "All Users")
        Else

            For i = 0 To DataGridView9.RowCount - 1
                If DataGridView9.Rows(i).Selected = True Or DataGridView9.Rows(i).Cells(0).Selected = True Or DataGridView9.Rows(i).Cells(1).Selected = True Or DataGridView9.Rows(i).Cells(2).Selected = True Then
                    Exit For
                End If
            Next

            DataGridView9.Rows.Insert(i, ComboBox18.SelectedItem, "Home & Each Page", "All Users")

        End If

    End Sub

    Function MatchString(ByVal str As String, ByVal regexstr As String) As Boolean
        ' IsMatch looks for a match anywhere in the trimmed text, so a longer string passes if it
        ' contains a single allowed character. That is why Button24 passes one character at a
        ' time.
        str = str.Trim()
        Dim reg As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex(regexstr)
        Return reg.IsMatch(str)
    End Function

    Function IsValidURL(ByVal strURL As String) As Boolean
        Dim regexstr As String = "[0-9a-zA-Z_/~*?.,;:%=_$s&'@!)(+-]"
        Return MatchString(strURL, regexstr)
    End Function

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        ' HelpLanguages is set to 1 each time RadioButton7's checked state changes.
        AnaSayfa.HelpLanguages = 1
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        ' HelpLanguages is set to 2 each time RadioButton8's checked state changes.
        AnaSayfa.HelpLanguages = 2
    End Sub
#End Region

#Region "Barcode"


    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        'Button for Open Port
        Try
            SerialPort2.PortName = ComboBox22.Text
            ' Text that cannot be converted to a number raises an error, which is shown by the
            ' Catch below. Parity and handshake texts must match exactly, or the earlier setting
            ' stays.
            SerialPort2.BaudRate = ComboBox21.Text
            If ComboBox20.Text = "Even" Then SerialPort2.Parity = IO.Ports.Parity.Even
            If ComboBox20.Text = "Mark" Then SerialPort2.Parity = IO.Ports.Parity.Mark
            If ComboBox20.Text = "None" Then SerialPort2.Parity = IO.Ports.Parity.None
            If ComboBox20.Text = "Odd" Then SerialPort2.Parity = IO.Ports.Parity.Odd
            If ComboBox20.Text = "Space" Then SerialPort2.Parity = IO.Ports.Parity.Space
            ' The number is converted to the StopBits enum: 1 gives One and 2 gives Two. A value
            ' of 0 maps to None, which SerialPort rejects with an error.
            SerialPort2.StopBits = Convert.ToInt32(NumericUpDown15.Value)
            SerialPort2.DataBits = Convert.ToInt32(NumericUpDown14.Value)
            If ComboBox19.Text = "None" Then SerialPort2.Handshake = System.IO.Ports.Handshake.None
            If ComboBox19.Text = "XOnXOff" Then SerialPort2.Handshake = System.IO.Ports.Handshake.XOnXOff
            If ComboBox19.Text = "RequestToSend" Then SerialPort2.Handshake = System.IO.Ports.Handshake.RequestToSend
            If ComboBox19.Text = "ReqToSend XOnXOff" Then SerialPort2.Handshake = System.IO.Ports.Handshake.RequestToSendXOnXOff

            ' Default is set first, so encoding text that matches none of the names below still
            ' leaves a defined encoding.
            SerialPort2.Encoding = System.Text.Encoding.Default
            If ComboBox23.Text = "ASCII" Then SerialPort2.Encoding = System.Text.Encoding.ASCII
            If ComboBox23.Text = "Default" Then SerialPort2.Encoding = System.Text.Encoding.Default
            If ComboBox23.Text = "BigEndianUnicode" Then SerialPort2.Encoding = System.Text.Encoding.BigEndianUnicode
            If ComboBox23.Text = "Unicode" Then SerialPort2.Encoding = System.Text.Encoding.Unicode
            If ComboBox23.Text = "UTF32" Then SerialPort2.Encoding = System.Text.Encoding.UTF32
            If ComboBox23.Text = "UTF8" Then SerialPort2.Encoding = System.Text.Encoding.UTF8

            SerialPort2.Open()

            ' With polling on, one character whose code is NumericUpDown18's value is sent
            ' straight after opening. WakeUp repeats it every NumericUpDown16 seconds; a 0 is
            ' replaced by 600, which gives 600000 ms.
            If CheckBox10.Checked = True Then
                If NumericUpDown16.Value = 0 Then NumericUpDown16.Value = 600
                SerialPort2.Write(Chr(Convert.ToInt32(NumericUpDown18.Value)))
                WakeUp.Enabled = True
                WakeUp.Interval = Convert.ToInt32(NumericUpDown16.Value * 1000)
            End If
            ' The flag is cleared so the timer waits for a fresh DataReceived before reading
            ' anything.
            TimeOutSyc = False
            TextBox23.Text = ""
            ' The port settings, template choice and Open button are locked while the reader runs.
            BarcodeReader.Enabled = True
            Button26.Enabled = True
            Button25.Enabled = False
            BarcodeReaderTempCombo.Enabled = False
            GroupBox19.Enabled = False
            GroupBox20.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        'Button For Close Port
        Try
            ' The timers are stopped before Close, so neither touches the port after it has
            ' closed.
            GroupBox19.Enabled = True
            GroupBox20.Enabled = True
            BarcodeReaderTempCombo.Enabled = True
            Button26.Enabled = False
            Button25.Enabled = True
            BarcodeReader.Enabled = False
            WakeUp.Enabled = False
            SerialPort2.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BarcodeReader_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarcodeReader.Tick
        'Timer For reading port
        On Error GoTo hata
        ' DataReceived only raises TimeOutSyc. Reading waits for four ticks after that, so the
        ' rest of a barcode can arrive; if the interval were 100 ms, that would be about 400 ms.
        If TimeOutSyc = True Then
            PollSyc = PollSyc + 1
            If PollSyc >= 4 Then
                TimeOutSyc = False
                PollSyc = 0


                '***READ***
                Dim DATA_ALL As String = SerialPort2.ReadExisting()

                ' Nothing to read ends the tick, with the flag already cleared.
                If DATA_ALL = "" Then Exit Sub

                Dim DATA_DATA As String
                ' When an end character code is set, only the text before its first occurrence is
                ' kept; for example, code 13 and "12345" followed by CR gives "12345". If that
                ' code never appears, nothing is shown and DATA_DATA stays unset.
                If NumericUpDown17.Value > 0 Then
                    For i = 1 To DATA_ALL.Length
                        If NumericUpDown17.Value = Asc(Mid(DATA_ALL, i, 1)) Then
                            DATA_DATA = Mid(DATA_ALL, 1, i - 1)
                            TextBox23.Text = TextBox23.Text + DATA_DATA + vbNewLine
                            Exit For
                        End If
                    Next
                Else
                    TextBox23.Text = TextBox23.Text + DATA_ALL + vbNewLine
                    DATA_DATA = DATA_ALL
                End If
                

                ' Without a real tag chosen, the data is only shown in TextBox23.
                If BarcodeTag.Text = "" Then Exit Sub
                If BarcodeTag.Text = "NotSet" Then Exit Sub

                ' Every Tag_Creator row whose column 1 equals the tag gets the data in column 3,
                ' but only when Tag_Creator.integer_kontrol returns True for column 2 and the
                ' data.
                For k = 0 To Tag_Creator.DataGridView1.RowCount - 1
                    If BarcodeTag.Text = Tag_Creator.DataGridView1.Rows(k).Cells(1).Value Then
                        If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(k).Cells(2).Value, DATA_DATA) = True Then
                            Tag_Creator.DataGridView1.Rows(k).Cells(3).Value = DATA_DATA
                        End If
                    End If
                Next

            End If
        End If

' Any error in the tick jumps here and is dropped without a message.
hata:
    End Sub

    Private Sub WakeUp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WakeUp.Tick
        ' The poll byte is sent only while no received data is waiting to be read.
        If TimeOutSyc = False Then
            SerialPort2.Write(Chr(Convert.ToInt32(NumericUpDown18.Value)))
        End If
    End Sub

    Private Sub SerialPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort2.DataReceived
        ' SerialPort raises this event on a worker thread. It only sets the flag, and the UI timer
        ' does the reading.
        TimeOutSyc = True
    End Sub

    Private Sub BarcodeReaderTempCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BarcodeReaderTempCombo.SelectedIndexChanged
        Dim i As Integer
        ' Grid rows hold the template name in column 0, the settings joined by ";" in column 1,
        ' and the tag in column 2.
        For i = 0 To BarcodeReaderGrid.RowCount - 1
            If BarcodeReaderGrid.Rows(i).Cells(0).Value = BarcodeReaderTempCombo.SelectedItem Then Exit For
        Next
        ' When no row matches, the loop leaves i equal to RowCount, and the handler exits.
        If i > BarcodeReaderGrid.RowCount - 1 Then Exit Sub

        Dim DIZI() As String = Split(BarcodeReaderGrid.Rows(i).Cells(1).Value, ";")

        ' At least 11 fields are required, in the order below; for example,
        ' "COM1;9600;None;None;8;1;ASCII;13;True;1;600". Field 8 must convert to Boolean, and
        ' fields 4, 5, 7, 9 and 10 must convert to numbers.
        If DIZI.Length < 11 Then Exit Sub

        ComboBox22.Text = DIZI(0) 'Comport
        ComboBox21.Text = DIZI(1) 'Baudrate
        ComboBox20.Text = DIZI(2) 'Parity
        ComboBox19.Text = DIZI(3) 'Handshake
        NumericUpDown14.Value = DIZI(4) 'Databit
        NumericUpDown15.Value = DIZI(5) 'StopBits
        ComboBox23.Text = DIZI(6) 'Encoding
        NumericUpDown17.Value = DIZI(7) 'Reading End Ascii
        CheckBox10.Checked = DIZI(8) 'Use Polling
        NumericUpDown18.Value = DIZI(9) 'Polling Sequence Address
        NumericUpDown16.Value = DIZI(10) 'Sleep and wake up
        BarcodeTag.SelectedItem = BarcodeReaderGrid.Rows(i).Cells(2).Value

        ToolStripButton3.Enabled = True

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        'Delete Template Button
        Try
            Dim i As Integer
            ' Only the first grid row with the selected name is removed, followed by the combo
            ' entry. Clearing the selection then disables the delete button again.
            If BarcodeReaderTempCombo.SelectedIndex = -1 Then
                MsgBox("Template not select")
                Exit Sub
            End If
            For i = 0 To BarcodeReaderGrid.RowCount - 1
                If BarcodeReaderGrid.Rows(i).Cells(0).Value = BarcodeReaderTempCombo.SelectedItem Then
                    BarcodeReaderGrid.Rows.Remove(BarcodeReaderGrid.Rows(i))
                    Exit For
                End If
            Next

            BarcodeReaderTempCombo.Items.Remove(BarcodeReaderTempCombo.SelectedItem)
            BarcodeReaderTempCombo.SelectedIndex = -1
            ToolStripButton3.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        'Add New Template
        Template_.Kime = "BarcodeReader"
        ' Selecting the new name raises SelectedIndexChanged before anything is saved. With no
        ' grid row for that name yet, it exits early and the current settings stay on screen for
        ' BarcodeReaderTempSave to store.
        If Template_.ShowDialog() = Windows.Forms.DialogResult.OK Then
            BarcodeReaderTempCombo.Items.Add(Template_.TextBox1.Text)
            BarcodeReaderTempCombo.SelectedItem = Template_.TextBox1.Text
            BarcodeReaderTempSave(Template_.TextBox1.Text)
        End If
    End Sub


#End Region

#Region "Sms And E-mail"

    Private Sub GsmRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GsmRadio.CheckedChanged, GsmScriptRadio.CheckedChanged
        ' Both radio buttons share this handler. The modem settings can only be edited in GsmRadio
        ' mode, and leaving it closes any open modem port.
        GroupBox7.Enabled = GsmRadio.Checked
        Button29.Enabled = GsmScriptRadio.Checked
        If Not GsmRadio.Checked AndAlso SerialPort1.IsOpen Then SerialPort1.Close()
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        TextBox12.Enabled = CheckBox4.Checked
    End Sub

    ''' <summary>
    ''' Opens SerialPort1 with the modem settings (port, baud, parity, handshake, data and stop bits);
    ''' GsmTimeOutTimer closes it again when it stays unused.
    ''' </summary>
    Private Sub ModemAc()
        ' The idle timer is stopped so it cannot close the port in the middle of a command; it
        ' restarts at the end. Settings are applied only while the port is closed, so changes take
        ' effect after the timer has closed it.
        GsmTimeOutTimer.Stop()
        If Not SerialPort1.IsOpen Then
            SerialPort1.PortName = ComboBox13.Text
            SerialPort1.BaudRate = Val(ComboBox12.Text)
            ' An empty parity or handshake is treated as "None". The "ReqToSend XOnXOff" label is
            ' renamed to the enum name before parsing, and any other unknown text makes Enum.Parse
            ' raise an error.
            SerialPort1.Parity = [Enum].Parse(GetType(Parity), IIf(ComboBox11.Text = "", "None", ComboBox11.Text))
            SerialPort1.Handshake = [Enum].Parse(GetType(Handshake), Replace(IIf(ComboBox9.Text = "", "None", ComboBox9.Text), "ReqToSend XOnXOff", "RequestToSendXOnXOff"))
            SerialPort1.DataBits = NumericUpDown8.Value
            SerialPort1.StopBits = NumericUpDown9.Value
            SerialPort1.Open()
        End If
        GsmTimeOutTimer.Start()
    End Sub

    ''' <summary>
    ''' Sends an AT command and collects the answer in ResponseData until it holds bekle (True) or
    ''' ERROR, or GsmTimeOutTimer's interval passes; ResponseErr then tells why.
    ''' </summary>
    Private Function ModemKomut(ByVal komut As String, ByVal bekle As String) As Boolean
        ' Both buffers are cleared so that leftover output from an earlier command cannot satisfy
        ' this wait.
        ResponseData = ""
        ResponseErr = ""
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(komut)
        ' The deadline reuses GsmTimeOutTimer's interval. Input is polled every 20 ms, and the
        ' expected text is checked before ERROR, so a reply containing both counts as success.
        Dim son As Date = Now.AddMilliseconds(GsmTimeOutTimer.Interval)
        Do
            ResponseData &= SerialPort1.ReadExisting()
            If ResponseData.Contains(bekle) Then Return True
            If ResponseData.Contains("ERROR") Then
                ResponseErr = ResponseData
                Return False
            End If
            Thread.Sleep(20)
        Loop While Now < son
        ResponseErr = "Time out"
        Return False
    End Function

    ''' <summary>
    ''' Sends one SMS through the GSM modem (text mode; the message centre number first when
    ''' CheckBox4 asks for it). False with ResponseErr set when the modem refuses or is silent.
    ''' </summary>
    Friend Function SmsGonder(ByVal Numara As String, ByVal Mesaj As String) As Boolean
        ' The commands run in order, and the first failure returns False, leaving ResponseErr from
        ' ModemKomut.
        Try
            ModemAc()
            If Not ModemKomut("AT" & vbCr, "OK") Then Return False
            ' AT+CMGF=1 selects text mode. AT+CMGS then waits for the ">" prompt, and the message
            ' is ended with Ctrl+Z (Chr 26), as text-mode AT sending requires.
            If Not ModemKomut("AT+CMGF=1" & vbCr, "OK") Then Return False
            If CheckBox4.Checked AndAlso Not ModemKomut("AT+CSCA=""" & TextBox12.Text & """" & vbCr, "OK") Then Return False
            If Not ModemKomut("AT+CMGS=""" & Numara & """" & vbCr, ">") Then Return False
            Return ModemKomut(Mesaj & Chr(26), "OK")
        Catch ex As Exception
            ResponseErr = ex.Message
            Return False
        Finally
            ' Finally restarts the idle timer even when ModemAc or a write raised an error partway
            ' through.
            GsmTimeOutTimer.Start()
        End Try
    End Function

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            ' Sends a bare AT command and reports the reply, or the error, in TextBox5.
            ModemAc()
            If ModemKomut("AT" & vbCr, "OK") Then
                TextBox5.Text = "Connected"
            Else
                TextBox5.Text = "Not Connected: " & ResponseErr
            End If
        Catch ex As Exception
            TextBox5.Text = "Not Connected: " & ex.Message
        End Try
    End Sub

    Private Sub GsmTimeOutTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GsmTimeOutTimer.Tick
        ' Runs once per idle period: stopping the timer keeps the tick from repeating until
        ' ModemAc starts it again.
        GsmTimeOutTimer.Stop()
        If SerialPort1.IsOpen Then SerialPort1.Close()
    End Sub

    ''' <summary>
    ''' Send: a test SMS of TextBox10 to TextBox11.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' An empty number sends nothing and shows no message.
        If TextBox11.Text = "" Then Exit Sub
        If SmsGonder(TextBox11.Text, TextBox10.Text) Then
            MsgBox("Sms was sent")
        Else
            MsgBox("Sms cannot send: " & ResponseErr)
        End If
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Numbers are stored trimmed, and blank or already listed numbers are ignored.
        If TextBox11.Text.Trim = "" Or ComboBox14.Items.Contains(TextBox11.Text.Trim) Then Exit Sub
        ComboBox14.Items.Add(TextBox11.Text.Trim)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' The combo text is cleared even when nothing was selected.
        If ComboBox14.SelectedIndex > -1 Then ComboBox14.Items.RemoveAt(ComboBox14.SelectedIndex)
        ComboBox14.Text = ""
    End Sub

    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
        If ComboBox14.SelectedIndex > -1 Then TextBox11.Text = ComboBox14.SelectedItem
    End Sub

    ''' <summary>
    ''' Where a phone number or mail address is used by a Sms / E-mail function ("Sms/tags\number:0").
    ''' </summary>
    Private Sub AliciKullananlar(ByVal metod As String, ByVal alici As String)
        ' Sources are column 20 of each AnaSayfa.DataGridView2 row, the Tag of ScheduleGrid column
        ' 4, and alarm columns 10 and 12 joined by Chr(2). Each value may hold several function
        ' strings separated by Chr(2).
        Dim liste As New ArrayList
        Dim kaynaklar As New List(Of KeyValuePair(Of String, String))
        For i = 0 To AnaSayfa.DataGridView2.RowCount - 1
            kaynaklar.Add(New KeyValuePair(Of String, String)(AnaSayfa.DataGridView2.Rows(i).Cells(0).Value & " / " & AnaSayfa.DataGridView2.Rows(i).Cells(1).Value, CStr(AnaSayfa.DataGridView2.Rows(i).Cells(20).Value)))
        Next
        For i = 0 To ScheduleGrid.RowCount - 1
            kaynaklar.Add(New KeyValuePair(Of String, String)("Schedule / Line " & i, CStr(ScheduleGrid.Rows(i).Cells(4).Tag)))
        Next
        For i = 0 To Alarm.AlarmGrid.RowCount - 1
            kaynaklar.Add(New KeyValuePair(Of String, String)("Alarm / Line " & i, Alarm.AlarmGrid.Rows(i).Cells(10).Value & Chr(2) & Alarm.AlarmGrid.Rows(i).Cells(12).Value))
        Next
        For Each k As KeyValuePair(Of String, String) In kaynaklar
            For Each f As String In Split(k.Value, Chr(2))
                ' Each function string is split at its first "/" only. Its last backslash part is
                ' then cut at ":". For example, "Sms/tags\5551234:0" with metod "Sms" yields
                ' "5551234", which is compared with alici.
                Dim p() As String = Split(f, "/", 2)
                If p(0) = metod AndAlso p.Length > 1 Then
                    Dim a() As String = Split(p(1), "\")
                    ' Each source label is listed at most once, however many of its functions
                    ' match.
                    If Split(a(a.Length - 1), ":")(0) = alici And Not liste.Contains(k.Key) Then liste.Add(k.Key)
                End If
            Next
        Next
        If liste.Count = 0 Then
            MsgBox(alici & " is not used.")
        Else
            MsgBox(alici & " is used by:" & vbNewLine & String.Join(vbNewLine, liste.ToArray(GetType(String))))
        End If
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Looks up the number currently in ComboBox14 among the Sms functions.
        AliciKullananlar("Sms", ComboBox14.Text)
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Looks up the address currently in ComboBox15 among the E-mail functions.
        AliciKullananlar("E-mail", ComboBox15.Text)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' Addresses are stored trimmed, and blank or already listed addresses are ignored.
        ' ComboBox15 is also the list copied into ComboBox16 and ComboBox17.
        If TextBox18.Text.Trim = "" Or ComboBox15.Items.Contains(TextBox18.Text.Trim) Then Exit Sub
        ComboBox15.Items.Add(TextBox18.Text.Trim)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' As with the numbers, the combo text is cleared even when nothing was selected.
        If ComboBox15.SelectedIndex > -1 Then ComboBox15.Items.RemoveAt(ComboBox15.SelectedIndex)
        ComboBox15.Text = ""
    End Sub

    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
        If ComboBox15.SelectedIndex > -1 Then TextBox18.Text = ComboBox15.SelectedItem
    End Sub

    ''' <summary>
    ''' Sends a mail through the SMTP server of the e-mail setup (server, port, SSL, user and
    ''' password), from TextBox19, as the runtime's E-mail function sends. False with ResponseErr set
    ''' when the server refuses it.
    ''' </summary>
    Friend Function MailGonder(ByVal Kime As String, ByVal Konu As String, ByVal Ileti As String) As Boolean
        Try
            ' The sender is TextBox19. The host is TextBox15 and the port NumericUpDown10.
            ' NetworkCredential takes TextBox14 as the user name and TextBox13 as the password.
            ' Errors from a malformed address or from the server end up in ResponseErr.
            Dim message As New Mail.MailMessage(TextBox19.Text, Kime, Konu, Ileti)
            Dim smtp As New Mail.SmtpClient(TextBox15.Text, CInt(NumericUpDown10.Value))
            smtp.EnableSsl = CheckBox5.Checked
            smtp.Credentials = New NetworkCredential(TextBox14.Text, TextBox13.Text)
            smtp.Send(message)
            Return True
        Catch ex As Exception
            ResponseErr = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Send: a test mail (To TextBox18, Subject TextBox17, text TextBox16).
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        ' Uses the same path as runtime mail. A failure shows the error text saved in ResponseErr.
        If MailGonder(TextBox18.Text, TextBox17.Text, TextBox16.Text) Then
            MsgBox("E-mail was sent")
        Else
            MsgBox("E-mail cannot send: " & ResponseErr)
        End If
    End Sub

#End Region

End Class
