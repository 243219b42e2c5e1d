' Report wizard of the control panel form: it connects to a SQL Server database using the wizard's
' own fields, lists databases and tables, loads a table's columns as tags, builds a report query
' for the chosen query type, puts current tag values into it, runs it into a result grid and then
' sets up the output screen, grid and chart choices. step_ holds the wizard page and is moved only
' by ButtonNext_Click and ButtonBack_Click. WhereSorgusu is the filter text that WhereSorgusuYap
' or PreviousRowDifference write and the query builders read. The order is: columns loaded (step
' 0), query built (step 1), Calculate then Execute (step 2), output setup (step 3).
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports dbAutoTrack.PDFWriter
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Advances the wizard one page according to step_, checking the current page first; any failed
    ''' check leaves step_ and the visible page unchanged.
    ''' </summary>
    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        Select Case step_
            Case 0
                ' Reloads the tag grid from the table; on failure the wizard stays on the
                ' connection page.
                If Get_SQL_Column() = False Then Exit Sub

                Me.ButtonBack.Enabled = True
                Me.GroupBox9.Visible = False
                Me.GroupBox11.Visible = True
                ' For an existing template, the rows named in last_tag_list are reselected,
                ' because Get_SQL_Column has just rebuilt the grid with nothing chosen.
                If Me.ReportTemplate.SelectedIndex > -1 Then
                    ' Chr(2) separates the names, and the list ends with one, so
                    ' "A"+Chr(2)+"B"+Chr(2) splits into {"A","B",""}; the loop stops at Length-2
                    ' to skip that last empty piece.
                    Dim tag_names() As String = Split(Me.last_tag_list, Chr(2))


                    ' Row 0 is deselected first so that it counts as chosen only if its name is in
                    ' the list; the query builders treat any selected row as a chosen tag.
                    If Me.Report_Taglist.RowCount > 0 Then Me.Report_Taglist.Rows.Item(0).Selected = False
                    For x = 0 To tag_names.Length - 2
                        For i = 0 To Me.Report_Taglist.RowCount - 1
                            If tag_names(x) = Me.Report_Taglist.Rows(i).Cells(0).Value Then
                                Me.Report_Taglist.Rows(i).Selected = True
                            End If
                        Next
                    Next
                End If
                step_ = 1


            Case 1
                ' A typed tag or comparison value must be one of its combo's items; "NotSet" and
                ' empty mean that bound is unused and pass the check.
                If Me.Report_StartTag.Text <> "NotSet" And Me.Report_StartTag.Text <> "" Then
                    If Me.Report_StartTag.Items.IndexOf(Me.Report_StartTag.Text) = -1 Then
                        Me.Report_StartTag.Focus()
                        MsgBox("Invalid Tag Name: " & Me.Report_StartTag.Text & " from Starting Row!")
                        Exit Sub
                    End If
                End If
                If Me.Report_comp_start.Text <> "NotSet" And Me.Report_comp_start.Text <> "" Then
                    If Me.Report_comp_start.Items.IndexOf(Me.Report_comp_start.Text) = -1 Then
                        Me.Report_comp_start.Focus()
                        MsgBox("Invalid Tag Name: " & Me.Report_comp_start.Text & " from Starting Row!")
                        Exit Sub
                    End If
                End If

                If Me.Report_EndTag.Text <> "NotSet" And Me.Report_EndTag.Text <> "" Then
                    If Me.Report_EndTag.Items.IndexOf(Me.Report_EndTag.Text) = -1 Then
                        Me.Report_EndTag.Focus()
                        MsgBox("Invalid Tag Name: " & Me.Report_EndTag.Text & " from Ending Row!")
                        Exit Sub
                    End If
                End If
                If Me.Report_compEnd.Text <> "NotSet" And Me.Report_compEnd.Text <> "" Then
                    If Me.Report_compEnd.Items.IndexOf(Me.Report_compEnd.Text) = -1 Then
                        Me.Report_compEnd.Focus()
                        MsgBox("Invalid Tag Name: " & Me.Report_compEnd.Text & " from Ending Row!")
                        Exit Sub
                    End If
                End If
                ' When a query already exists and differs from the newly built one, the user
                ' decides; answering No keeps the existing text, including any hand edits.
                Dim q As String = ReportQueryBuilder()
                If Me.Report_Query.Text <> "" Then
                    If Me.Report_Query.Text <> q Then
                        If MsgBox("This is different than previously created query. Do you want to change it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Me.Report_Query.Text = q
                        End If
                    End If
                Else
                    Me.Report_Query.Text = q
                End If

                ' On the query page, Next stays disabled and Execute (Button19) stays disabled
                ' until Calculate fills Report_Query2; Next comes back only after Button19 runs
                ' the query without error.
                step_ = 2
                Me.ButtonNext.Enabled = False
                Me.GroupBox11.Visible = False
                Me.GroupBox14.Visible = True
                Me.Report_Query2.Text = ""
                Me.Button19.Enabled = False
                Me.Report_Result.Rows.Clear()
                Me.Report_Result.Columns.Clear()



            Case 2
                ' The result grid from Button19 stays filled here; its column headers become the X
                ' axis choices below.
                step_ = 3
                Me.GroupBox14.Visible = False
                Me.ButtonNext.Enabled = False
                Me.GroupBox15.Visible = True
                Me.ButtonSave.Enabled = True
                Me.ButtonSaveAs.Enabled = True


                ' The X axis choice is saved before the list is rebuilt so that it can be restored
                ' whenever the new result still has a column with that header.
                Dim eskiilksegenin = Me.ChartXaxisTag_.Text

                Me.ChartXaxisTag_.Items.Clear()
                For i = 0 To Me.Report_Result.ColumnCount - 1
                    Me.ChartXaxisTag_.Items.Add(Me.Report_Result.Columns(i).HeaderText)
                Next
                Try
                    Me.ChartXaxisTag_.SelectedItem = eskiilksegenin
                Catch ex As Exception
                    Me.ChartXaxisTag_.SelectedIndex = -1
                End Try

                ' With no output screen chosen, every output option is switched off and unchecked;
                ' ReportSelectScreen_SelectedIndexChanged switches them back on once a screen is
                ' picked.
                If Me.ReportSelectScreen.SelectedIndex < 0 Then
                    Me.ReportUseDatagrid.Checked = False
                    Me.ReportUseChart.Checked = False
                    Me.ReportUseDatagrid.Enabled = False
                    Me.ReportUseChart.Enabled = False

                    Me.UsePdf.Checked = False
                    Me.UsePdf.Enabled = False
                    Me.CheckBox8.Checked = False
                    Me.CheckBox8.Enabled = False
                End If

        End Select
    End Sub



    ''' <summary>
    ''' Picks the query builder for the index in ReportQueryTypeCombo. The indexes run 0 standard, 1
    ''' sum, 2 max minus min, 3 previous row difference, then six groups of seven: 4–10 last row per
    ''' period, 11–17 first row, 18–24 Min, 25–31 Max, 32–38 Sum, 39–45 Avg. For example, 27 goes to
    ''' MaxOfTime, which takes 27-25=2 as hh. An index of 46 or more matches no case and gives no
    ''' query.
    ''' </summary>
    Function ReportQueryBuilder()
        ' With On Error Resume Next, a failing step moves on to the next line instead of raising
        ' an error.
        On Error Resume Next
        If Me.ReportQueryTypeCombo.Text <> "" Then Me.ReportQueryTypeCombo.SelectedText = Me.ReportQueryTypeCombo.Text
        ' With no type chosen, the standard query (index 0) is used and the combo shows it.
        If Me.ReportQueryTypeCombo.SelectedIndex = -1 Then Me.ReportQueryTypeCombo.SelectedIndex = 0
        Select Case Me.ReportQueryTypeCombo.SelectedIndex
            Case 0
                ReportQueryBuilder = StandartQuery()
            Case 1
                ReportQueryBuilder = TheSumOfColumnValues()
            Case 2
                ReportQueryBuilder = DifferenceOfColumnValues()
            Case 3
                ReportQueryBuilder = PreviousRowDifference()
            ' The Case Is ranges are tested in order, so "< 11" is reached only for indexes 4–10;
            ' each later range covers the next seven.
            Case Is < 11
                ReportQueryBuilder = EndOfTime()
            Case Is < 18
                ReportQueryBuilder = StartOfTime()
            Case Is < 25
                ReportQueryBuilder = MinOfTime()
            Case Is < 32
                ReportQueryBuilder = MaxOfTime()
            Case Is < 39
                ReportQueryBuilder = SumOfTime()
            Case Is < 46
                ReportQueryBuilder = AvgOfTime()

        End Select

    End Function
    ''' <summary>
    ''' One row per ss/mi/hh/dd/wk/mm/yy period with the average of each chosen numeric column. The
    ''' builder calls it only for indexes 39–45, so the offset is 0–6.
    ''' </summary>
    Function AvgOfTime()
        Dim time_type As String
        Select Case Me.ReportQueryTypeCombo.SelectedIndex - 39
            Case 0
                time_type = "ss"
            Case 1
                time_type = "mi"
            Case 2
                time_type = "hh"
            Case 3
                time_type = "dd"
            Case 4
                time_type = "wk"
            Case 5
                time_type = "mm"
            Case 6
                time_type = "yy"
        End Select
        'Avg
        Dim query As String = StandartQuery()
        Dim q As String
        ' Taking dateadd of a datediff from a base day truncates DateTime to the start of its
        ' period; with hh, 14:37:52 becomes 14:00:00. The base, 2001-01-01, opens a year and is a
        ' Monday, so wk periods start on Mondays whatever DATEFIRST is; unlike day 0 (1900), it
        ' keeps the count of seconds within an int for data logged up to 2068.
        q = "SELECT dateadd(" & time_type & ", datediff(" & time_type & ", '2001-01-01',[DateTime]),'2001-01-01') DateTime,"
        ' StandartQuery is called above only so that WhereSorgusuYap refreshes WhereSorgusu; its
        ' text is replaced here.
        query = q
        Dim temp As String = ""
        ' Only numeric columns are averaged, each named after its column; text, date and bit
        ' columns are left out.
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                If GetValueTypeEnb(Me.Report_Taglist.Rows(i).Cells(2).Value) = False Then
                    temp = temp & "Avg([" & Me.Report_Taglist.Rows(i).Cells(0).Value & "]) " & Me.Report_Taglist.Rows(i).Cells(0).Value & ","
                End If
            End If
        Next
        ' Drops the trailing comma of the column list.
        If temp <> "" Then temp = Mid(temp, 1, temp.Length - 1)
        query = query & temp & " FROM " & Me.SelectTableCombo.Text & vbNewLine
        If WhereSorgusu <> "" Then query = query & WhereSorgusu & vbNewLine
        ' Grouping by the period count and selecting dateadd of the same count gives one row per
        ' period, labelled with its start. With hh, rows at 14:05 and 14:50 share one count and
        ' come out as one row at 14:00.
        query = query & "group by datediff(" & time_type & ", '2001-01-01',[DateTime])"
        query = query & vbNewLine + "ORDER BY DateTime ASC"
        Return query

    End Function
    ''' <summary>
    ''' Same as AvgOfTime with Sum; indexes 32–38 give the offsets 0–6.
    ''' </summary>
    Function SumOfTime()
        Dim time_type As String
        Select Case Me.ReportQueryTypeCombo.SelectedIndex - 32
            Case 0
                time_type = "ss"
            Case 1
                time_type = "mi"
            Case 2
                time_type = "hh"
            Case 3
                time_type = "dd"
            Case 4
                time_type = "wk"
            Case 5
                time_type = "mm"
            Case 6
                time_type = "yy"
        End Select
        'Sum
        Dim query As String = StandartQuery()
        Dim q As String
        q = "SELECT dateadd(" & time_type & ", datediff(" & time_type & ", '2001-01-01',[DateTime]),'2001-01-01') DateTime,"
        ' As in AvgOfTime, the StandartQuery text is dropped; only its WhereSorgusu update is
        ' used.
        query = q
        Dim temp As String = ""
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                If GetValueTypeEnb(Me.Report_Taglist.Rows(i).Cells(2).Value) = False Then
                    temp = temp & "Sum([" & Me.Report_Taglist.Rows(i).Cells(0).Value & "]) " & Me.Report_Taglist.Rows(i).Cells(0).Value & ","
                End If
            End If
        Next
        If temp <> "" Then temp = Mid(temp, 1, temp.Length - 1)
        query = query & temp & " FROM " & Me.SelectTableCombo.Text & vbNewLine
        If WhereSorgusu <> "" Then query = query & WhereSorgusu & vbNewLine
        query = query & "group by datediff(" & time_type & ", '2001-01-01',[DateTime])"
        query = query & vbNewLine + "ORDER BY DateTime ASC"
        Return query

    End Function
    ''' <summary>
    ''' Same as AvgOfTime with Max; indexes 25–31 give the offsets 0–6.
    ''' </summary>
    Function MaxOfTime()
        Dim time_type As String

        Select Case Me.ReportQueryTypeCombo.SelectedIndex - 25
            Case 0
                time_type = "ss"
            Case 1
                time_type = "mi"
            Case 2
                time_type = "hh"
            Case 3
                time_type = "dd"
            Case 4
                time_type = "wk"
            Case 5
                time_type = "mm"
            Case 6
                time_type = "yy"
        End Select
        'Max
        Dim query As String = StandartQuery()
        Dim q As String
        q = "SELECT dateadd(" & time_type & ", datediff(" & time_type & ", '2001-01-01',[DateTime]),'2001-01-01') DateTime,"
        query = q
        Dim temp As String = ""
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                If GetValueTypeEnb(Me.Report_Taglist.Rows(i).Cells(2).Value) = False Then
                    temp = temp & "Max([" & Me.Report_Taglist.Rows(i).Cells(0).Value & "]) " & Me.Report_Taglist.Rows(i).Cells(0).Value & ","
                End If
            End If
        Next
        If temp <> "" Then temp = Mid(temp, 1, temp.Length - 1)
        query = query & temp & " FROM " & Me.SelectTableCombo.Text & vbNewLine
        If WhereSorgusu <> "" Then query = query & WhereSorgusu & vbNewLine
        query = query & "group by datediff(" & time_type & ", '2001-01-01',[DateTime])"
        query = query & vbNewLine + "ORDER BY DateTime ASC"
        Return query
    End Function
    ''' <summary>
    ''' Same as AvgOfTime with Min; indexes 18–24 give the offsets 0–6.
    ''' </summary>
    Function MinOfTime()
        Dim time_type As String
        Select Case Me.ReportQueryTypeCombo.SelectedIndex - 18
            Case 0
                time_type = "ss"
            Case 1
                time_type = "mi"
            Case 2
                time_type = "hh"
            Case 3
                time_type = "dd"
            Case 4
                time_type = "wk"
            Case 5
                time_type = "mm"
            Case 6
                time_type = "yy"
        End Select
        'Min
        Dim query As String = StandartQuery()
        Dim q As String
        q = "SELECT dateadd(" & time_type & ", datediff(" & time_type & ", '2001-01-01',[DateTime]),'2001-01-01') DateTime,"
        query = q
        Dim temp As String = ""
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                If GetValueTypeEnb(Me.Report_Taglist.Rows(i).Cells(2).Value) = False Then
                    temp = temp & "Min([" & Me.Report_Taglist.Rows(i).Cells(0).Value & "]) " & Me.Report_Taglist.Rows(i).Cells(0).Value & ","
                End If
            End If
        Next
        If temp <> "" Then temp = Mid(temp, 1, temp.Length - 1)
        query = query & temp & " FROM " & Me.SelectTableCombo.Text & vbNewLine
        If WhereSorgusu <> "" Then query = query & WhereSorgusu & vbNewLine
        query = query & "group by datediff(" & time_type & ", '2001-01-01',[DateTime])"
        query = query & vbNewLine + "ORDER BY DateTime ASC"
        Return query
    End Function
    ''' <summary>
    ''' For each period, returns the raw chosen columns of the row with the earliest DateTime. The
    ''' builder calls it only for indexes 11–17.
    ''' </summary>
    Function StartOfTime()
        Dim time_type As String
        Select Case Me.ReportQueryTypeCombo.SelectedIndex - 11
            Case 0
                time_type = "ss"
            Case 1
                time_type = "mi"
            Case 2
                time_type = "hh"
            Case 3
                time_type = "dd"
            Case 4
                time_type = "wk"
            Case 5
                time_type = "mm"
            Case 6
                time_type = "yy"
        End Select
        'Start
        Dim query As String

        query = StandartQuery()
        ' StandartQuery ends with the WhereSorgusu it has just built, so cutting that many
        ' characters removes the filter: "SELECT [A] FROM T WHERE [A] >= '5'" becomes "SELECT [A]
        ' FROM T". An empty filter removes nothing.
        query = Mid(query, 1, query.Length - WhereSorgusu.Length) & vbNewLine
        ' The subquery finds, per period, the earliest timestamp among the filtered rows; the
        ' filter is moved into it by the next line.
        query = query & "INNER JOIN (SELECT DateAdd(" & time_type & ", DateDiff(" & time_type & ", '2001-01-01', [DateTime]), '2001-01-01') As the_time,Min([DateTime]) As latest_record" & vbNewLine
        query = query & "From " & Me.SelectTableCombo.Text & WhereSorgusu & vbNewLine
        ' Joining on the exact timestamp returns every table row carrying that timestamp, so two
        ' rows stamped alike both appear. The result has no ORDER BY.
        query = query & "GROUP BY DateAdd(" & time_type & ", DateDiff(" & time_type & ", '2001-01-01', [DateTime]), '2001-01-01')) As b ON [DateTime] = b.latest_record"
        Return query
    End Function
    ''' <summary>
    ''' Like StartOfTime but with Max([DateTime]), so each period yields its last row. The builder
    ''' calls it only for indexes 4–10.
    ''' </summary>
    Function EndOfTime()
        Dim time_type2 As String
        ' Offset 0–6 from index 4; for example, index 8 gives 4 and so wk.
        Select Case Me.ReportQueryTypeCombo.SelectedIndex - 4
            Case 0
                time_type2 = "ss"
            Case 1
                time_type2 = "mi"
            Case 2
                time_type2 = "hh"
            Case 3
                time_type2 = "dd"
            Case 4
                time_type2 = "wk"
            Case 5
                time_type2 = "mm"
            Case 6
                time_type2 = "yy"
        End Select
        Dim query As String = StandartQuery()

        query = Mid(query, 1, query.Length - WhereSorgusu.Length) & vbNewLine
        query = query & "INNER JOIN (SELECT DateAdd(" & time_type2 & ", DateDiff(" & time_type2 & ", '2001-01-01', [DateTime]), '2001-01-01') As the_time,Max([DateTime]) As latest_record" & vbNewLine
        query = query & "From " & Me.SelectTableCombo.Text & WhereSorgusu & vbNewLine
        query = query & "GROUP BY DateAdd(" & time_type2 & ", DateDiff(" & time_type2 & ", '2001-01-01', [DateTime]), '2001-01-01')) As b ON [DateTime] = b.latest_record"
        Return query
    End Function
    ''' <summary>
    ''' Numbers the table's rows by ROW_NUMBER over LastValue and joins each row to the one numbered
    ''' before it. Numeric columns become the current value minus the previous one; other columns
    ''' pass through.
    ''' </summary>
    Function PreviousRowDifference()
        ' The CTE reads the whole table with no filter, so the rows are numbered and the
        ' differences are computed before any start or end bound applies.
        Dim query As String = "WITH CTE AS (SELECT rownum = ROW_NUMBER() OVER (ORDER BY LastValue),"

        Dim q As String = ""


        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                q = q & "[" & Me.Report_Taglist.Rows(i).Cells(0).Value & "],"
            End If
        Next
        If q <> "" Then q = Mid(q, 1, q.Length - 1)
        query = query & q & " FROM " & Me.SelectTableCombo.Text & ")" & vbNewLine

        q = ""
        query = query & "SELECT "
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                ' GetValueTypeEnb True means not numeric, so the value is copied instead of
                ' subtracted.
                If GetValueTypeEnb(Me.Report_Taglist.Rows(i).Cells(2).Value) Then
                    q = q & "CTE.[" & Me.Report_Taglist.Rows(i).Cells(0).Value & "],"
                Else
                    q = q & "CTE.[" & Me.Report_Taglist.Rows(i).Cells(0).Value & "] - PREV.[" & Me.Report_Taglist.Rows(i).Cells(0).Value & "] " & Me.Report_Taglist.Rows(i).Cells(0).Value & ","
                End If

            End If
        Next
        If q <> "" Then q = Mid(q, 1, q.Length - 1)
        query = query & q & " FROM CTE" & vbNewLine
        ' LEFT JOIN keeps the first row; it has no PREV, so its differences are NULL. Values 10,
        ' 13, 19 give NULL, 3, 6.
        query = query & "LEFT JOIN CTE PREV ON PREV.rownum = CTE.rownum - 1" & vbNewLine


        ' This query type builds its own filter on the CTE columns instead of calling
        ' WhereSorgusuYap, and it overwrites the shared WhereSorgusu.
        WhereSorgusu = ""
        If Me.Report_StartTag.Text <> "" And Me.Report_StartTag.Text <> "NotSet" Then
            If Me.Report_comp_start.Text = "" Or Me.Report_comp_start.Text = "NotSet" Then
                MsgBox("Comparing Tag not selected for starting row!")
                ' Unlike WhereSorgusuYap, which drops a bound with no comparison value, this type
                ' reports it and returns no query text.
                Exit Function
            End If
            ' The comparison value is always a quoted literal with each ' doubled; Button18 later
            ' swaps a quoted tag name for that tag's current value.
            WhereSorgusu = " WHERE CTE.[" & Me.Report_StartTag.Text & "] >= '" & Replace(Me.Report_comp_start.Text, "'", "''") + "'"

        End If

        If Me.Report_EndTag.Text <> "" And Me.Report_EndTag.Text <> "NotSet" Then
            If Me.Report_compEnd.Text = "" Or Me.Report_compEnd.Text = "NotSet" Then
                MsgBox("Comparing Tag not selected for ending row!")
                Exit Function
            End If

            If WhereSorgusu = "" Then
                WhereSorgusu = " WHERE CTE.[" & Me.Report_EndTag.Text & "] <= '" & Replace(Me.Report_compEnd.Text, "'", "''") & "'"
            Else
                WhereSorgusu = WhereSorgusu & " And CTE.[" & Me.Report_EndTag.Text & "] <= '" & Replace(Me.Report_compEnd.Text, "'", "''") & "'"
            End If

        End If
        ' The filter comes after the join, so the first kept row still holds its difference from
        ' the row before it in the full table.
        If WhereSorgusu <> "" Then query = query & WhereSorgusu & vbNewLine

        Return query
    End Function


    ''' <summary>
    ''' Step 0 of the wizard: reads the columns of the table chosen in SelectTableCombo through the
    ''' report connection into Report_Taglist (name, table, type) and the start/end tag selectors.
    ''' False when the table has no columns or cannot be read.
    ''' </summary>
    Function Get_SQL_Column() As Boolean
        ' The helper returns a combo whose items are "column/type" strings; an empty list is taken
        ' to mean that the table could not be read.
        Dim kolon As ComboBox = sql_column_getir_rapor(Me.SelectTableCombo.Text)
        If kolon.Items.Count = 0 Then
            MsgBox("Table cannot found: " & Me.SelectTableCombo.Text)
            Return False
        End If
        Me.Report_Taglist.Rows.Clear()
        Me.Report_StartTag.Items.Clear()
        Me.Report_EndTag.Items.Clear()
        Me.Report_StartTag.Items.Add("NotSet")
        Me.Report_EndTag.Items.Add("NotSet")
        For Each item As String In kolon.Items
            ' Part 0 is the column name and part 1 its SQL type; the type goes into cell 2, which
            ' GetValueTypeEnb reads.
            Dim parca() As String = Split(item, "/")
            Me.Report_Taglist.Rows.Add(parca(0), Me.SelectTableCombo.Text, parca(1))
            Me.Report_StartTag.Items.Add(parca(0))
            Me.Report_EndTag.Items.Add(parca(0))
        Next
        Return True
    End Function

    ''' <summary>
    ''' True for column types that cannot be summed or averaged (dates, text, bits).
    ''' </summary>
    Function GetValueTypeEnb(ByVal ValueType As Object) As Boolean
        ' Case-insensitive: "Int" is lowered to "int" and gives False. A Nothing value turns into
        ' "" and gives True, as any unlisted type such as datetime does.
        Select Case LCase(CStr(ValueType))
            Case "tinyint", "smallint", "int", "bigint", "decimal", "numeric", "float", "real", "money", "smallmoney"
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Builds WhereSorgusu from the start and end rows (" WHERE [tag] >= 'x' And [tag] <= 'y'", or empty).
    ''' </summary>
    Private Sub WhereSorgusuYap()
        WhereSorgusu = ""
        ' A bound is used only when both its tag and its comparison value are set; otherwise it is
        ' dropped silently.
        If Me.Report_StartTag.Text <> "" And Me.Report_StartTag.Text <> "NotSet" And Me.Report_comp_start.Text <> "" And Me.Report_comp_start.Text <> "NotSet" Then
            WhereSorgusu = " WHERE [" & Me.Report_StartTag.Text & "] >= '" & Replace(Me.Report_comp_start.Text, "'", "''") & "'"
        End If
        If Me.Report_EndTag.Text <> "" And Me.Report_EndTag.Text <> "NotSet" And Me.Report_compEnd.Text <> "" And Me.Report_compEnd.Text <> "NotSet" Then
            If WhereSorgusu = "" Then
                WhereSorgusu = " WHERE [" & Me.Report_EndTag.Text & "] <= '" & Replace(Me.Report_compEnd.Text, "'", "''") & "'"
            Else
                WhereSorgusu = WhereSorgusu & " And [" & Me.Report_EndTag.Text & "] <= '" & Replace(Me.Report_compEnd.Text, "'", "''") & "'"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selected columns of the table, filtered by the start and end rows; the text ends with
    ''' WhereSorgusu, which StartOfTime and EndOfTime cut off again.
    ''' </summary>
    Function StandartQuery() As String
        ' Refreshes WhereSorgusu first, since the returned text ends with it.
        WhereSorgusuYap()
        Dim q As String = ""
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                q = q & "[" & Me.Report_Taglist.Rows(i).Cells(0).Value & "],"
            End If
        Next
        ' With no tag chosen, the list becomes "*", after the same trailing comma cut.
        If q = "" Then q = "*,"
        Return "SELECT " & Mid(q, 1, q.Length - 1) & " FROM " & Me.SelectTableCombo.Text & WhereSorgusu
    End Function

    ''' <summary>
    ''' One row: the sum of each selected numeric column between the start and end rows.
    ''' </summary>
    Function TheSumOfColumnValues() As String
        Return NumericColumnsQuery("Sum([{0}])")
    End Function

    ''' <summary>
    ''' One row: for each selected numeric column, its largest minus its smallest value between the
    ''' start and end rows.
    ''' </summary>
    Function DifferenceOfColumnValues() As String
        Return NumericColumnsQuery("Max([{0}]) - Min([{0}])")
    End Function

    ''' <summary>
    ''' One row over the start and end rows: the expression (column name as {0}) for each selected
    ''' numeric column, named after the column.
    ''' </summary>
    Private Function NumericColumnsQuery(ByVal ifade As String) As String
        WhereSorgusuYap()
        Dim temp As String = ""
        For i = 0 To Me.Report_Taglist.RowCount - 1
            If Me.Report_Taglist.Rows(i).Selected Or Me.Report_Taglist.Rows(i).Cells(0).Selected Then
                If GetValueTypeEnb(Me.Report_Taglist.Rows(i).Cells(2).Value) = False Then
                    ' {0} is the column name, and the column name follows as the alias:
                    ' "Max([{0}]) - Min([{0}])" for Flow gives "Max([Flow]) - Min([Flow]) Flow,".
                    temp = temp & String.Format(ifade, Me.Report_Taglist.Rows(i).Cells(0).Value) & " " & Me.Report_Taglist.Rows(i).Cells(0).Value & ","
                End If
            End If
        Next
        If temp <> "" Then temp = Mid(temp, 1, temp.Length - 1)
        Return "SELECT " & temp & " FROM " & Me.SelectTableCombo.Text & WhereSorgusu
    End Function

    ''' <summary>
    ''' Connection string of the report wizard (GroupBox9); with the database when withDb.
    ''' </summary>
    Private Function RaporBaglanti(ByVal withDb As Boolean) As String
        ' Built only from the wizard's own server, login and password fields.
        Dim cs As String = "Server=" & Report_ServerName.Text & ";uid=" & Report_Accunt.Text & ";pwd=" & Report_Password.Text
        If withDb Then cs &= ";database=" & Report_Databaselistesi.Text
        ' The timeout value is in seconds.
        Return cs & ";Connection Timeout=" & SQLTimout.Value
    End Function

    Private Sub Report_TestConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Report_TestConn.Click
        Try
            Using conn As New SqlClient.SqlConnection(RaporBaglanti(False))
                conn.Open()
            End Using
            MsgBox("Connected")
        Catch ex As Exception
            MsgBox("Not Connected Message: " & ex.Message)
        End Try
    End Sub

    Private Sub Report_ListingDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Report_ListingDatabase.Click
        Try
            Using conn As New SqlClient.SqlConnection(RaporBaglanti(False))
                conn.Open()
                ' sp_helpdb returns one row per database with its name in the first column; this
                ' needs no database, so the connection string leaves it out.
                Dim reader As SqlClient.SqlDataReader = New SqlClient.SqlCommand("Use master; EXEC sp_helpdb", conn).ExecuteReader
                Report_Databaselistesi.Items.Clear()
                While reader.Read
                    Report_Databaselistesi.Items.Add(reader.Item(0).ToString)
                End While
                reader.Close()
            End Using
        Catch ex As Exception
            MsgBox("Not Connected Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fill Table List: the tables of the report database into SelectTableCombo.
    ''' </summary>
    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        Try
            Using conn As New SqlClient.SqlConnection(RaporBaglanti(True))
                conn.Open()
                Dim reader As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_TYPE = 'BASE TABLE' ORDER BY TABLE_NAME", conn).ExecuteReader
                ' The typed table name is saved and restored so that refilling the list does not
                ' clear it.
                Dim eski As String = SelectTableCombo.Text
                SelectTableCombo.Items.Clear()
                While reader.Read
                    SelectTableCombo.Items.Add(reader.Item(0).ToString)
                End While
                reader.Close()
                SelectTableCombo.Text = eski
            End Using
        Catch ex As Exception
            MsgBox("Not Connected Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Calculate Query: the query with the start and end tags replaced by their values now, as the
    ''' runtime runs it.
    ''' </summary>
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Dim sorgu As String = Report_Query.Text
        ' Only the two comparison values are looked up; a value that is not a tag name stays in
        ' the query as a literal.
        For Each t As String In New String() {Report_comp_start.Text, Report_compEnd.Text}
            Dim a As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, t)
            ' Every quoted occurrence of the tag name is replaced by its current value from cell 3
            ' of the tag grid, with ' doubled: "'Setpoint'" becomes "'150'" if that tag holds 150.
            If a > -1 Then sorgu = Replace(sorgu, "'" & t & "'", "'" & Replace(CStr(Tag_Creator.DataGridView1.Rows(a).Cells(3).Value), "'", "''") & "'")
        Next
        Report_Query2.Text = sorgu
        ' Execute is enabled only when there is query text to run.
        Button19.Enabled = sorgu <> ""
    End Sub

    ''' <summary>
    ''' Execute Query: runs the calculated query on the report database into Report_Result.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Try
            Report_Result.Rows.Clear()
            Report_Result.Columns.Clear()
            Using conn As New SqlClient.SqlConnection(RaporBaglanti(True))
                conn.Open()
                ' The grid's columns are rebuilt from the reader's field names, so the result sets
                ' the columns whatever the query type.
                Dim reader As SqlClient.SqlDataReader = New SqlClient.SqlCommand(Report_Query2.Text, conn).ExecuteReader
                For i As Integer = 0 To reader.FieldCount - 1
                    Report_Result.Columns.Add(reader.GetName(i), reader.GetName(i))
                Next
                While reader.Read
                    ' One array per row sized to the field count; GetValues fills it in column
                    ' order.
                    Dim satir(reader.FieldCount - 1) As Object
                    reader.GetValues(satir)
                    Report_Result.Rows.Add(satir)
                End While
                reader.Close()
            End Using
            ' Next is enabled only after a successful run; any error leaves it off and shows the
            ' message.
            ButtonNext.Enabled = True
        Catch ex As Exception
            MsgBox("Query error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One wizard page back (see ButtonNext_Click).
    ''' </summary>
    Private Sub ButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBack.Click
        Select Case step_
            Case 1
                GroupBox11.Visible = False
                GroupBox9.Visible = True
                ButtonBack.Enabled = False
            Case 2
                GroupBox14.Visible = False
                GroupBox11.Visible = True
            Case 3
                GroupBox15.Visible = False
                GroupBox14.Visible = True
        End Select
        ' The page group is switched by the Select above; step_ never goes below 0.
        If step_ > 0 Then step_ -= 1
        ' Going back always re-enables Next, and the earlier result grid is still filled, so the
        ' query page can be left again without running it.
        ButtonNext.Enabled = True
    End Sub

    Private Sub ButtonNewReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNewReport.Click
        ' The flag is raised while the selection is reset and clear_report runs, so handlers that
        ' check it, such as ReportSelectScreen_SelectedIndexChanged, do nothing during the reset.
        reportgetirblok = True
        ReportTemplate.SelectedIndex = -1
        clear_report()
        reportgetirblok = False
    End Sub

    Private Sub ButtonDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDel.Click
        If ReportTemplate.SelectedIndex < 0 Then Exit Sub
        ReportTmpcrossref()
        If ReportCross.Items.Count > 0 Then
            MsgBox("Template cannot delete! Because using.")
            Exit Sub
        End If
        ' A template still listed in ReportCross after ReportTmpcrossref counts as in use and is
        ' kept. Rows are walked from the end so that RemoveAt does not shift rows still to be
        ' checked.
        For i = ReportDatagrid.RowCount - 1 To 0 Step -1
            If ReportDatagrid.Rows(i).Cells(0).Value = ReportTemplate.SelectedItem Then ReportDatagrid.Rows.RemoveAt(i)
        Next
        reportgetirblok = True
        ReportTemplate.Items.Remove(ReportTemplate.SelectedItem)
        ReportTemplate.SelectedIndex = -1
        clear_report()
        reportgetirblok = False
    End Sub

    Private Sub ReportSelectScreen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportSelectScreen.SelectedIndexChanged
        If reportgetirblok Then Exit Sub
        ScreenNesneListYap()
        ' Output options need a real screen; "NotSet" counts as none.
        Dim var As Boolean = ReportSelectScreen.SelectedIndex > -1 And ReportSelectScreen.Text <> "NotSet"
        ReportUseDatagrid.Enabled = var
        ReportUseChart.Enabled = var
        UsePdf.Enabled = var
        CheckBox8.Enabled = var
    End Sub

    Private Sub ReportUseDatagrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportUseDatagrid.CheckedChanged
        ReportSelectDatagrid.Enabled = ReportUseDatagrid.Checked
        ' Unchecking clears the grid choice, so a disabled selector keeps no value.
        If Not ReportUseDatagrid.Checked Then ReportSelectDatagrid.SelectedIndex = -1
    End Sub

    Private Sub ReportUseChart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportUseChart.CheckedChanged
        ReportSelectChart.Enabled = ReportUseChart.Checked
        ' The X axis column matters only for charts, so it follows the chart check box.
        ChartXaxisTag_.Enabled = ReportUseChart.Checked
        If Not ReportUseChart.Checked Then ReportSelectChart.SelectedIndex = -1
    End Sub

End Class
