' Checks typed tag values against their declared type, fills the built-in tag and object name
' tables, and makes SQL Server table columns match the tag grid. SQL_Tag_yap drives the sync: it
' commits pending grid edits, works out a target table for each row from column 4, and reads each
' table's current columns through sql_column_getir into the shared SqlColumnName/SqlColumnType
' lists. It then drops columns with the wrong type, columns that are no longer historical and
' columns with no tag, moves columns whose table changed, adds the missing ones, and finishes by
' calling SQL_Tag_bul. Every table and column name goes through SqlName before it is put into DDL
' text, and SQLTipControl decides whether a grid type matches an SQL data type.
Imports System.Data.SqlClient
Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills parallel arrays: standarttag(i) is a built-in tag name and StandartTagTip(i) is its
    ''' type, for 25 entries (0 to 24), plus 16 object names (0 to 15). The arrays must already be
    ''' sized to hold these indexes.
    ''' </summary>
    Friend Sub standart_tag_doldur()

        ' The type strings must be spelled exactly as integer_kontrol and SQLTipControl compare
        ' them, including "Usigned int32", or those checks fall through to False.
        standarttag(0) = "NotSet"
        StandartTagTip(0) = "String"
        standarttag(1) = "LastValue"
        StandartTagTip(1) = "Usigned int32"
        standarttag(2) = "DateTime"
        StandartTagTip(2) = "Date Time"
        standarttag(3) = "PasswordTag"
        StandartTagTip(3) = "Signed int32"
        standarttag(4) = "PasswordLevel1"
        StandartTagTip(4) = "Boolean"
        standarttag(5) = "PasswordLevel2"
        StandartTagTip(5) = "Boolean"
        standarttag(6) = "PasswordLevel3"
        StandartTagTip(6) = "Boolean"
        standarttag(7) = "PasswordLevel4"
        StandartTagTip(7) = "Boolean"
        standarttag(8) = "PasswordLevel5"
        StandartTagTip(8) = "Boolean"
        standarttag(9) = "PasswordLevel6"
        StandartTagTip(9) = "Boolean"
        standarttag(10) = "PasswordLevel7"
        StandartTagTip(10) = "Boolean"
        standarttag(11) = "PasswordLevel8"
        StandartTagTip(11) = "Boolean"
        standarttag(12) = "PasswordLevel9"
        StandartTagTip(12) = "Boolean"
        standarttag(13) = "PasswordLevel10"
        StandartTagTip(13) = "Boolean"

        standarttag(14) = "UserName"
        StandartTagTip(14) = "String"
        standarttag(15) = "Now"
        StandartTagTip(15) = "Date Time"
        standarttag(16) = "NowDate"
        StandartTagTip(16) = "String"
        standarttag(17) = "NowTime"
        StandartTagTip(17) = "String"

        standarttag(18) = "Alarm"
        StandartTagTip(18) = "Signed int32"
        standarttag(19) = "PlcConnectionFault"
        StandartTagTip(19) = "Boolean"
        standarttag(20) = "SmsOrEmailFault"
        StandartTagTip(20) = "Boolean"
        standarttag(21) = "ServerConnectionFault"
        StandartTagTip(21) = "Boolean"
        standarttag(22) = "ScreenName"
        StandartTagTip(22) = "String"
        standarttag(23) = "TagNameTable"
        StandartTagTip(23) = "String"
        standarttag(24) = "TagValueTable"
        StandartTagTip(24) = "String"

        ' StandartObjeName is a separate list with no type array paired to it.
        StandartObjeName(0) = "RWTagValue"
        StandartObjeName(1) = "ObjectNameOfActiveScreen"
        StandartObjeName(2) = "ObjectOfActiveScreen"
        StandartObjeName(3) = "ScadaScreen"
        StandartObjeName(4) = "PlcCommInterface"
        StandartObjeName(5) = "RowCountSqlTable"
        StandartObjeName(6) = "DralaLioScadaObject_1"
        StandartObjeName(7) = "DralaLioScadaObject_2"
        StandartObjeName(8) = "DralaLioScadaObject_3"
        StandartObjeName(9) = "DralaLioScadaObject_4"
        StandartObjeName(10) = "DralaLioScadaObject_5"
        StandartObjeName(11) = "DralaLioScadaObject_6"
        StandartObjeName(12) = "DralaLioScadaObject_7"
        StandartObjeName(13) = "DralaLioScadaObject_8"
        StandartObjeName(14) = "DralaLioScadaObject_9"
        StandartObjeName(15) = "DralaLioScadaObject_10"
    End Sub

    ''' <summary>
    ''' After the form has opened (acıldı), a resize puts the current cell back on column 0 of the
    ''' same row and reopens editing there. Any exception is swallowed.
    ''' </summary>
    Private Sub Tag_Creator_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            If acıldı = True Then
                If DataGridView1.RowCount > 0 Then
                    ' CurrentCellAddress.Y is the current row index. It is -1 when there is no
                    ' current cell, and Rows(-1) then throws into the empty Catch.
                    DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.CurrentCellAddress.Y).Cells(0)
                    DataGridView1.BeginEdit(True)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Converts textt according to the type name tip and stores the result in the shared Ret_Sayi,
    ''' returning True on success. A failed conversion raises an error, and On Error sends it to
    ''' hata, which returns False. Example: ("Boolean", "1") sets Ret_Sayi=1 and returns True,
    ''' ("Boolean", "2") returns False, and ("Usigned int16", "70000") overflows and returns False.
    ''' </summary>
    Friend Function integer_kontrol(ByVal tip As String, ByVal textt As String)
        On Error GoTo hata

        Select Case tip
            Case "String"
                Ret_Sayi = textt
                Return True
            Case "Date Time"
                Dim dategeldi As Date
                ' Implicit String-to-Date conversion. Text that cannot be parsed raises an error,
                ' which lands in hata.
                dategeldi = textt
                Ret_Sayi = dategeldi
                Return True
            Case "Boolean"
                ' "False"/"True" are matched exactly as written. Other spellings only pass if they
                ' are numeric.
                If textt = "False" Then
                    Ret_Sayi = 0
                    Return True
                ElseIf textt = "True" Then
                    Ret_Sayi = 1
                    Return True
                ElseIf IsNumeric(textt) Then
                    ' Val makes "1.0" or " 0" acceptable, because only the numeric value has to be
                    ' 0 or 1.
                    If Val(textt) = 0 Then
                        Ret_Sayi = 0
                        Return True
                    ElseIf Val(textt) = 1 Then
                        Ret_Sayi = 1
                        Return True
                    End If
                    Return False
                End If
                Return False
            Case "Floatpoint"
                Dim geldi As Single
                geldi = textt
                Ret_Sayi = geldi
                Return True
            Case "Usigned int16"
                Dim geldi As UInt16
                ' Narrowing String-to-UInt16 conversion. Negative or out-of-range text raises an
                ' overflow and the function returns False.
                geldi = textt
                Ret_Sayi = geldi
                Return True
            Case "Signed int16"
                Dim geldi As Int16
                geldi = textt
                Ret_Sayi = geldi
                Return True
            Case "Usigned int32"
                Dim geldi As UInt32
                geldi = textt
                Ret_Sayi = geldi
                Return True
            Case "Signed int32"
                Dim geldi As Int32
                geldi = textt
                Ret_Sayi = geldi
                Return True
            ' An unknown type name counts as invalid input.
            Case Else
                GoTo hata
        End Select
hata:
        Return False
    End Function

    Private Sub SQLTagBuilding_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SQLTagBuilding.Click
        SQL_Tag_yap()
    End Sub

    Private Sub SQLTagTestToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SQLTagTestToolStripMenuItem.Click
        ' The message is shown only when SQL_Tag_bul reports that the configuration matches.
        If SQL_Tag_bul() = True Then
            MsgBox("Configuration is ok.")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the SQL columns for all grid tags. It returns False when the user cancels, a grid
    ''' cell shows an error, a reserved column has the wrong type, or any SQL step fails. On success
    ''' it returns the result of SQL_Tag_bul.
    ''' </summary>
    Public Function SQL_Tag_yap()
        ' With this handler, an error thrown by RemoteRuntimeIsRun jumps to hata and the build
        ' carries on without asking the user.
        On Error GoTo hata
        If AnaSayfa.RemoteRuntimeIsRun() Then
            If MsgBox("This project already runing! Are you want to continue", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            Else
                Return False
            End If
        End If


' The label is also reached by falling through, so both the OK answer and the not-running case
' continue here.
hata:
        Cursor.Current = Cursors.WaitCursor
        ' From this point on, any failure goes to hata2, which closes the connection and reports
        ' the error.
        On Error GoTo hata2

        ' Commits the cell being edited so the values read below are current.
        DataGridView1.EndEdit()

        Tag_table_test()

        ' One slot per grid row. Rows that are "Not Historical" and not "SQL Inp.\Out." keep
        ' Nothing here.
        Dim TableNames(Me.DataGridView1.RowCount - 1) As String
        Dim sonuc As Integer
        Dim said As Integer
        Dim Ek_Tag As String
        Dim cmd As SqlCommand
        Dim sqlcomm As SqlConnection
        Dim ekleme As Integer
        Dim sql_str As String
        Dim DropColumn As ArrayList
        Dim DropColumnTable As ArrayList
        Dim DeleteColumn As ArrayList
        Dim DeleteColumnTable As ArrayList
        Dim AlterColumnTable As ArrayList
        Dim parca() As String

        '*************************************************************************

        Dim TableNamelist As ArrayList
        TableNamelist = New ArrayList
        ' Table1 is always queried, because "SQL Inp.\Out." rows are placed there.
        TableNamelist.Add("Table1")


        'TABLO isimleri toparlanıyor.
        For sonuc = 0 To (Me.DataGridView1.RowCount - 1)
            For said = 0 To 3
                ' An error text on any of cells 0 to 3 stops the run before any database change.
                If Me.DataGridView1.Rows(sonuc).Cells(said).ErrorText <> "" Then
                    MsgBox("Tag Table find error!")
                    Cursor.Current = Cursors.Default
                    Return False
                End If
            Next

            ' Historical rows carry a comma-separated value whose second field is the table name.
            ' Values that start with "Trig" first drop everything after the first "/". For
            ' example, "A,T2/B" gives "A,T2", so parca(1) is "T2".
            If Me.DataGridView1.Rows(sonuc).Cells(4).Value <> "Not Historical" Then
                If Me.DataGridView1.Rows(sonuc).Cells(4).Value.ToString.StartsWith("Trig") = True Then
                    parca = Split(Me.DataGridView1.Rows(sonuc).Cells(4).Value, "/")
                    parca = Split(parca(0), ",")
                Else
                    parca = Split(Me.DataGridView1.Rows(sonuc).Cells(4).Value, ",")
                End If
                ' A value with no comma leaves parca with a single element, so parca(1) throws and
                ' control goes to hata2.
                TableNames(sonuc) = parca(1)

                'parca(1) bu elemanın sıra no sunu TableNamelist içinde ariyoruz. bulamazsa ekliyoruz.

                said = TableNamelist.IndexOf(parca(1))
                ' Each table is added only once, so every table is queried once below.
                If said = -1 Then
                    TableNamelist.Add(parca(1))
                End If

            Else

                ' "SQL Inp.\Out." rows still need a column even when they are not historical, and
                ' they always go to Table1.
                If Me.DataGridView1.Rows(sonuc).Cells(0).Value = "SQL Inp.\Out." Then
                    TableNames(sonuc) = "Table1"
                End If

            End If

        Next


        DeleteColumn = New ArrayList
        DeleteColumnTable = New ArrayList
        DropColumn = New ArrayList
        DropColumnTable = New ArrayList

        Dim ComColumnName As ArrayList
        Dim ComTableName As ArrayList
        ComColumnName = New ArrayList
        ComTableName = New ArrayList
        AlterColumnTable = New ArrayList


        ' sql_column_getir replaces the shared lists for each table. ComColumnName and
        ' ComTableName gather matching (column, table) pairs across all tables.
        For sonuc = 0 To TableNamelist.Count - 1

            If sql_column_getir(TableNamelist.Item(sonuc)) = False Then
                Cursor.Current = Cursors.Default
                Return False
            End If
            For said = 0 To SqlColumnName.Count - 1
                ComColumnName.Add(SqlColumnName.Item(said))
                ComTableName.Add(TableNamelist.Item(sonuc))

                ' Reserved columns must have one exact SQL type. A mismatch stops the run before
                ' any DDL is sent.
                Select Case SqlColumnName.Item(said)
                    Case "LastValue"
                        If (SqlColumnType.Item(said) = "bigint") = False Then
                            Cursor.Current = Cursors.Default
                            MsgBox(SqlColumnName.Item(said) & " is Wrong!")
                            Return False
                        End If

                    Case "DateTime"
                        If (SqlColumnType.Item(said) = "datetime") = False Then
                            Cursor.Current = Cursors.Default
                            MsgBox(SqlColumnName.Item(said) & " is Wrong!")
                            Return False
                        End If

                    Case "NotSet"
                        If (SqlColumnType.Item(said) = "smallint") = False Then
                            Cursor.Current = Cursors.Default
                            MsgBox(SqlColumnName.Item(said) & " is Wrong!")
                            Return False
                        End If

                    Case Else
                        ' The index into TagTableTagName is used directly as the grid row index,
                        ' so that array must be in the same order as the grid rows.
                        ekleme = Array.IndexOf(TagTableTagName, SqlColumnName.Item(said))
                        If ekleme > -1 Then
                            ' A historical or SQL row whose SQL type does not match the grid type
                            ' is dropped. It is also queued in AlterColumnTable, so it is added
                            ' back later with the right type.
                            If (SQLTipControl(Me.DataGridView1.Rows(ekleme).Cells(2).Value, SqlColumnType.Item(said)) = False) And Not ((Me.DataGridView1.Rows(ekleme).Cells(0).Value <> "SQL Inp.\Out.") And (Me.DataGridView1.Rows(ekleme).Cells(4).Value = "Not Historical")) Then
                                'eğer type eşleşmiyorsa bunu alta alıyoruz ve sql atılacak
                                DropColumn.Add(SqlColumnName.Item(said))
                                DropColumnTable.Add(TableNamelist.Item(sonuc))


                                'eğer uzerinde duran butona aynı tag ismi tekrar kullanılmışsa drop columnu da bir kez yapmalıyız 
                                If AlterColumnTable.IndexOf(Me.DataGridView1.Rows(ekleme).Cells(1).Value) = -1 Then
                                    AlterColumnTable.Add(Me.DataGridView1.Rows(ekleme).Cells(1).Value)
                                End If

                            End If

                            ' A column whose tag is now neither historical nor an SQL row is
                            ' dropped and not added back.
                            If (Me.DataGridView1.Rows(ekleme).Cells(0).Value <> "SQL Inp.\Out.") And (Me.DataGridView1.Rows(ekleme).Cells(4).Value = "Not Historical") Then
                                'if historical değil ise drop lanacaklar arasına ekliyoruz
                                DeleteColumn.Add(SqlColumnName.Item(said))
                                DeleteColumnTable.Add(TableNamelist.Item(sonuc))
                            End If
                        Else
                            ' A column with no matching tag name in the grid is dropped, unless it
                            ' is one of the reserved names above.
                            DeleteColumn.Add(SqlColumnName.Item(said))
                            DeleteColumnTable.Add(TableNamelist.Item(sonuc))

                        End If

                End Select

            Next
        Next


        sqlcomm = New SqlConnection
        ' The connection settings come from the ControlPanel form. The same string is built in
        ' sql_column_getir.
        sqlcomm.ConnectionString = "Server=" & ControlPanel.TextBox6.Text & ";uid=" & ControlPanel.TextBox8.Text & ";pwd=" & ControlPanel.TextBox7.Text & ";database=" & ControlPanel.ComboBox10.Text & ";Connection Timeout=" & ControlPanel.SQLTimout.Value
        sqlcomm.Open()

        'Tipleri farklı olanlar toparlandı önce onlar siliniyor.

        For sonuc = 0 To DropColumn.Count - 1

            sql_str = "ALTER TABLE " & SqlName(DropColumnTable.Item(sonuc)) & " DROP COLUMN " & SqlName(DropColumn.Item(sonuc))

            cmd = New SqlCommand(sql_str, sqlcomm)
            cmd.ExecuteNonQuery()

            ' Blanking the pair stops the later loop from treating the dropped column as existing.
            ' IndexOf finds only the first match, so if the same name exists in two tables, only
            ' the first entry is blanked.
            said = ComColumnName.IndexOf(DropColumn.Item(sonuc))
            If said > -1 Then
                ComColumnName.Item(said) = ""
                ComTableName.Item(said) = ""
            End If

        Next

        For sonuc = 0 To DeleteColumn.Count - 1

            sql_str = "ALTER TABLE " & SqlName(DeleteColumnTable.Item(sonuc)) & " DROP COLUMN " & SqlName(DeleteColumn.Item(sonuc))

            cmd = New SqlCommand(sql_str, sqlcomm)
            cmd.ExecuteNonQuery()

            said = ComColumnName.IndexOf(DeleteColumn.Item(sonuc))
            If said > -1 Then
                ComColumnName.Item(said) = ""
                ComTableName.Item(said) = ""
            End If
        Next


        Dim CorrectedTable As ArrayList
        CorrectedTable = New ArrayList
        Dim CorecctTableTableName As ArrayList
        CorecctTableTableName = New ArrayList


        'tablo isimleri düzeltilecekler toplanıyor
        For sonuc = 0 To DataGridView1.Rows.Count - 1
            ' Only rows that need a column are checked, that is, SQL rows and rows whose column 4
            ' does not start with "Not Historical".
            If (Me.DataGridView1.Rows(sonuc).Cells(0).Value = "SQL Inp.\Out.") Or (Not Me.DataGridView1.Rows(sonuc).Cells(4).Value.ToString.StartsWith("Not Historical")) Then
                'elemanı bulamadıysa eklemeyi yap
                said = ComColumnName.IndexOf(Me.DataGridView1.Rows(sonuc).Cells(1).Value)


                ' A column found in no table is queued to be added. The IndexOf check stops a tag
                ' name used twice in the grid from being added twice.
                If said = -1 Then
                    If AlterColumnTable.IndexOf(Me.DataGridView1.Rows(sonuc).Cells(1).Value) = -1 Then
                        AlterColumnTable.Add(Me.DataGridView1.Rows(sonuc).Cells(1).Value)
                        'sadece AlterColumnu belirlemek için kullanılıyor

                    End If

                    'tablo isimleri ayni değilse düzelt
                Else
                    ekleme = ComColumnName.IndexOf(Me.DataGridView1.Rows(sonuc).Cells(1).Value)
                    If Not ekleme = -1 Then
                        ' The column exists in a different table from the one this row now
                        ' targets, so it is dropped from the old table and added to the new one.
                        If Not TableNames(sonuc) = ComTableName.Item(ekleme) Then

                            'eğer tekrar eden bir alter column ismi var ise
                            'eğer drop column a özel bir kullanımdeğilse düzelt
                            If DropColumn.IndexOf(Me.DataGridView1.Rows(sonuc).Cells(1).Value) = -1 Then


                                CorrectedTable.Add(Me.DataGridView1.Rows(sonuc).Cells(1).Value)
                                CorecctTableTableName.Add(ComTableName.Item(ekleme))
                                'sadec düzeltilecekleri belirlemek için kullanılıyor

                                'eğer uzerinde duran butona aynı tag ismi tekrar kullanılmışsa drop columnu da bir kez yapmalıyız 

                                If AlterColumnTable.IndexOf(Me.DataGridView1.Rows(sonuc).Cells(1).Value) = -1 Then
                                    AlterColumnTable.Add(Me.DataGridView1.Rows(sonuc).Cells(1).Value)
                                End If
                            End If

                        End If
                    End If

                End If

            End If


        Next

        ' Removes columns that moved from their old table. They were queued in AlterColumnTable,
        ' so the add loop below creates them in the new table.
        For sonuc = 0 To CorrectedTable.Count - 1

            sql_str = "ALTER TABLE " & SqlName(CorecctTableTableName.Item(sonuc)) & " DROP COLUMN " & SqlName(CorrectedTable.Item(sonuc))
            cmd = New SqlCommand(sql_str, sqlcomm)
            cmd.ExecuteNonQuery()
        Next


        'eklenen elemanlar added

        For sonuc = 0 To AlterColumnTable.Count - 1

            ' Maps the grid type to an SQL type. The default "int" covers "Usigned int16" and
            ' "Signed int32", which SQLTipControl also accepts as int.
            said = Array.IndexOf(TagTableTagName, AlterColumnTable.Item(sonuc))
            If said > -1 Then


                Dim Tip As String = "int"
                If Me.DataGridView1.Rows(said).Cells(2).Value = "Boolean" Then
                    Tip = "bit"
                End If

                If Me.DataGridView1.Rows(said).Cells(2).Value = "Signed int16" Then
                    Tip = "smallint"
                End If
                If Me.DataGridView1.Rows(said).Cells(2).Value = "Usigned int32" Then
                    Tip = "bigint"
                End If
                If Me.DataGridView1.Rows(said).Cells(2).Value = "Floatpoint" Then
                    Tip = "float"
                End If
                ' Strings are created as varchar(256). SQLTipControl compares against plain
                ' "varchar", because INFORMATION_SCHEMA data_type carries no length.
                If Me.DataGridView1.Rows(said).Cells(2).Value = "String" Then
                    Tip = "varchar(256)"
                End If
                If Me.DataGridView1.Rows(said).Cells(2).Value = "Date Time" Then
                    Tip = "datetime"
                End If


                ' The column is created in the table worked out for that row. NULL is allowed, so
                ' existing rows in the table get no value.
                sql_str = "ALTER TABLE " & SqlName(TableNames(said)) & " ADD " & SqlName(AlterColumnTable.Item(sonuc)) & " " & Tip & " NULL"
                ' Records the tag being added, so hata2 can name it if the ADD fails.
                Ek_Tag = AlterColumnTable.Item(sonuc)

                cmd = New SqlCommand(sql_str, sqlcomm)
                cmd.ExecuteNonQuery()
            End If

        Next

        sqlcomm.Close()

        Cursor.Current = Cursors.Default

        ' Checks the result against the database and uses that check as the return value.
        Return SQL_Tag_bul()

hata2:
        Cursor.Current = Cursors.Default
        If sqlcomm IsNot Nothing Then sqlcomm.Close()
        MessageBox.Show(Err.Description, "SQL Server error message!")

        ' Ek_Tag is only set in the add loop, so the tag name is shown only when a failure happens
        ' at or after the first ADD.
        If Not Ek_Tag = "" Then
            MsgBox("Invalid Tag name: " & Ek_Tag)
        End If

        Return False

    End Function

    ''' <summary>
    ''' Loads the column names and data types of TableName into the shared SqlColumnName and
    ''' SqlColumnType lists, kept in matching order. It returns True on success. On failure it shows
    ''' the error and returns False.
    ''' </summary>
    Public Function sql_column_getir(ByVal TableName As String)
        On Error GoTo hata
        Dim sqlcomm As SqlConnection
        Dim command As String
        Dim cmd As SqlCommand
        Dim cmdr As Data.SqlClient.SqlDataReader

        sqlcomm = New SqlConnection
        sqlcomm.ConnectionString = "Server=" & ControlPanel.TextBox6.Text & ";uid=" & ControlPanel.TextBox8.Text & ";pwd=" & ControlPanel.TextBox7.Text & ";database=" & ControlPanel.ComboBox10.Text & ";Connection Timeout=" & ControlPanel.SQLTimout.Value
        sqlcomm.Open()

        'Column_Name, Data_Type

        command = "SELECT column_name 'Column Name', data_type 'Data Type' FROM INFORMATION_SCHEMA.COLUMNS WHERE table_name = @TableName"

        cmd = New SqlCommand(command, sqlcomm)
        ' The table name is passed as a parameter, not placed in the SQL text. Nothing becomes an
        ' empty string, which matches no table.
        cmd.Parameters.AddWithValue("@TableName", If(TableName, ""))

        cmdr = cmd.ExecuteReader()

        ' The lists are cleared only after the query runs. If the query fails, they still hold the
        ' previous table's columns, but the caller stops on False.
        SqlColumnName.Clear()
        SqlColumnName.TrimToSize()

        SqlColumnType.Clear()
        SqlColumnType.TrimToSize()

        ' A table that does not exist returns no rows, leaving both lists empty, and the result is
        ' still True.
        Do While cmdr.Read()
            SqlColumnName.Add(cmdr.Item(0).ToString)
            SqlColumnType.Add(cmdr.Item(1).ToString)
        Loop
        cmdr.Close()
        sqlcomm.Close()
        Return True

hata:
        If cmdr IsNot Nothing Then cmdr.Close()
        If sqlcomm IsNot Nothing Then sqlcomm.Close()
        MessageBox.Show(Err.Description, "SQL Server Connection Error!")
        Return False

    End Function

    ''' <summary>
    ''' Quotes an identifier in square brackets and doubles any "]". For example, "a]b" becomes
    ''' "[a]]b]". Nothing becomes "[]".
    ''' </summary>
    Private Shared Function SqlName(ByVal name As Object) As String
        Return "[" & Convert.ToString(name).Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Returns True only for the grid-type/SQL-type pairs listed below. Any other combination,
    ''' including "Usigned int16" with smallint, returns False, which makes SQL_Tag_yap drop and
    ''' re-add the column.
    ''' </summary>
    Public Function SQLTipControl(ByVal TipA As String, ByVal TipB As String)
        If (TipA = "Boolean") And (TipB = "bit") Then GoTo Basa
        If (TipA = "Signed int16") And (TipB = "smallint") Then GoTo Basa
        ' Both unsigned 16-bit and signed 32-bit tags are stored as SQL int.
        If ((TipA = "Usigned int16") Or (TipA = "Signed int32")) And (TipB = "int") Then GoTo Basa
        If (TipA = "Usigned int32") And (TipB = "bigint") Then GoTo Basa
        If (TipA = "Floatpoint") And (TipB = "float") Then GoTo Basa
        If (TipA = "String") And (TipB = "varchar") Then GoTo Basa
        If (TipA = "Date Time") And (TipB = "datetime") Then GoTo Basa

        Return False


Basa:
        Return True

    End Function

End Class
