' Compares each table of a remote SQL Server database with the local one by earliest and latest
' DateTime, largest LastValue and column list, and can copy missing remote rows into the local
' tables. VerifyDatabase packs two connection strings, both database names, a mode and a
' millisecond tolerance into a list for a BackgroundWorker, then waits on the progress dialog
' until the completion handler closes it. The worker builds a DataGridView with one row per table
' name found on either side. It reports each table through the shared SqlTableName field and
' colours rows green when the two sides agree, salmon otherwise. The red_sql_* helpers each open
' their own connection for a single query, while UstDataAl and AltDataAl bulk copy newer or older
' remote rows; the Get All button reuses the grid left in VerifyResultGrBox and ends by running
' VerifyDatabase in mode 1.
Imports System.Data.SqlClient

Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' tip 0 only compares; any other value lets the worker copy rows (u &gt; 0), and only 1 also
    ''' shows a message box on a column mismatch.
    ''' </summary>
    Friend Sub VerifyDatabase(ByVal tip As Integer)
        Dim rem_connstr, loc_connstr As String

        Cursor.Current = Cursors.WaitCursor
        ' The group box stays empty until the completion handler adds the new grid, so the Get All
        ' button can only find a grid from a completed verify.
        VerifyResultGrBox.Controls.Clear()
        rem_connstr = "Server=" + RedPartDtSrvName.Text + ";uid=" + RedPartDtSrvUser.Text + ";pwd=" + RedPartDtSrvPass.Text + ";database=" + RedPartDtName.Text + ";Connection Timeout=" + CType(RedPartDtSrvTmOutNm.Value, String)
        loc_connstr = "Server=" + TextBox6.Text + ";uid=" + TextBox8.Text + ";pwd=" + TextBox7.Text + ";database=" + ComboBox10.Text + ";Connection Timeout=" + CType(SQLTimout.Value, String)

        ' DoWork reads this list by position: remote string, local string, remote database name,
        ' local database name, mode, tolerance in milliseconds.
        Dim Conn_Str_Array As New ArrayList

        Conn_Str_Array.Add(rem_connstr)
        Conn_Str_Array.Add(loc_connstr)
        Conn_Str_Array.Add(RedPartDtName.Text)
        Conn_Str_Array.Add(ComboBox10.Text)
        Conn_Str_Array.Add(tip)
        Conn_Str_Array.Add(NumericUpDown4.Value)


        Dim Verify_BackWorker As New System.ComponentModel.BackgroundWorker
        Verify_BackWorker.WorkerSupportsCancellation = True
        AddHandler Verify_BackWorker.DoWork, AddressOf Verify_BackWorker_DoWork
        AddHandler Verify_BackWorker.RunWorkerCompleted, AddressOf Verify_BackWorker_RunWorkerCompleted
        AddHandler Verify_BackWorker.ProgressChanged, AddressOf Verify_BackWorker_ProgressChanged
        Verify_BackWorker.WorkerReportsProgress = True
        ' The worker is started before the modal ShowDialog below, because ShowDialog blocks this
        ' method until RunWorkerCompleted closes prog_form.
        Verify_BackWorker.RunWorkerAsync(Conn_Str_Array)

        If tip = 0 Then
            ProgFormYap("Please wait while database verify.")
            ' InfoStr is kept so ProgressChanged can put the current table name after the same
            ' message.
            InfoStr = "Please wait while database verify."
        ElseIf tip = 1 Then
            ProgFormYap("Please wait while database synchronize from remote.")
            InfoStr = "Please wait while database synchronize from remote."
        Else
            ProgFormYap("Please wait while database synchronize from redundant partner.")
            InfoStr = "Please wait while database synchronize from redundant partner."
        End If

        If prog_form.ShowDialog() = DialogResult.OK Then

        End If
    End Sub

    Private Sub Verify_BackWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim msg_int, loop_int, u As Integer
        Dim lastval_miktar As ULong
        Dim u_Str, l_Str, rem_TblNameStrChk, rem_DBNm, rem_Cn_Str, loc_Cn_Str As String

        Dim Return_Arr As New ArrayList
        On Error GoTo err_

        ' Return_Arr gets the mode first, so a finished run returns three items and a failed run
        ' returns only this one, which is how the completion handler tells them apart.
        rem_Cn_Str = e.Argument(0)
        loc_Cn_Str = e.Argument(1)
        rem_DBNm = e.Argument(2)
        rem_TblNameStrChk = e.Argument(3)
        u = e.Argument(4)
        Return_Arr.Add(u)
        ' lastval_miktar is the tolerance from NumericUpDown4, added to or subtracted from
        ' timestamps in milliseconds before they are compared.
        lastval_miktar = e.Argument(5)
        ' Cell layout used by index below: 0 name; 1 to 4 remote earliest DateTime, latest
        ' DateTime, largest LastValue, column list; 5 to 8 the same for local.
        Dim Red_Dgw = New DataGridView()
        Red_Dgw.Dock = DockStyle.Fill
        Red_Dgw.AllowUserToAddRows = False
        Red_Dgw.AllowUserToDeleteRows = False
        Red_Dgw.Columns.Add("col_1", "Table Name")
        Red_Dgw.Columns.Add("col_2", "Rem.Min.Time")
        Red_Dgw.Columns.Add("col_3", "Rem.Max.Time")
        Red_Dgw.Columns.Add("col_4", "Rem.RowCount")
        Dim Red_Dg_CmbColumn As New DataGridViewComboBoxColumn()
        Red_Dg_CmbColumn.Name = "col_5"
        Red_Dg_CmbColumn.HeaderText = "Rem.Col.Collection"
        Red_Dgw.Columns.Add(Red_Dg_CmbColumn)
        Dim rem_sqlConn As New SqlConnection
        rem_sqlConn.ConnectionString = rem_Cn_Str
        rem_sqlConn.Open()
        ' The database name is bracket-quoted with any ] doubled, so it is read as a single
        ' identifier.
        u_Str = "select  TABLE_CATALOG, TABLE_NAME from [" + Replace(rem_DBNm, "]", "]]") + "].INFORMATION_SCHEMA.TABLES"
        Dim rem_cmd As New SqlCommand(u_Str, rem_sqlConn)
        Dim rem_dr As SqlDataReader = rem_cmd.ExecuteReader()
        While rem_dr.Read()
            ' Each table costs four more connections, and the values are stored as the text the
            ' helpers return; an empty table shows the current time.
            Red_Dgw.Rows.Add(rem_dr(1).ToString(), red_sql_min_time(rem_dr(1).ToString(), rem_Cn_Str), red_sql_max_time(rem_dr(1).ToString(), rem_Cn_Str), red_sql_max_lastvalue(rem_dr(1).ToString(), rem_Cn_Str))
            Dim CmbCol2 As ComboBox = red_sql_column_getir(rem_dr(1).ToString(), rem_Cn_Str)
            Dim alInt(CmbCol2.Items.Count - 1) As String
            CmbCol2.Items.CopyTo(alInt, 0)
            Dim CmbColumn2 As DataGridViewComboBoxCell = Red_Dgw.Rows(Red_Dgw.RowCount - 1).Cells(4)
            ' The summary "Total: N Columns." is both the first item and the selected value. The
            ' later check compares only these strings, so two tables with the same column count
            ' but different names or types count as matching.
            CmbColumn2.Items.Add("Total: " & alInt.Length & " Columns.")
            CmbColumn2.Items.AddRange(alInt)
            Red_Dgw.Rows(Red_Dgw.RowCount - 1).Cells(4).Value = "Total: " & alInt.Length & " Columns."
        End While
        rem_dr.Close()
        rem_sqlConn.Close()

        Red_Dgw.Columns.Add("col_6", "Loc.Min.Time")
        Red_Dgw.Columns.Add("col_7", "Loc.Max.Max")
        Red_Dgw.Columns.Add("col_8", "Loc.RowCount")
        Dim Red_Dg_CmbColumn2 As New DataGridViewComboBoxColumn()
        Red_Dg_CmbColumn2.Name = "col_9"
        Red_Dg_CmbColumn2.HeaderText = "Loc.Col.Collection"
        Red_Dgw.Columns.Add(Red_Dg_CmbColumn2)
        Dim loc_sqlConn As New SqlConnection
        loc_sqlConn.ConnectionString = loc_Cn_Str
        loc_sqlConn.Open()
        ' rem_TblNameStrChk holds argument 3, which is the local database name from ComboBox10.
        l_Str = "select  TABLE_CATALOG, TABLE_NAME from [" + Replace(rem_TblNameStrChk, "]", "]]") + "].INFORMATION_SCHEMA.TABLES"
        Dim loc_cmd As New SqlCommand(l_Str, loc_sqlConn)
        Dim loc_dr As SqlDataReader = loc_cmd.ExecuteReader()
        While loc_dr.Read()
            ' Linear search by exact name. A match fills the local cells and the GoTo skips the
            ' append. Example: remote A,B and local B,C give rows A (remote only), B (both) and C
            ' (local only).
            For i As Integer = 0 To Red_Dgw.RowCount - 1
                If Red_Dgw.Rows(i).Cells(0).Value = loc_dr(1).ToString() Then
                    Red_Dgw.Rows(i).Cells(5).Value = red_sql_min_time(loc_dr(1).ToString(), loc_Cn_Str)
                    Red_Dgw.Rows(i).Cells(6).Value = red_sql_max_time(loc_dr(1).ToString(), loc_Cn_Str)
                    Red_Dgw.Rows(i).Cells(7).Value = red_sql_max_lastvalue(loc_dr(1).ToString(), loc_Cn_Str)
                    Dim CmbCol2 As ComboBox = red_sql_column_getir(loc_dr(1).ToString(), loc_Cn_Str)
                    Dim alInt(CmbCol2.Items.Count - 1) As String
                    CmbCol2.Items.CopyTo(alInt, 0)
                    Dim CmbColumn2 As DataGridViewComboBoxCell = Red_Dgw.Rows(i).Cells(8)
                    CmbColumn2.Items.Add("Total: " & alInt.Length & " Columns.")
                    CmbColumn2.Items.AddRange(alInt)
                    Red_Dgw.Rows(i).Cells(8).Value = "Total: " & alInt.Length & " Columns."
                    GoTo Continue_Dong
                End If
            Next
            ' A local-only table gets empty remote cells, so its column summaries differ and the
            ' loop below treats it as a schema mismatch; a remote-only table likewise has no value
            ' in cell 8.
            Red_Dgw.Rows.Add(loc_dr(1).ToString(), "", "", "", "", red_sql_min_time(loc_dr(1).ToString(), loc_Cn_Str), red_sql_max_time(loc_dr(1).ToString(), loc_Cn_Str), red_sql_max_lastvalue(loc_dr(1).ToString(), loc_Cn_Str))
            Dim CmbCol As ComboBox = red_sql_column_getir(loc_dr(1).ToString(), loc_Cn_Str)
            Dim AlInt2((CmbCol.Items.Count - 1)) As String
            CmbCol.Items.CopyTo(AlInt2, 0)
            Dim CmbColumn As DataGridViewComboBoxCell = Red_Dgw.Rows(Red_Dgw.RowCount - 1).Cells(8)
            CmbColumn.Items.Add("Total: " & AlInt2.Length & " Columns.")
            CmbColumn.Items.AddRange(AlInt2)
            Red_Dgw.Rows(Red_Dgw.RowCount - 1).Cells(8).Value = "Total: " & AlInt2.Length & " Columns."
Continue_Dong:
        End While
        loc_dr.Close()
        loc_sqlConn.Close()

        For i As Integer = 0 To Red_Dgw.RowCount - 1
            ' Inside this loop, an error (for example a time cell that cannot convert to Date)
            ' jumps to cont_for, so the row is left uncoloured and the next row starts.
            On Error GoTo cont_for
            SqlTableName = Red_Dgw.Rows(i).Cells(0).Value
            loop_int = 0
            ' SqlTableName must be set first, because ProgressChanged shows this field and ignores
            ' the progress value.
            sender.ReportProgress(0)

            If Red_Dgw.Rows(i).Cells(4).Value = Red_Dgw.Rows(i).Cells(8).Value Then
                Dim rem_lastval As Date = Red_Dgw.Rows(i).Cells(1).Value
                rem_lastval = rem_lastval.AddMilliseconds(lastval_miktar)
                ' If the remote table starts no earlier than the local one, allowing for the
                ' tolerance, only the newer end needs checking. Otherwise remote holds older rows
                ' that are missing locally.
                If rem_lastval >= Red_Dgw.Rows(i).Cells(5).Value Then
VerifyDB_Loop_Eski_Kaydet:
                    Dim lok_lastval As Date = Red_Dgw.Rows(i).Cells(6).Value
                    lok_lastval = lok_lastval.AddMilliseconds(lastval_miktar)
                    ' Example with a tolerance of 1000 ms: a local latest time of 11:00:00 gives
                    ' 11:00:01, and a remote latest time of 12:00:00 is not less, so rows newer
                    ' than 11:00:01 are copied. A local latest time of 11:59:59.5 gives 12:00:00.5
                    ' instead, and the row turns green.
                    If Red_Dgw.Rows(i).Cells(2).Value < lok_lastval Then
                        Red_Dgw.Rows(i).DefaultCellStyle.BackColor = Color.LightGreen
                        GoTo cont_for
                    Else
                        If u > 0 Then
                            ' The returned local latest time replaces cell 6 and the label re-runs
                            ' the comparison. In mode 0 nothing is copied and control drops to the
                            ' salmon colouring.
                            Red_Dgw.Rows(i).Cells(6).Value = UstDataAl(loc_Cn_Str, rem_Cn_Str, Red_Dgw.Rows(i).Cells(0).Value, lok_lastval)
                            ' loop_int is reset for each row, so every row gets up to 10
                            ' passes of its own.
                            loop_int += 1
                            ' After 10 passes that still leave the local side behind, the row
                            ' falls through to salmon.
                            If loop_int < 10 Then
                                GoTo VerifyDB_Loop_Eski_Kaydet
                            End If
                        End If
                    End If
                Else
                    If u > 0 Then
                        ' The cutoff is the local earliest time minus the tolerance. AltDataAl
                        ' returns the local latest time into cell 6 and leaves cell 5 unchanged,
                        ' and the jump then checks the newer end, so one row can be filled at both
                        ' ends.
                        Dim lok_lastval As Date = Red_Dgw.Rows(i).Cells(5).Value
                        lok_lastval = lok_lastval.AddMilliseconds((lastval_miktar) * (-1))
                        Red_Dgw.Rows(i).Cells(6).Value = AltDataAl(loc_Cn_Str, rem_Cn_Str, Red_Dgw.Rows(i).Cells(0).Value, lok_lastval)
                        GoTo VerifyDB_Loop_Eski_Kaydet
                    End If
                End If
            Else
                ' Once set to 2, msg_int stays there, because the step below only raises it from
                ' 0.
                msg_int = 2
                If u = 1 Then
                    MsgBox("Remote & Local database column schema different! Synchronize impossible. Please equal two project.")
                End If
            End If

            ' msg_int is 0 when every row is green, 1 when some are salmon and 2 on a column
            ' mismatch; the completion handler shows the grid only below 2.
            If msg_int = 0 Then
                msg_int = 1
            End If
            Red_Dgw.Rows(i).DefaultCellStyle.BackColor = Color.Salmon
cont_for:
        Next
        Cursor.Current = Cursors.Default

        On Error GoTo err_
        ' The full result is mode, msg_int and grid, in that order.
        Return_Arr.Add(msg_int)
        Return_Arr.Add(Red_Dgw)
        e.Result = Return_Arr
        Exit Sub
err_:
        ' These variables are declared at procedure scope, so they are still Nothing if the
        ' failure came before they were created.
        If rem_dr IsNot Nothing Then rem_dr.Close()
        If rem_sqlConn IsNot Nothing Then rem_sqlConn.Close()
        If loc_dr IsNot Nothing Then loc_dr.Close()
        If loc_sqlConn IsNot Nothing Then loc_sqlConn.Close()
        Cursor.Current = Cursors.Default
        MessageBox.Show(Err.Description, "Verify Not Completed.")
        e.Result = Return_Arr
    End Sub

    Private Sub Verify_BackWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' The first control of prog_form gets the message plus the table name the worker last
        ' stored.
        prog_form.Controls(0).Text = InfoStr + " Table Name: " + SqlTableName
    End Sub

    ''' <summary>
    ''' Returns the local table's latest DateTime as text after copying remote rows newer than
    ''' date_time.
    ''' </summary>
    Public Function UstDataAl(ByVal ConnStr_Loc As String, ByVal ConnStr_Rem As String, ByVal TableName As String, ByVal date_time As Date)
        ' A failing step is skipped and the local latest time is still returned, so a failed copy
        ' shows an unchanged value and the caller tries again up to its limit.
        On Error Resume Next

        Dim CmdQuery2 As String
        Dim rem_sqlConn2 As New SqlConnection
        rem_sqlConn2.ConnectionString = ConnStr_Rem
        rem_sqlConn2.Open()
        Dim loc_sqlConn As New SqlConnection
        loc_sqlConn.ConnectionString = ConnStr_Loc
        loc_sqlConn.Open()
        CmdQuery2 = "SELECT * FROM [" + Replace(TableName, "]", "]]") + "] WHERE DateTime > @lastval"
        Dim cmd2 As New SqlCommand(CmdQuery2, rem_sqlConn2)
        cmd2.Parameters.AddWithValue("@lastval", date_time)
        Dim rem_dr2 As SqlDataReader = cmd2.ExecuteReader()
        If rem_dr2.HasRows Then
            ' With no column mappings, SqlBulkCopy matches columns by ordinal, so both tables need
            ' the same column order; the check in DoWork compares only the column count.
            Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(loc_sqlConn)
                bulkCopy.BatchSize = 10000
                bulkCopy.BulkCopyTimeout = 30
                bulkCopy.DestinationTableName = TableName
                bulkCopy.WriteToServer(rem_dr2)
            End Using
        End If
        rem_dr2.Close()
        loc_sqlConn.Close()
        rem_sqlConn2.Close()
        Return red_sql_max_time(TableName, ConnStr_Loc)
    End Function

    ''' <summary>
    ''' Mirror of UstDataAl for remote rows strictly older than date_time; it also returns the local
    ''' latest time.
    ''' </summary>
    Public Function AltDataAl(ByVal ConnStr_Loc As String, ByVal ConnStr_Rem As String, ByVal TableName As String, ByVal date_time As Date)
        On Error Resume Next

        Dim CmdQuery2 As String
        Dim rem_sqlConn2 As New SqlConnection
        rem_sqlConn2.ConnectionString = ConnStr_Rem
        rem_sqlConn2.Open()
        Dim loc_sqlConn As New SqlConnection
        loc_sqlConn.ConnectionString = ConnStr_Loc
        loc_sqlConn.Open()
        CmdQuery2 = "SELECT * FROM [" + Replace(TableName, "]", "]]") + "] WHERE DateTime < @lastval"
        Dim cmd2 As New SqlCommand(CmdQuery2, rem_sqlConn2)
        cmd2.Parameters.AddWithValue("@lastval", date_time)
        Dim rem_dr2 As SqlDataReader = cmd2.ExecuteReader()
        If rem_dr2.HasRows Then
            Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(loc_sqlConn)
                bulkCopy.BatchSize = 10000
                bulkCopy.BulkCopyTimeout = 30
                bulkCopy.DestinationTableName = TableName
                bulkCopy.WriteToServer(rem_dr2)
            End Using
        End If
        rem_dr2.Close()
        loc_sqlConn.Close()
        rem_sqlConn2.Close()
        Return red_sql_max_time(TableName, ConnStr_Loc)
    End Function

    Private Sub Verify_BackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error Resume Next
        Cursor.Current = Cursors.Default

        Dim msgInt As Integer
        Dim Red_Dgw As DataGridView
        ' With only one item in Result, this read fails and Resume Next leaves msgInt at 0. The
        ' count check below keeps that case from showing a grid.
        msgInt = e.Result(1)

        If e.Result.Count > 2 Then
            ' The button is enabled even after a mismatch; its click handler checks the columns
            ' again.
            RedPartDtGetAllBt.Enabled = True
            If msgInt < 2 Then
                Red_Dgw = e.Result(2)
                Red_Dgw.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                Red_Dgw.AutoResizeColumns()

                prog_form.Visible = False
                prog_form.Close()
                VerifyResultGrBox.Controls.Add(Red_Dgw)

            Else
                prog_form.Visible = False
                prog_form.Close()
            End If
        Else
            prog_form.Visible = False
            prog_form.Close()
        End If

        ' Runs whatever the outcome of the worker.
        LastValueDoldur(True)
    End Sub

    ''' <summary>
    ''' Returns the earliest DateTime as text. A NULL from an empty table converts to "" and is
    ''' replaced by the current time, as is any error. Example: an empty local table reads as
    ''' starting now, so the worker copies every remote row older than now minus the tolerance.
    ''' </summary>
    Public Function red_sql_min_time(ByVal TableName As String, ByVal ConnStr As String)
        On Error GoTo err_
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = ConnStr
        sqlConn.Open()
        Dim cmdquery = "SELECT min(DateTime) FROM [" + Replace(TableName, "]", "]]") + "]"
        Dim cmd As New SqlCommand(cmdquery, sqlConn)
        Dim gelen_data As String
        gelen_data = cmd.ExecuteScalar.ToString()
        If gelen_data = "" Then
            gelen_data = Now.ToString
        End If
        sqlConn.Close()
        Return (gelen_data)
err_:
        If sqlConn IsNot Nothing Then sqlConn.Close()
        Return (Now.ToString())
    End Function

    ''' <summary>
    ''' Same as red_sql_min_time for the latest DateTime, with the same current-time fallback.
    ''' </summary>
    Public Function red_sql_max_time(ByVal TableName As String, ByVal ConnStr As String)
        On Error GoTo err_
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = ConnStr
        sqlConn.Open()
        Dim cmdquery = "SELECT Max(DateTime) FROM [" + Replace(TableName, "]", "]]") + "]"
        Dim cmd As New SqlCommand(cmdquery, sqlConn)
        Dim gelen_data As String
        gelen_data = cmd.ExecuteScalar.ToString()
        If gelen_data = "" Then
            gelen_data = Now.ToString
        End If
        sqlConn.Close()
        Return (gelen_data)
err_:
        If sqlConn IsNot Nothing Then sqlConn.Close()
        Return (Now.ToString())
    End Function

    ''' <summary>
    ''' Returns the largest LastValue as text (0 for an empty table), which the grid shows under its
    ''' RowCount header; an error returns the integer 0.
    ''' </summary>
    Public Function red_sql_max_lastvalue(ByVal TableName As String, ByVal ConnStr As String)
        On Error GoTo err_
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = ConnStr
        sqlConn.Open()
        Dim cmdquery = "SELECT ISNULL(MAX(LastValue),0) FROM [" + Replace(TableName, "]", "]]") + "]"
        Dim cmd As New SqlCommand(cmdquery, sqlConn)
        Dim gelen_data As String
        gelen_data = cmd.ExecuteScalar.ToString()
        sqlConn.Close()
        Return (gelen_data)
err_:
        If sqlConn IsNot Nothing Then sqlConn.Close()
        Return (0)
    End Function

    ''' <summary>
    ''' The ComboBox serves only as an item list of "name (type)" entries. INFORMATION_SCHEMA here
    ''' is the connection's own database, filtered by table name only, so same-named tables in other
    ''' schemas are merged.
    ''' </summary>
    Public Function red_sql_column_getir(ByVal TableName As String, ByVal ConnStr As String)

        On Error GoTo err_
        Dim liste As New ComboBox
        Dim sqlConn As New SqlConnection
        sqlConn.ConnectionString = ConnStr
        sqlConn.Open()
        Dim cmdquery = "SELECT column_name 'Column Name', data_type 'Data Type' FROM INFORMATION_SCHEMA.COLUMNS WHERE table_name = @table_name"
        Dim cmd As New SqlCommand(cmdquery, sqlConn)
        cmd.Parameters.AddWithValue("@table_name", If(TableName, ""))
        Dim sqlReader As SqlDataReader = cmd.ExecuteReader()
        While sqlReader.Read()
            liste.Items.Add(sqlReader(0).ToString() + " (" + sqlReader(1).ToString() + ")")
        End While
        sqlReader.Close()
        sqlConn.Close()
' There is no Return before this label, so the success path also runs these lines; both paths
' return the list, which may be partial after an error.
err_:
        If sqlReader IsNot Nothing Then sqlReader.Close()
        If sqlConn IsNot Nothing Then sqlConn.Close()
        Return (liste)
    End Function

    Private Sub RedPartDtGetAllBt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedPartDtGetAllBt.Click
        Dim answer As Microsoft.VisualBasic.MsgBoxResult

        answer = MsgBox("Are you sure? All local data will lost.", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.No Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim rem_connstr, loc_connstr As String
        On Error GoTo err_
        Dim Red_Dgw As New DataGridView()
        Dim i As Integer
        Dim kontrol As Boolean
        ' The last control wins, and kontrol is set if the box holds any control at all; only the
        ' completion handler adds a grid here.
        For Each element As Control In VerifyResultGrBox.Controls
            Red_Dgw = element
            kontrol = True
        Next

        If kontrol <> True Then
            MsgBox("First off all run 'Verify Database' function.")
            Exit Sub
        End If

        For i = 0 To Red_Dgw.RowCount - 1
            ' Tables found on only one side also fail here, since one of their summaries is empty.
            If Red_Dgw.Rows(i).Cells(4).Value <> Red_Dgw.Rows(i).Cells(8).Value Then
                MsgBox("Remote & Local database column schema different! Get data function impossible. Please equal two project & database.")
                Exit Sub
            End If
        Next

        rem_connstr = "Server=" + RedPartDtSrvName.Text + ";uid=" + RedPartDtSrvUser.Text + ";pwd=" + RedPartDtSrvPass.Text + ";database=" + RedPartDtName.Text + ";Connection Timeout=" + CType(RedPartDtSrvTmOutNm.Value, String)
        loc_connstr = "Server=" + TextBox6.Text + ";uid=" + TextBox8.Text + ";pwd=" + TextBox7.Text + ";database=" + ComboBox10.Text + ";Connection Timeout=" + CType(SQLTimout.Value, String)

        Dim Conn_Str_Array As New ArrayList

        Conn_Str_Array.Add(rem_connstr)
        Conn_Str_Array.Add(loc_connstr)
        ' The clone worker receives remote string, local string, grid and remote timeout, in that
        ' order.
        Conn_Str_Array.Add(Red_Dgw)
        Conn_Str_Array.Add(RedPartDtSrvTmOutNm.Value)

        Dim Clone_BackWorker As New System.ComponentModel.BackgroundWorker
        Clone_BackWorker.WorkerSupportsCancellation = True
        AddHandler Clone_BackWorker.DoWork, AddressOf Clone_BackWorker_DoWork
        AddHandler Clone_BackWorker.RunWorkerCompleted, AddressOf Clone_BackWorker_RunWorkerCompleted
        AddHandler Clone_BackWorker.ProgressChanged, AddressOf Clone_BackWorker_ProgressChanged
        Clone_BackWorker.WorkerReportsProgress = True
        Clone_BackWorker.RunWorkerAsync(Conn_Str_Array)

        ProgFormYap("Please wait while clone database from remote.")

        If prog_form.ShowDialog() = DialogResult.OK Then

        End If

        ' A mode 1 verify runs afterward, rebuilding the grid and copying any rows that are still
        ' missing.
        VerifyDatabase(1)

        Exit Sub
err_:
        MessageBox.Show(Err.Description, "DralaLio cannot get the data from the remote database")
    End Sub

End Class
