' Runs SQL Server maintenance from this form: it creates, shrinks and drops databases, creates and
' empties tables, and converts tables to a bigint identity LastValue key. Most helpers build their
' own connection string from TextBox6 (server), TextBox8 and TextBox7 (login), ComboBox10
' (database) and SQLTimout, then open and close the connection. SqlTableDataGrid is the shared
' state: sql_table_getir fills it with table names. LastValueDoldur then copies each row into
' AnaSayfa's three LastValue arrays, index-aligned with the grid rows, and creates AlarmTable and
' EventTable when they are missing. Identifiers are spliced in through QuoteName because DDL
' cannot take parameters, while names used in WHERE clauses are sent as parameters.
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SqlCommandBuilder brackets the name and doubles any closing bracket, so "My]Tab" becomes
    ''' "[My]]Tab]" and cannot end the identifier early.
    ''' </summary>
    Private Shared Function QuoteName(ByVal name As String) As String
        Return New SqlClient.SqlCommandBuilder().QuoteIdentifier(name)
    End Function

    ''' <summary>
    ''' Replaces the table's primary key with a new bigint identity column named LastValue, using a
    ''' caller-owned open connection. The steps must run in this order: drop the old key, add the
    ''' identity under a temporary name, drop the old LastValue, then rename. The temporary name
    ''' avoids a clash with the existing LastValue column.
    ''' </summary>
    Public Sub SQL_SetIdentityColumnByTable(ByVal SQL_cn As SqlClient.SqlConnection, ByVal TableName As String)
        Dim SQL_co As SqlClient.SqlCommand
        Dim QuotedTable As String = QuoteName(TableName)

        'SetAlterColumn Other PrimeryKey
        Dim SQLstr As String
        SQLstr = "DECLARE @SQL NVARCHAR(4000) "
        ' The key constraint's name is not known to the client, so the batch reads it from
        ' sysobjects (xtype 'PK') and splices it into the DROP text with REPLACE. If the table has
        ' no primary key, the lookup is NULL and REPLACE makes @SQL NULL.
        SQLstr += "SET @SQL = 'ALTER TABLE dbo.' + QUOTENAME(@TableName) + ' DROP CONSTRAINT |ConstraintName| ' "
        SQLstr += "SET @SQL = REPLACE(@SQL, '|ConstraintName|', QUOTENAME((SELECT name FROM sysobjects WHERE xtype = 'PK' AND "
        SQLstr += "parent_obj = OBJECT_ID(QUOTENAME(@TableName))))) "
        SQLstr += "EXEC (@SQL) "
        ' This is in the same batch as the DROP, because a table can hold only one primary key.
        ' Identity(1, 1) numbers the existing rows from 1 upward.
        SQLstr += "Alter Table " & QuotedTable & " "
        SQLstr += "Add LastValue1x1x1x BigInt Identity(1, 1) PRIMARY KEY"

        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.Parameters.AddWithValue("@TableName", TableName)
        SQL_co.ExecuteNonQuery()


        ' The old column can only go after the new key exists under its temporary name.
        SQLstr = "Alter Table " & QuotedTable & " Drop Column LastValue" & vbNewLine
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        ' sp_rename takes the object as "[Table].LastValue1x1x1x", so the table part is already
        ' bracketed by QuoteName before it is passed as a parameter.
        SQLstr = "Exec sp_rename @objname, 'LastValue', 'Column'" & vbNewLine
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.Parameters.AddWithValue("@objname", QuotedTable & ".LastValue1x1x1x")
        SQL_co.ExecuteNonQuery()

    End Sub


    ''' <summary>
    ''' Converts every listed table to the LastValue identity layout, unless any identity column
    ''' already exists anywhere in the database. In that case it returns without changing anything.
    ''' Errors close the connection and show the full exception text.
    ''' </summary>
    Friend Sub SQL_SetIdentityColumn()
        Dim SQL_cn As New SqlClient.SqlConnection
        Try
            Dim SQL_co As SqlClient.SqlCommand
            Dim sayac As Integer
            SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
            SQL_cn.Open()
            Dim tableName As String
            ' The query returns the first identity column name found in the database, not a table
            ' name; only whether a row came back matters.
            Dim SQLstr As String = "select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where COLUMNPROPERTY(object_id(TABLE_SCHEMA+'.'+TABLE_NAME), COLUMN_NAME, 'IsIdentity') = 1"
            SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
            tableName = SQL_co.ExecuteScalar()
            ' With no identity column, ExecuteScalar returns Nothing, which VB compares equal to
            ' "", so the conversion loop runs.
            If tableName <> "" Then
                SQL_cn.Close()
                Exit Sub
            End If
            For sayac = 0 To SqlTableDataGrid.RowCount - 1
                ' Rows painted Salmon are skipped; all other rows pass their cell 0 table name to
                ' SQL_SetIdentityColumnByTable on the shared connection.
                If SqlTableDataGrid.Rows(sayac).DefaultCellStyle.BackColor <> Color.Salmon Then
                    SQL_SetIdentityColumnByTable(SQL_cn, SqlTableDataGrid.Rows(sayac).Cells(0).Value)
                End If
            Next
            SQL_cn.Close()
        Catch ex As Exception
            SQL_cn.Close()
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resizes AnaSayfa.LastValue, LastValueMinimum and LastValueTableName to the grid row count,
    ''' so index i always matches grid row i. Returns False when a required table cannot be created,
    ''' otherwise True.
    ''' </summary>
    Friend Function LastValueDoldur(ByVal tip As Boolean)
        '--------------LastValue SQL------------------------------------------------
        Dim sayac As Integer
        Dim TabloOlustu As Boolean
        ' With zero rows, ReDim to -1 gives empty arrays and the loop below does not run.
        ReDim AnaSayfa.LastValue(SqlTableDataGrid.Rows.Count - 1)
        ReDim AnaSayfa.LastValueMinimum(SqlTableDataGrid.Rows.Count - 1)
        ReDim AnaSayfa.LastValueTableName(SqlTableDataGrid.Rows.Count - 1)

        For sayac = 0 To SqlTableDataGrid.Rows.Count - 1
            AnaSayfa.LastValueTableName(sayac) = SqlTableDataGrid.Rows(sayac).Cells(0).Value.ToString
            If tip = True Then
                AnaSayfa.LastValue(sayac) = sql_row_cnt_getir_table(AnaSayfa.LastValueTableName(sayac))
                AnaSayfa.LastValueMinimum(sayac) = sql_LastValue_min_getir(AnaSayfa.LastValueTableName(sayac))
                ' With tip True, LastValue holds the table's highest LastValue and the cell shows
                ' the span from the smallest. For example, keys 101 to 250 show 149.
                SqlTableDataGrid.Rows(sayac).Cells(1).Value = AnaSayfa.LastValue(sayac) - AnaSayfa.LastValueMinimum(sayac)

            Else
                ' With tip False, the server is not queried; the counter is taken back from the
                ' text already in cell 1.
                AnaSayfa.LastValue(sayac) = SqlTableDataGrid.Rows(sayac).Cells(1).Value.ToString
            End If

        Next
        '------------------Alarm Table Create----------------
        If Array.IndexOf(AnaSayfa.LastValueTableName, "AlarmTable") = -1 Then
            ' Array.IndexOf matches the name exactly, case included, so a table listed as
            ' "alarmtable" does not count and a create is attempted.
            If CreateAlarmTable() = False Then
                MessageBox.Show("You must create manual or create new database.", "AlarmTable can not create!")
                MdiParent = AnaSayfa
                Visible = True
                ' On failure the panel is brought back on tab 1 so the connection settings can be
                ' changed.
                TabControl1.SelectedIndex = 1
                Return False
            Else
                TabloOlustu = True
            End If
        End If

        '------------------Event Table Create----------------
        If Array.IndexOf(AnaSayfa.LastValueTableName, "EventTable") = -1 Then
            If CreateEventTable() = False Then
                MessageBox.Show("You must create manual or create new database.", "EventTable can not create!")
                Visible = True
                TabControl1.SelectedIndex = 1
                Return False
            Else
                TabloOlustu = True
            End If
        End If

        ' Re-listing runs LastValueDoldur(True) again, so the arrays include the new tables. On
        ' that pass both names are found, so the nesting stops after one level.
        If TabloOlustu Then
            sql_table_getir(True)
        End If

        Return True

    End Function

    ''' <summary>
    ''' The project's SQL settings, database and table list live in this form as long as the program:
    ''' closing the panel only hides it.
    ''' </summary>
    Private Sub ControlPanel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is cancelled; application exit, shutdown and other reasons close the
        ' form normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ''' <summary>
    ''' Returns the highest LastValue of the table as a string, not a row count. Any error, such as
    ''' a table without a LastValue column, yields "0".
    ''' </summary>
    Friend Function sql_row_cnt_getir_table(ByVal TableName As String)
        On Error GoTo hataver
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand

        Dim kayitsayisi As String
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        ' ISNULL turns the NULL MAX of an empty table into 0.
        Dim SQLstr As String = "SELECT ISNULL(MAX(LastValue),0) FROM " & QuoteName(TableName)
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)

        kayitsayisi = SQL_co.ExecuteScalar.ToString
        SQL_cn.Close()
        Return kayitsayisi
' The normal path returns before this label, so it runs only after an error.
hataver:
        SQL_cn.Close()
        Return "0"
    End Function

    ''' <summary>
    ''' Returns the smallest LastValue; ascending order with Top 1 picks it. An empty table gives
    ''' Nothing rather than "0", and errors give "0".
    ''' </summary>
    Friend Function sql_LastValue_min_getir(ByVal TableName As String)
        On Error GoTo hataver
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand

        Dim kayitsayisi As String
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        Dim SQLstr As String = "SELECT Top 1 [LastValue] FROM " & QuoteName(TableName) & " ORDER BY [LastValue]"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)

        kayitsayisi = SQL_co.ExecuteScalar
        SQL_cn.Close()
        Return kayitsayisi
hataver:
        SQL_cn.Close()
        Return "0"
    End Function

    ''' <summary>
    ''' Returns the earliest DateTime of the table as text, or the current time when there is none.
    ''' </summary>
    Public Function sql_LastValue_min_Time_getir(ByVal TableName As String)
        On Error GoTo hataver
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand

        Dim kayitsayisi As String
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        Dim SQLstr As String = "SELECT min(DateTime) FROM " & QuoteName(TableName)
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)

        kayitsayisi = SQL_co.ExecuteScalar.ToString
        ' MIN over an empty table is DBNull, whose ToString is "", so the current time stands in.
        If kayitsayisi = "" Then kayitsayisi = Now.ToString
        SQL_cn.Close()
        Return kayitsayisi
hataver:
        SQL_cn.Close()
        ' On error this returns Now as a Date, not as the string the success path returns.
        Return Now
    End Function

    ''' <summary>
    ''' Collects the table's columns as "name/type" items, such as "DateTime/datetime", in an
    ''' unshown ComboBox used only as a list holder. It reads from the report connection settings.
    ''' </summary>
    Friend Function sql_column_getir_rapor(ByVal TableName As String)
        On Error GoTo hataver
        Dim kolon As New ComboBox
        Dim SQLreader As SqlClient.SqlDataReader
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQLms As SqlClient.SqlCommand

        ' This is the only helper that connects through the Report_ server, login and database
        ' controls instead of TextBox6, TextBox8, TextBox7 and ComboBox10.
        SQL_cn.ConnectionString = "Server=" & Report_ServerName.Text & ";uid=" & Report_Accunt.Text & ";pwd=" & Report_Password.Text & ";database=" & Report_Databaselistesi.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        ' table_name is matched in every schema, so same-named tables in different schemas
        ' contribute all their columns.
        Dim SQLstr As String = "SELECT column_name,DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS WHERE table_name = @TableName"
        SQLms = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQLms.Parameters.AddWithValue("@TableName", TableName)
        SQLreader = SQLms.ExecuteReader
        While SQLreader.Read
            kolon.Items.Add(SQLreader.Item(0).ToString & "/" & SQLreader.Item(1).ToString)
        End While
        SQLreader.Close()
        SQL_cn.Close()
' Success also falls into this label. Closing an already closed reader or connection does nothing,
' and after an error the items read so far are still returned.
hataver:
        If SQLreader IsNot Nothing Then SQLreader.Close()
        SQL_cn.Close()
        Return kolon
    End Function

    ''' <summary>
    ''' Same as sql_column_getir_rapor, but lists plain column names from the main connection;
    ''' CellClick uses it to fill column 3.
    ''' </summary>
    Friend Function sql_column_getir(ByVal TableName As String)
        On Error GoTo hataver
        Dim kolon As New ComboBox
        Dim SQLreader As SqlClient.SqlDataReader
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQLms As SqlClient.SqlCommand

        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        Dim SQLstr As String = "SELECT column_name 'Column Name'  FROM INFORMATION_SCHEMA.COLUMNS WHERE table_name = @TableName"
        SQLms = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQLms.Parameters.AddWithValue("@TableName", TableName)
        SQLreader = SQLms.ExecuteReader
        While SQLreader.Read
            kolon.Items.Add(SQLreader.Item(0).ToString)
        End While
        SQLreader.Close()
        SQL_cn.Close()
hataver:
        If SQLreader IsNot Nothing Then SQLreader.Close()
        SQL_cn.Close()
        Return kolon
    End Function

    ''' <summary>
    ''' Counts the columns of the table, returned as a string. An unknown table makes OBJECT_ID
    ''' NULL, which matches nothing and gives "0"; errors also give "0".
    ''' </summary>
    Friend Function sql_col_cnt_getir_table(ByVal TableName As String)
        On Error GoTo hataver
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand

        Dim kayitsayisi As String
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()

        Dim SQLstr As String = "SELECT COUNT(*) FROM SYS.COLUMNS WHERE OBJECT_ID=OBJECT_ID(@TableName)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.Parameters.AddWithValue("@TableName", TableName)
        kayitsayisi = SQL_co.ExecuteScalar.ToString
        If kayitsayisi = "" Then kayitsayisi = 0
        SQL_cn.Close()
        Return kayitsayisi
hataver:
        SQL_cn.Close()
        Return "0"
    End Function

    ''' <summary>
    ''' Creates the database named in ComboBox10 after SQL_Test passes and a name is present;
    ''' CreateDataBase reports its own failures.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If SQL_Test() = False Then Exit Sub
        If ComboBox10.Text = "" Then Exit Sub

        On Error GoTo hata
        If AnaSayfa.RemoteRuntimeIsRun() Then
            If MsgBox("This project already runing! Are you want to continue", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Exit Sub
        End If
' If the running check throws, execution jumps here and the create proceeds without asking.
hata:

        If CreateDataBase(ComboBox10.Text) Then
            MsgBox("Database was created")
        End If

    End Sub

    ''' <summary>
    ''' Drops the ComboBox10 database after the same checks and confirmation as database creation.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        If SQL_Test() = False Then Exit Sub
        If ComboBox10.Text = "" Then Exit Sub
        On Error GoTo hata
        If AnaSayfa.RemoteRuntimeIsRun() Then
            If MsgBox("This project already runing! Are you want to continue", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Exit Sub
        End If
hata:
        On Error GoTo hata1
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.ConnectionString = SQL_cn.ConnectionString & ";database=" & ComboBox10.Text
        SQL_cn.Open()
        Dim command As String
        ' The connection is opened on the target database itself, so the batch first switches to
        ' master; this session would otherwise still be using the database it drops.
        command = "USE master" & vbNewLine
        command = command & "ALTER DATABASE " & QuoteName(ComboBox10.Text) & vbNewLine
        command = command & "SET SINGLE_USER" & vbNewLine
        ' SINGLE_USER WITH ROLLBACK IMMEDIATE rolls back other sessions' open transactions and
        ' disconnects them, so DROP is not blocked by them.
        command = command & "WITH ROLLBACK IMMEDIATE;" & vbNewLine
        command = command & "DROP DATABASE " & QuoteName(ComboBox10.Text)
        SQL_co = New SqlClient.SqlCommand(command, SQL_cn)
        SQL_co.CommandTimeout = SQLTimout.Value
        SQL_co.ExecuteNonQuery()
        SQL_cn.Close()

        MsgBox("Database delete successful.")
        ' This keeps the success path from falling into the hata1 handler.
        Exit Sub
hata1:
        SQL_cn.Close()
        MessageBox.Show(Err.Description, "Database cannot delete!")
    End Sub

    ''' <summary>
    ''' Shrinks the ComboBox10 database, then shrinks its log file.
    ''' </summary>
    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        If SQL_Test() = False Then Exit Sub
        If ComboBox10.Text = "" Then Exit Sub
        On Error GoTo hata
        If AnaSayfa.RemoteRuntimeIsRun() Then
            If MsgBox("This project already runing! Are you want to continue", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Exit Sub
        End If
hata:
        On Error GoTo hata1
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.ConnectionString = SQL_cn.ConnectionString & ";database=" & ComboBox10.Text
        SQL_cn.Open()
        Dim command As String
        ' This first pass shrinks data and log files together and runs as a batch on its own.
        command = "DBCC SHRINKDATABASE(" & QuoteName(ComboBox10.Text) & ")"
        SQL_co = New SqlClient.SqlCommand(command, SQL_cn)
        SQL_co.ExecuteNonQuery()

        command = "USE " & QuoteName(ComboBox10.Text) & ";" & vbNewLine
        command = command & "ALTER DATABASE " & QuoteName(ComboBox10.Text) & vbNewLine
        command = command & "SET RECOVERY SIMPLE;" & vbNewLine
        ' The log is addressed by the logical name "<database>_log" with a 1 MB target. SIMPLE
        ' recovery lets the inactive log be truncated first, and FULL is set back afterwards. If
        ' the log has another logical name, this batch fails after the first shrink has already
        ' run.
        command = command & "DBCC SHRINKFILE (" & QuoteName(ComboBox10.Text & "_log") & ", 1);" & vbNewLine
        command = command & "ALTER DATABASE " & QuoteName(ComboBox10.Text) & vbNewLine
        command = command & "SET RECOVERY FULL;" & vbNewLine
        SQL_co = New SqlClient.SqlCommand(command, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQL_cn.Close()
        MsgBox("Database shrink successful.")
        Exit Sub
hata1:
        SQL_cn.Close()
        MessageBox.Show(Err.Description, "Database cannot shrink!")
    End Sub

    ''' <summary>
    ''' Creates a table named in TextBox9 in the ComboBox10 database and then re-lists the tables.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        If SQL_Test() = False Then Exit Sub
        If ComboBox10.Text = "" Then Exit Sub
        On Error GoTo hata
        If AnaSayfa.RemoteRuntimeIsRun() Then
            If MsgBox("This project already runing! Are you want to continue", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then Exit Sub
        End If

hata:
        ' An empty name only marks TextBox9 in Salmon; White clears the mark once a name is given.
        If TextBox9.Text = "" Then
            TextBox9.BackColor = Color.Salmon
            Exit Sub
        Else
            TextBox9.BackColor = Color.White
        End If

        If CreateTable(TextBox9.Text) Then
            MsgBox("Table was created")
        End If
        ' The list is re-read whether or not creation succeeded.
        sql_table_getir(True)
    End Sub

    ''' <summary>
    ''' Creates a table with the layout shared by all tables here: a bigint identity LastValue
    ''' primary key, DateTime and NotSet. The two reserved names get their full layouts instead.
    ''' Returns True or False and shows the error text on failure.
    ''' </summary>
    Friend Function CreateTable(ByVal TableName As String)
        ' These names are routed before any connection is opened, so a user-typed AlarmTable gets
        ' the alarm columns and indexes.
        If TableName = "AlarmTable" Then Return CreateAlarmTable()
        If TableName = "EventTable" Then Return CreateEventTable()
        On Error GoTo hata
        Cursor.Current = Cursors.WaitCursor
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co, SQL_co1 As SqlClient.SqlCommand
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        Dim SQLstr As String
        SQLstr = "CREATE TABLE " & QuoteName(TableName) & "([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        ' Index names are scoped per table, so every table can own a DateTime_index. If this step
        ' fails, the new table stays, but False is returned.
        SQLstr = "CREATE INDEX DateTime_index ON " & QuoteName(TableName) & " (DateTime)"
        SQL_co1 = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co1.ExecuteNonQuery()
        SQL_cn.Close()

        Cursor.Current = Cursors.Default
        Return True
hata:
        SQL_cn.Close()

        Cursor.Current = Cursors.Default
        MessageBox.Show(Err.Description, "Database connection error!")
        Return False
    End Function

    ''' <summary>
    ''' Creates AlarmTable with the shared columns plus alarm fields, and indexes DateTime, AlarmNo,
    ''' Acknowledge, GroupNo and PriorityNo. Any failing step stops the rest and returns False.
    ''' </summary>
    Public Function CreateAlarmTable()
        On Error GoTo hata
        Cursor.Current = Cursors.WaitCursor
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co As SqlClient.SqlCommand
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        Dim SQLstr As String
        ' The table name is not schema-qualified, so it goes to the login's default schema.
        SQLstr = "CREATE TABLE AlarmTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint"
        SQLstr = SQLstr & ", [AlarmNo] int, [Message] varchar(256), [Value] float, [SetValue] float, [EndTime] datetime, [Acknowledge] datetime, [GroupNo] smallint, [PriorityNo] smallint, [OperatorMessage] varchar(256), [AckUserName] varchar(256))"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQLstr = "CREATE INDEX DateTime_index ON AlarmTable (DateTime)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQLstr = "CREATE INDEX AlarmNo_index ON AlarmTable (AlarmNo)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQLstr = "CREATE INDEX Acknowledge_index ON AlarmTable (Acknowledge)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQLstr = "CREATE INDEX GroupNo_index ON AlarmTable (GroupNo)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQLstr = "CREATE INDEX PriorityNo_index ON AlarmTable (PriorityNo)"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQL_cn.Close()

        Cursor.Current = Cursors.Default
        Return True
hata:
        SQL_cn.Close()
        Cursor.Current = Cursors.Default
        MessageBox.Show(Err.Description, "Database connection error!")
        Return False
    End Function

    ''' <summary>
    ''' Creates EventTable with the shared columns plus user, parent, child, info, value and message
    ''' text, indexed on DateTime. Returns True or False like CreateAlarmTable.
    ''' </summary>
    Public Function CreateEventTable()
        On Error GoTo hata
        Cursor.Current = Cursors.WaitCursor
        Dim SQL_cn As New SqlClient.SqlConnection
        Dim SQL_co, SQL_co1 As SqlClient.SqlCommand
        SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
        SQL_cn.Open()
        Dim SQLstr As String
        SQLstr = "CREATE TABLE EventTable([LastValue] bigint Identity(1, 1) PRIMARY KEY , [DateTime] datetime, [NotSet] smallint"
        SQLstr = SQLstr & ",[User] varchar(256), [Parent] varchar(256), [Child] varchar(256), [Info] varchar(256), [Value] varchar(4096), [OperatorMessage] varchar(256))"
        SQL_co = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co.ExecuteNonQuery()

        SQLstr = "CREATE INDEX DateTime_index ON EventTable (DateTime)"
        SQL_co1 = New SqlClient.SqlCommand(SQLstr, SQL_cn)
        SQL_co1.ExecuteNonQuery()
        SQL_cn.Close()


        Cursor.Current = Cursors.Default
        Return True
hata:
        SQL_cn.Close()
        Cursor.Current = Cursors.Default
        MessageBox.Show(Err.Description, "Database connection error!")
        Return False
    End Function

    ''' <summary>
    ''' Creates the database named in ComboBox10 on the server of TextBox6, then lists it and opens it, so
    ''' its AlarmTable and EventTable are created by sql_table_getir.
    ''' </summary>
    Friend Function CreateDataBase(ByVal DataBaseName As String) As Boolean
        Dim SQL_cn As New SqlClient.SqlConnection
        Try
            ' No database is named here, so the CREATE runs in the login's default database.
            SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";Connection Timeout=" & SQLTimout.Value
            SQL_cn.Open()
            Dim SQL_co As New SqlClient.SqlCommand("CREATE DATABASE " & QuoteName(DataBaseName), SQL_cn)
            SQL_co.CommandTimeout = SQLTimout.Value
            SQL_co.ExecuteNonQuery()
            SQL_cn.Close()
            ' The name is added only when absent, so creating it again after a drop does not
            ' duplicate the list entry.
            If Not ComboBox10.Items.Contains(DataBaseName) Then ComboBox10.Items.Add(DataBaseName)
            ' Selecting the item makes ComboBox10.Text the new name, which the following re-list
            ' connects to.
            ComboBox10.SelectedItem = DataBaseName
            sql_table_getir(True)
            Return True
        Catch ex As Exception
            SQL_cn.Close()
            MessageBox.Show(ex.Message, "Database cannot create!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists the tables of the ComboBox10 database in SqlTableDataGrid (with tip True the list is read
    ''' from the server; otherwise the listed names stay) and refreshes their LastValue counters.
    ''' </summary>
    Friend Sub sql_table_getir(ByVal tip As Boolean)
        Dim SQL_cn As New SqlClient.SqlConnection
        Try
            If tip Then
                SQL_cn.ConnectionString = "Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value
                SQL_cn.Open()
                Dim SQL_co As New SqlClient.SqlCommand("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_NAME", SQL_cn)
                Dim SQLreader As SqlClient.SqlDataReader = SQL_co.ExecuteReader
                ' Rows are cleared only after the query has succeeded, so a failed connection
                ' leaves the previous list in place.
                SqlTableDataGrid.Rows.Clear()
                While SQLreader.Read
                    SqlTableDataGrid.Rows.Add(SQLreader.Item(0).ToString)
                End While
                SQLreader.Close()
                SQL_cn.Close()
            End If
            ' LastValueDoldur(True) opens two connections per listed table, so the refresh cost
            ' grows with the number of tables.
            LastValueDoldur(True)
        Catch ex As Exception
            SQL_cn.Close()
            MessageBox.Show(ex.Message, "Database connection error!")
        End Try
    End Sub

    ''' <summary>
    ''' Table list buttons: column 2 empties the table, column 3 lists its columns, column 4 drops it
    ''' (both after asking); the list is read again.
    ''' </summary>
    Private Sub SqlTableDataGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles SqlTableDataGrid.CellClick
        ' Header clicks carry row index -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim tablo As String = CStr(SqlTableDataGrid.Rows(e.RowIndex).Cells(0).Value)
        Dim sql As String = ""
        Select Case e.ColumnIndex
            Case 2
                ' DELETE keeps the identity seed, so new rows continue numbering after the old
                ' highest LastValue.
                If MsgBox("All rows of " & tablo & " will be deleted. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then sql = "DELETE FROM " & QuoteName(tablo)
            Case 3
                ' Column 3 only fills its drop-down with column names, leaves sql empty and
                ' returns before the refresh.
                Dim hucre As DataGridViewComboBoxCell = SqlTableDataGrid.Rows(e.RowIndex).Cells(3)
                hucre.Items.Clear()
                For Each kolon As Object In CType(sql_column_getir(tablo), ComboBox).Items
                    hucre.Items.Add(kolon)
                Next
            Case 4
                If MsgBox(tablo & " will be deleted. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then sql = "DROP TABLE " & QuoteName(tablo)
        End Select
        ' An empty sql means column 3, a declined prompt or a column without an action.
        If sql = "" Then Exit Sub
        Try
            ' Using disposes the connection even when the command throws.
            Using cn As New SqlClient.SqlConnection("Server=" & TextBox6.Text & ";uid=" & TextBox8.Text & ";pwd=" & TextBox7.Text & ";database=" & ComboBox10.Text & ";Connection Timeout=" & SQLTimout.Value)
                cn.Open()
                Call New SqlClient.SqlCommand(sql, cn).ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' This runs after both success and a reported error, so the grid shows the server's
        ' current tables.
        sql_table_getir(True)
    End Sub

End Class
