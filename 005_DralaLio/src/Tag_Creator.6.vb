' Checks the tag grid (DataGridView1) against the SQL tables, and keeps the OPC section of that
' grid in step with the OPC editor grid when tabs change. SQL_Tag_bul reads each historical tag's
' target table from column 4 and reads every table's columns through sql_column_getir. It reports
' missing, extra, misplaced or retyped columns and offers SQL_Tag_yap to rebuild. The tab handler
' writes back the tab being left before it fills the new one, and OPC_Grid_gotur is that
' write-back for the OPC tab. SQL_Tag_bul and the OPC restore step both use indexes found in
' TagTableTagName directly as DataGridView1 row numbers, so that array must line up with the grid
' rows.
Imports System.Data.SqlClient

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the grid matches the SQL tables or a rebuild succeeds. It returns False on
    ''' a grid error, a failed column read, a wrong fixed-column type, a declined rebuild or a
    ''' runtime error. No return type is declared, so callers receive a boxed Boolean.
    ''' </summary>
    Public Function SQL_Tag_bul()

        Dim sonuc As String
        Dim sonuc1 As String
        Dim sonuc2 As String
        Dim sonuc3 As String
        Dim hata_listesi As String


        Cursor.Current = Cursors.WaitCursor
        On Error GoTo Hata
        ' Commits any cell still being edited so the checks below see its value.
        DataGridView1.EndEdit()

        Tag_table_test()

        Dim I As Integer
        Dim x As Integer
        Dim k As Integer

        ' Indexed like the grid rows. It stays Nothing for rows that are neither historical nor
        ' SQL Inp.\Out., and the second pass skips those rows.
        Dim ListOfHist(DataGridView1.RowCount - 1) As String
        Dim Table_say As Integer

        Dim TagTablehistlistesi As New ArrayList

        ' Table1 is always scanned, even when no historical tag names it, because SQL Inp.\Out.
        ' rows are assigned to it.
        TagTablehistlistesi.Add("Table1")
        For I = 0 To DataGridView1.RowCount - 1

            ' A row whose cells 0 to 3 or 7 still carry validation error text stops the whole
            ' check before any SQL access.
            If Not DataGridView1.Rows(I).Cells(0).ErrorText = "" Then
                MsgBox("Tag Table find error!")
                Cursor.Current = Cursors.Default
                Return False
            End If

            If Not DataGridView1.Rows(I).Cells(1).ErrorText = "" Then
                MsgBox("Tag Table find error!")
                Cursor.Current = Cursors.Default
                Return False
            End If

            If Not DataGridView1.Rows(I).Cells(2).ErrorText = "" Then
                MsgBox("Tag Table find error!")
                Cursor.Current = Cursors.Default
                Return False
            End If

            If Not DataGridView1.Rows(I).Cells(3).ErrorText = "" Then
                MsgBox("Tag Table find error!")
                Cursor.Current = Cursors.Default
                Return False
            End If

            If Not DataGridView1.Rows(I).Cells(7).ErrorText = "" Then
                MsgBox("Tag Table find error!")
                Cursor.Current = Cursors.Default
                Return False
            End If


            If DataGridView1.Rows(I).Cells(4).Value <> "Not Historical" Then
                ' The table name is the second comma field, and trigger settings first drop
                ' everything after '/'. Example: 'Trig,Table3/5' gives 'Trig,Table3' and then
                ' 'Table3'; 'A,Table2' gives 'Table2'.
                If DataGridView1.Rows(I).Cells(4).Value.ToString.StartsWith("Trig") Then
                    Dim y() = Split(DataGridView1.Rows(I).Cells(4).Value, "/")
                    Dim z() = Split(y(0), ",")
                    ListOfHist(I) = z(1)
                Else
                    Dim a() = Split(DataGridView1.Rows(I).Cells(4).Value, ",")
                    ListOfHist(I) = a(1)

                End If

                ' Only new names are added, so each table is read from SQL once.
                Table_say = TagTablehistlistesi.IndexOf(ListOfHist(I))

                If Table_say = -1 Then
                    TagTablehistlistesi.Add(ListOfHist(I))
                End If


            Else
                If DataGridView1.Rows(I).Cells(0).Value = "SQL Inp.\Out." Then
                    ListOfHist(I) = "Table1"
                End If

            End If

        Next


        sonuc1 = "SQL existent but Tag table cannot found: "
        sonuc3 = "Tag Value Type Changed: "

        Dim columnNames As New ArrayList
        Dim columnTables As New ArrayList

        For x = 0 To TagTablehistlistesi.Count - 1
            ' The loop below reads SqlColumnName and SqlColumnType right after this call, so they
            ' must hold this table's columns. A False result aborts the whole check.
            If sql_column_getir(TagTablehistlistesi.Item(x)) = False Then
                Cursor.Current = Cursors.Default
                Return False
            Else

                For k = 0 To SqlColumnName.Count - 1


                    ' columnNames and columnTables are parallel lists: a column name and the table it
                    ' came from share an index.
                    columnNames.Add(SqlColumnName.Item(k))
                    columnTables.Add(TagTablehistlistesi.Item(x))

                    ' LastValue, DateTime and NotSet are fixed columns expected in every table. A
                    ' wrong SQL type for any of them aborts without offering a rebuild.
                    Select Case SqlColumnName.Item(k)
                        Case Is = "LastValue"
                            If Not SqlColumnType.Item(k) = "bigint" Then
                                Cursor.Current = Cursors.Default
                                MsgBox(SqlColumnName.Item(k) & " is Wrong!")
                                Return False
                            End If
                        Case Is = "DateTime"
                            If Not SqlColumnType.Item(k) = "datetime" Then
                                Cursor.Current = Cursors.Default
                                MsgBox(SqlColumnName.Item(k) & " is Wrong!")
                                Return False
                            End If
                        Case Is = "NotSet"
                            If Not SqlColumnType.Item(k) = "smallint" Then
                                Cursor.Current = Cursors.Default
                                MsgBox(SqlColumnName.Item(k) & " is Wrong!")
                                Return False
                            End If
                        Case Else
                            ' The index found here is used directly as a DataGridView1 row number,
                            ' so TagTableTagName must be in grid row order.
                            Dim tagtablesatir As Integer = Array.IndexOf(TagTableTagName, SqlColumnName.Item(k))
                            If tagtablesatir > -1 Then
                                If SQLTipControl(DataGridView1.Rows(tagtablesatir).Cells(2).Value, SqlColumnType.Item(k)) = False Then
                                    sonuc3 = sonuc3 & SqlColumnName.Item(k) & ","
                                End If
                                ' A column whose tag exists but is neither SQL Inp.\Out. nor
                                ' historical is reported the same way as a column with no matching
                                ' tag at all.
                                If DataGridView1.Rows(tagtablesatir).Cells(0).Value <> "SQL Inp.\Out." And DataGridView1.Rows(tagtablesatir).Cells(4).Value = "Not Historical" Then
                                    sonuc1 = sonuc1 & SqlColumnName.Item(k) & ","
                                End If
                            Else
                                sonuc1 = sonuc1 & SqlColumnName.Item(k) & ","
                            End If
                    End Select
                Next
            End If
        Next


        ' The second pass goes from grid to SQL. Every row that should own a column (SQL Inp.\Out.
        ' or historical) must appear in columnNames, under the table recorded for it in
        ' ListOfHist.
        sonuc2 = "Tag table existent but Sql columns cannot found: "
        sonuc = "Tag table and Sql columns existent but different table: "

        For I = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(I).Cells(0).Value = "SQL Inp.\Out." Or DataGridView1.Rows(I).Cells(4).Value <> "Not Historical" Then

                ' IndexOf returns the first match, so if the same name exists in several tables,
                ' only the first table read is compared.
                x = columnNames.IndexOf(DataGridView1.Rows(I).Cells(1).Value)
                If x = -1 Then
                    sonuc2 = sonuc2 & DataGridView1.Rows(I).Cells(1).Value & ","
                Else
                    k = columnNames.IndexOf(DataGridView1.Rows(I).Cells(1).Value)
                    If k <> -1 Then
                        If ListOfHist(I) <> columnTables.Item(k) Then
                            sonuc = sonuc & DataGridView1.Rows(I).Cells(1).Value & ","
                        End If
                    Else
                        sonuc = sonuc & DataGridView1.Rows(I).Cells(1).Value & ","
                    End If
                End If
            End If

        Next


        ' Each category is reported only if something was appended after its fixed prefix.
        If Not sonuc1 = "SQL existent but Tag table cannot found: " Then
            hata_listesi = hata_listesi & sonuc1 & vbLf
        End If

        If Not sonuc2 = "Tag table existent but Sql columns cannot found: " Then
            hata_listesi = hata_listesi & sonuc2 & vbLf
        End If

        If Not sonuc = "Tag table and Sql columns existent but different table: " Then
            hata_listesi = hata_listesi & sonuc & vbLf
        End If

        If Not sonuc3 = "Tag Value Type Changed: " Then
            hata_listesi = hata_listesi & sonuc3 & vbLf
        End If

        ' hata_listesi starts as Nothing, which VB string comparison treats as equal to an empty
        ' string, so an empty report means the check passed.
        If Not hata_listesi = "" Then
            ' Above 10000 characters the detail list is dropped and replaced by a short "Too many
            ' tags" note.
            If hata_listesi.Length > 10000 Then
                hata_listesi = "SQL configuration changed. Please runing SQL tag building function. If you want to run SQL tag building press yes. " & vbLf & vbLf & "Error List: Too many tags..."
            Else
                hata_listesi = "SQL configuration changed. Please runing SQL tag building function. If you want to run SQL tag building press yes. " & vbLf & vbLf & "Error List:" & vbLf & hata_listesi
            End If

            If MsgBox(hata_listesi, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                ' Answering Yes runs SQL_Tag_yap, and its result becomes this method's result.
                ' Answering No returns False even though the grid itself passed validation.
                If SQL_Tag_yap() = True Then
                    Cursor.Current = Cursors.Default
                    Return True
                Else

                    Cursor.Current = Cursors.Default
                    Return False
                End If
            Else
                Cursor.Current = Cursors.Default
                Return False
            End If
        End If

        Cursor.Current = Cursors.Default
        Return True

' Any runtime error after On Error lands here, whether it comes from SQL access or from parsing
' grid values. The cursor is reset and False is returned.
Hata:
        Cursor.Current = Cursors.Default
        MessageBox.Show(Err.Description, "SQL Server Not Connection!")
        Return False


    End Function


    ''' <summary>
    ''' Writes back the tab being left (held in index_old), fills the tab now selected, and only
    ''' then stores the new index.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Errors are reported and the remaining steps still run, so index_old is updated and the
        ' next switch writes back the correct tab.
        On Error GoTo Hata
        Dim selected_panel As Object
        ' Tabs 1 to 8 each have their own write-back routine; any other old index writes nothing
        ' back.
        If index_old = 1 Then
            OPC_Grid_gotur()
        End If
        If index_old = 2 Then
            MpiNetGotur()
        End If
        If index_old = 3 Then
            PpiNetGotur()
        End If

        If index_old = 4 Then
            RtuNetGotur()
        End If
        If index_old = 5 Then
            RtuSlvNetGotur()
        End If
        If index_old = 6 Then
            ProfinetNetGotur()
        End If
        If index_old = 7 Then
            HostlinkNetGotur()
        End If

        If index_old = 8 Then
            MewtocolNetGotur()
        End If

        ' The order matters: the old tab's write-back finishes before any loading for the new tab
        ' starts.
        If TabControl1.SelectedIndex = 1 Then
            OPC_Grid_getir()
        End If

        Dim mpiPanel As Control
        Dim ppiPanel As Control
        Dim rtuPanel As Control
        Dim rtuSlavePanel As Control
        Dim profinetPanel As Control
        Dim hostlinkPanel As Control
        Dim mewtocolPanel As Control

        ' For tabs 2 to 8, the panel whose Name equals the selected tree node's text receives the
        ' result of TaglistesiVer for that name. If no node is selected, nothing is refreshed.
        If TabControl1.SelectedIndex = 2 AndAlso TreeView2.SelectedNode IsNot Nothing Then
            For Each mpiPanel In SplitContainer5.Panel2.Controls
                If mpiPanel.Name = TreeView2.SelectedNode.Text Then
                    ' selected_panel is typed Object, so NotAvailableTagName is bound at run time.
                    ' A control without that method raises an error, which the handler shows
                    ' before resuming.
                    selected_panel = mpiPanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        If TabControl1.SelectedIndex = 3 AndAlso TreeView4.SelectedNode IsNot Nothing Then
            For Each ppiPanel In SplitContainer1.Panel2.Controls
                If ppiPanel.Name = TreeView4.SelectedNode.Text Then
                    selected_panel = ppiPanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        If TabControl1.SelectedIndex = 4 AndAlso TreeView3.SelectedNode IsNot Nothing Then
            For Each rtuPanel In SplitContainer6.Panel2.Controls
                If rtuPanel.Name = TreeView3.SelectedNode.Text Then
                    selected_panel = rtuPanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        If TabControl1.SelectedIndex = 5 AndAlso TreeView5.SelectedNode IsNot Nothing Then
            For Each rtuSlavePanel In SplitContainer7.Panel2.Controls
                If rtuSlavePanel.Name = TreeView5.SelectedNode.Text Then
                    selected_panel = rtuSlavePanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        If TabControl1.SelectedIndex = 6 AndAlso TreeView6.SelectedNode IsNot Nothing Then
            For Each profinetPanel In SplitContainer8.Panel2.Controls
                If profinetPanel.Name = TreeView6.SelectedNode.Text Then
                    selected_panel = profinetPanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        If TabControl1.SelectedIndex = 7 AndAlso TreeView7.SelectedNode IsNot Nothing Then
            For Each hostlinkPanel In SplitContainer9.Panel2.Controls
                If hostlinkPanel.Name = TreeView7.SelectedNode.Text Then
                    selected_panel = hostlinkPanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        If TabControl1.SelectedIndex = 8 AndAlso TreeView8.SelectedNode IsNot Nothing Then
            For Each mewtocolPanel In SplitContainer10.Panel2.Controls
                If mewtocolPanel.Name = TreeView8.SelectedNode.Text Then
                    selected_panel = mewtocolPanel
                    selected_panel.NotAvailableTagName(TaglistesiVer(selected_panel.Name))
                End If
            Next
        End If

        ' index_old is set only here, so the next change knows which tab to write back.
        index_old = TabControl1.SelectedIndex
        Exit Sub

Hata:
        MessageBox.Show(Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' Replaces the OPC rows of DataGridView1 with one row per OPC_TO_WIN_Grid row. Tags that keep
    ''' their name also keep their column 4, 6 and 7 settings.
    ''' </summary>
    Private Sub OPC_Grid_gotur()


        Dim i As Integer
        Dim j As Integer

        ' Any cell in columns 3 to 5 that is marked Salmon or carries error text cancels the whole
        ' update before DataGridView1 is touched.
        For i = 0 To OPC_TO_WIN_Grid.RowCount - 1

            For j = 3 To 5
                If OPC_TO_WIN_Grid.Item(j, i).Style.BackColor = Color.Salmon Then
                    GoTo hatali_row
                End If

                If Not OPC_TO_WIN_Grid.Rows(i).Cells(j).ErrorText = String.Empty Then
                    GoTo hatali_row
                End If
            Next
        Next

        Dim x() As String
        Dim l As Integer
        Dim m As Integer
        Dim say As Integer
        Dim satirsay As Integer
        Dim satirstore() As Integer

        Dim tagstore(,) As String

        ' The upper bound is RowCount, which gives one spare slot. So tagstore always has an empty
        ' name after the last saved row, and the restore loop below stops on it.
        ReDim satirstore(DataGridView1.RowCount)
        ReDim tagstore(DataGridView1.RowCount, 3)

        l = 0
        For m = 0 To DataGridView1.RowCount - 1

            ' Only rows whose text before the first '/' is 'OPC ' count as OPC rows; this is the
            ' 'OPC / ...' form written below.
            If DataGridView1.Rows(m).Cells(0).Value.ToString.StartsWith("OPC") Then
                x = Split(DataGridView1.Rows(m).Cells(0).Value, "/")
                If x(0) = "OPC " Then
                    satirstore(l) = m
                    tagstore(l, 0) = DataGridView1.Rows(m).Cells(1).Value
                    tagstore(l, 1) = DataGridView1.Rows(m).Cells(4).Value
                    tagstore(l, 2) = DataGridView1.Rows(m).Cells(6).Value
                    tagstore(l, 3) = DataGridView1.Rows(m).Cells(7).Value
                    l = l + 1
                End If
            End If

        Next

        ' Each removal shifts later rows up by one, so each saved index is reduced by the number
        ' of rows already removed. For example, rows 3, 4 and 7 are removed as 3, 3 and 5.
        For m = 0 To l - 1
            DataGridView1.Rows.Remove(DataGridView1.Rows(satirstore(m) - satirsay))
            satirsay = satirsay + 1
        Next


        ' New rows go where the first old OPC row was. If there were no old OPC rows,
        ' satirstore(0) is 0, so the new rows go to the top.
        say = satirstore(0)


        For m = 0 To OPC_TO_WIN_Grid.RowCount - 1
            DataGridView1.Rows.Insert(say)
        Next


        satirsay = 0
        For m = 0 To OPC_TO_WIN_Grid.RowCount - 1

            DataGridView1.Rows(say + satirsay).Cells(0).Value = "OPC / " & OPC_TO_WIN_Grid.Rows(m).Cells(1).Value
            DataGridView1.Rows(say + satirsay).Cells(1).Value = OPC_TO_WIN_Grid.Rows(m).Cells(3).Value

            ' int8 types are stored as their int16 counterpart, keeping the signed or unsigned
            ' choice given by a leading 'U'.
            If OPC_TO_WIN_Grid.Rows(m).Cells(4).Value.ToString.EndsWith("int8") Then
                If OPC_TO_WIN_Grid.Rows(m).Cells(4).Value.ToString.StartsWith("U") Then
                    DataGridView1.Rows(say + satirsay).Cells(2).Value = "Usigned int16"
                Else
                    DataGridView1.Rows(say + satirsay).Cells(2).Value = "Signed int16"
                End If
            Else
                DataGridView1.Rows(say + satirsay).Cells(2).Value = OPC_TO_WIN_Grid.Rows(m).Cells(4).Value
            End If

            ' Name and type are locked because they come from the OPC grid and are rewritten on
            ' every write-back.
            DataGridView1.Rows(say + satirsay).Cells(1).ReadOnly = True
            DataGridView1.Rows(say + satirsay).Cells(2).ReadOnly = True

            DataGridView1.Rows(say + satirsay).Cells(3).Value = OPC_TO_WIN_Grid.Rows(m).Cells(5).Value
            ' Every OPC row starts as Not Historical; the restore step below puts back the saved
            ' settings for names that still exist.
            DataGridView1.Rows(say + satirsay).Cells(4).Value = "Not Historical"
            ' Cell 5 holds OPC columns 0, 1, 2 and 4, joined with ChrW(2) as the separator.
            DataGridView1.Rows(say + satirsay).Cells(5).Value = OPC_TO_WIN_Grid.Rows(m).Cells(0).Value & ChrW(2) & _
                    OPC_TO_WIN_Grid.Rows(m).Cells(1).Value & ChrW(2) & OPC_TO_WIN_Grid.Rows(m).Cells(2).Value & ChrW(2) & OPC_TO_WIN_Grid.Rows(m).Cells(4).Value


            satirsay = satirsay + 1
        Next


        ' Called before the lookups below, which search TagTableTagName and use each index found
        ' as a grid row.
        tag_say()


        ' tagstore.Length counts all elements, not rows, so the loop relies on the empty-name
        ' exit; a saved tag whose name was empty also ends it. Renamed or removed tags get no
        ' settings restored.
        For m = 0 To tagstore.Length - 1
            If tagstore(m, 0) = "" Then

                Exit For
            End If
            say = Array.IndexOf(TagTableTagName, tagstore(m, 0))
            If say > -1 Then
                DataGridView1.Rows(say).Cells(4).Value = tagstore(m, 1)
                DataGridView1.Rows(say).Cells(6).Value = tagstore(m, 2)
                DataGridView1.Rows(say).Cells(7).Value = tagstore(m, 3)
            End If
        Next

        Exit Sub
' Reached only from the validation loop, so DataGridView1 is unchanged.
hatali_row:
        MsgBox("Invalid parameters! Tag List Cannot update.")

    End Sub


End Class
