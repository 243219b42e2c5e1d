' Refreshes one runtime chart, obje, from the SQL Server table configured in row obje_satır of
' DataGridView1, whose cells hold Chr(2)-separated settings per chart area or per series. The
' routine picks a remote or local connection and finds the newest LastValue and DateTime. Then,
' for each chart area, it either binds pie series to current tag values from Tag_Creator's grid,
' or sets the X-axis maximum and minimum from the configured window and queries the rows inside
' it. When the window holds more rows than the point budget from AxisBoyHesapla, rows are averaged
' into buckets, and the chart's Tag throttles how often that aggregated query reruns. The Tag can
' also carry a fixed start/end window, which is drawn once. Errors close the connection and either
' disable the chart or switch a remote chart to its alternate server for the next call.
Imports System.Data.SqlClient

Partial Public Class RuntimeScreen_Client
    Inherits Form

    ''' <summary>
    ''' Reads the chart from obje and its settings from row obje_satır of DataGridView1, so both
    ''' must refer to the same chart when this is called.
    ''' </summary>
    Private Sub grafik_yenile()
        ' Any runtime error jumps to HATA; there is no Try block, so every early exit below closes
        ' the connection itself.
        On Error GoTo HATA
        ' A chart flagged here after an earlier failure is skipped on every later refresh.
        If DissableGrfIndex(obje_satır) = True Then
            Exit Sub
        End If

        Dim SqlBaglantiDurum As Boolean
        Dim SqlCmd As SqlCommand
        Dim I, J As Integer
        Dim Satir As String
        Dim Kolon As String
        Dim SQL_Select_Script As String
        Dim SqlConnection As SqlConnection
        Dim MaxLastValue As String
        Dim Columns() As String
        ' Parts of cell 2: index 0 is the source kind, 1 the server (optionally
        ' primary&alternate), 2 the database, 3 and 4 the login, and 5 the table that every query
        ' below reads.
        Dim ChartTableName() As String
        Dim VeriMiktariID As Integer
        Dim VeriMiktari As String
        Dim LastValueColumn As String
        Dim LastValueType As String
        Dim PiePointName() As String
        Dim PiePointValue() As Integer
        Dim xaxis_first As SqlDataReader
        Dim TagID As Integer
        Dim MaxAxisX As String
        Dim MinAxisX As Date
        ' Holds the window length first, then is overwritten with the axis minimum and used as the
        ' lower query bound.
        Dim UnitCount As String
        Dim LoadingTime As Date
        Dim Max As String
        ' Milliseconds per plotted point, stored in the Tag to throttle aggregated reloads.
        Dim sayac As Long
        Dim DateDiv As TimeSpan
        Dim Condition_Field() As String
        Dim VeriAdedi As Integer
        Dim OrderBySıra As Integer
        Dim OrderByAvg As String
        Dim AvgCreated As Boolean
        Dim AvgColumns As ArrayList
        Dim KolonColumns As ArrayList
        Dim Str() As String

        ChartTableName = Split(DataGridView1.Rows(obje_satır).Cells(2).Value, Chr(2))
        SqlConnection = New SqlConnection
        If ChartTableName(0) = "Remote" Then
            ' A remote source needs all six parts, up to the table name at index 5.
            If ChartTableName.Length < 6 Then
                Exit Sub
            End If
            Dim ServerName() As String = Split(ChartTableName(1), "&")
            ' With two servers, this chart's ChartSrvConnErr flag selects the alternate; HATA
            ' flips that flag when a connection attempt fails, so successive failures alternate
            ' between the two servers.
            If ServerName.Length > 1 Then
                Dim tableIndis As Integer = ChartSrvConnErrChartName.IndexOf(obje.Name)
                If tableIndis > -1 Then
                    If ChartSrvConnErr(tableIndis) Then
                        SqlConnection.ConnectionString = "Server=" & ServerName(1)
                    Else
                        SqlConnection.ConnectionString = "Server=" & ServerName(0)
                    End If
                Else
                    SqlConnection.ConnectionString = "Server=" & ServerName(0)
                End If
            Else
                SqlConnection.ConnectionString = "Server=" & ChartTableName(1)
            End If

            SqlConnection.ConnectionString = SqlConnection.ConnectionString & ";uid=" & ChartTableName(3) & ";pwd=" & ChartTableName(4)
            SqlConnection.ConnectionString = SqlConnection.ConnectionString & ";database=" & ChartTableName(2) & ";Connection Timeout=" & ControlPanel.SQLTimout.Value
            SqlConnection.Open()
            SQL_Select_Script = "SELECT ISNULL(MAX(LastValue),0) FROM " & ChartTableName(5)
            Dim sqlCmdMax As New SqlCommand(SQL_Select_Script, SqlConnection)
            ' Val turns a non-numeric result into 0, and ISNULL makes an empty table yield 0,
            ' which the check below treats as nothing to draw.
            MaxLastValue = Val(sqlCmdMax.ExecuteScalar.ToString)
            ' Marks that the remote server answered, so a later error disables the chart instead
            ' of switching servers; the local path never sets this flag.
            SqlBaglantiDurum = True
        Else
            SqlConnection.ConnectionString = RuntimeScreen.SQL_Connection_Script
            SqlConnection.Open()
            ' Local tables use the cached last value kept in AnaSayfa, looked up by table name; an
            ' unknown table ends the refresh.
            Dim LastValueRowIndex As Integer = Array.IndexOf(AnaSayfa.LastValueTableName, ChartTableName(5))
            If LastValueRowIndex = -1 Then
                SqlConnection.Close()
                Exit Sub
            End If
            MaxLastValue = AnaSayfa.LastValue(LastValueRowIndex)
        End If

        'XY Chart Olusturuluyor
        If DataGridView1.Rows(obje_satır).Cells(3).Value = "1" Then
            ' Cell 3 equal to "1" hands the whole chart to Xy_Chart with the newest LastValue.
            Xy_Chart(MaxLastValue)
            SqlConnection.Close()
            Exit Sub
        End If

        ' MaxLastValue is a string compared with a number, so VB converts it; 0 or a negative
        ' value means there is no data yet.
        If MaxLastValue < 1 Then
            SqlConnection.Close()
            Exit Sub
        End If

        SQL_Select_Script = "SELECT MAX([DateTime]) FROM " & ChartTableName(5)
        Dim sqlCmd3 As New SqlCommand(SQL_Select_Script, SqlConnection)
        Dim DateTime_deger As Object = sqlCmd3.ExecuteScalar
        Dim DateTime_satir As String = DateTime_deger.ToString
        ' An empty table makes MAX return DBNull, whose string form is empty.
        If DateTime_satir = "" Then
            SqlConnection.Close()
            Exit Sub
        End If


        Dim sonZaman As Date = DateTime_deger

        ' The "G" format used in the queries drops milliseconds, so a newest row at 10:00:05.250
        ' would fall outside an upper bound of 10:00:05; adding a second gives 10:00:06.250, which
        ' formats as 10:00:06 and keeps that row.
        If sonZaman.Millisecond > 0 Then
            sonZaman = sonZaman.AddSeconds(1)
        End If

        ' A Tag that is neither empty nor a BlokeTime counter holds a fixed window as start Chr(2)
        ' end. Its end replaces the newest time, and "bitti" is appended on the first draw so
        ' later refreshes exit here.
        If obje.tag.ToString.StartsWith("BlokeTime") = False And obje.tag.ToString <> "" Then
            Str = Split(obje.Tag, Chr(2))
            sonZaman = Str(1)
            If obje.tag.ToString.EndsWith("bitti") Then
                SqlConnection.Close()
                Exit Sub
            End If
            obje.tag = obje.tag & Chr(2) & "bitti"
        End If

        ' Pie arrays are indexed by series index and rebuilt for each area.
        ReDim PiePointValue(obje.Series.Count)
        ReDim PiePointName(obje.Series.Count)
        For J = 0 To obje.ChartAreas.Count - 1
            For I = 0 To obje.Series.Count - 1
                If obje.Series(I).ChartArea = obje.ChartAreas(J).Name Then
                    ' Type codes 15 and 16 are handled as pie series: each takes its name and the
                    ' current value of the tag named in cell 20 at the same index, or 0 for
                    ' NotSet.
                    If obje.Series(I).Type = 15 Or obje.Series(I).Type = 16 Then
                        PiePointName(I) = obje.Series(I).name
                        Columns = Split(DataGridView1.Rows(obje_satır).Cells(20).Value, Chr(2))
                        If Columns(I) <> "NotSet" Then
                            TagID = Array.IndexOf(Tag_Creator.TagTableTagName, Columns(I))
                            Max = Tag_Creator.DataGridView1.Rows(TagID).Cells(3).Value
                        Else
                            Max = 0
                        End If
                        PiePointValue(I) = Val(Max)
                        Satir = "Pie"
                        obje.Series(I).Points.Clear()
                        ' Kolon keeps the first pie series in this area, and all collected points
                        ' are bound to that one series below.
                        If Kolon = "" Then
                            Kolon = obje.Series(I).name
                        End If
                    End If
                End If
            Next I

            If Satir = "Pie" Then
                obje.Series(Kolon).Points.DataBindXY(PiePointName, PiePointValue)
                Kolon = ""
                Satir = ""
                ReDim PiePointValue(obje.Series.Count)
                ReDim PiePointName(obje.Series.Count)
            Else
                ' Only the first series in the area decides the X axis, because of Exit For; cell
                ' 23 holds one X column per area.
                For I = 0 To obje.Series.Count - 1
                    If obje.Series(I).ChartArea = obje.ChartAreas(J).Name Then
                        Columns = Split(DataGridView1.Rows(obje_satır).Cells(23).Value, Chr(2))
                        LastValueColumn = Columns(J)
                        ' X value types 8, 9 and 10 are treated as date/time axes, and all others
                        ' as numeric axes.
                        If obje.Series(I).XValueType = 8 Or obje.Series(I).XValueType = 9 Or obje.Series(I).XValueType = 10 Then
                            ' In live mode the maximum is the newest row time for a LastValue
                            ' axis. For a tag-driven axis it is the tag's value when the tag's
                            ' type is Date Time, and the current time otherwise.
                            If obje.tag.ToString.StartsWith("BlokeTime") = True Or obje.tag.ToString = "" Then
                                If Columns(J) = "LastValue" Then
                                    obje.ChartAreas(J).AxisX.Maximum = sonZaman.ToOADate
                                    LoadingTime = sonZaman
                                Else
                                    TagID = Array.IndexOf(Tag_Creator.TagTableTagName, Columns(J))
                                    If Tag_Creator.DataGridView1.Rows(TagID).Cells(2).Value = "Date Time" Then
                                        sonZaman = Tag_Creator.DataGridView1.Rows(TagID).Cells(3).Value
                                    Else
                                        sonZaman = Now
                                    End If
                                    obje.ChartAreas(J).AxisX.Maximum = sonZaman.ToOADate
                                    LoadingTime = sonZaman
                                End If
                            Else
                                ' A fixed window keeps its stored end time.
                                obje.ChartAreas(J).AxisX.Maximum = sonZaman.ToOADate
                                LoadingTime = sonZaman
                            End If
                            LastValueType = "DateTime"
                        Else
                            If Columns(J) = "LastValue" Then
                                ' A numeric axis ends at the newest LastValue, or at the named
                                ' tag's current value.
                                obje.ChartAreas(J).AxisX.Maximum = MaxLastValue
                            Else
                                TagID = Array.IndexOf(Tag_Creator.TagTableTagName, Columns(J))
                                Max = Tag_Creator.DataGridView1.Rows(TagID).Cells(3).Value
                                obje.ChartAreas(J).AxisX.Maximum = Val(Max)
                            End If
                            LastValueType = "LastValue"
                        End If
                        Exit For
                    End If
                Next

                'Scale Type Hesaplaniyor
                MaxAxisX = obje.ChartAreas(J).AxisX.Maximum
                ' Cell 9 chooses where the window length comes from: 1 reads a tag whose index is
                ' in cell 28 (-1 means length 1); otherwise it is cell 10 plus one, so a stored 59
                ' gives 60.
                Columns = Split(DataGridView1.Rows(obje_satır).Cells(9).Value, Chr(2))
                If Val(Columns(J)) = 1 Then
                    Columns = Split(DataGridView1.Rows(obje_satır).Cells(28).Value, Chr(2))
                    If Columns(J) = -1 Then
                        UnitCount = 1
                    Else
                        TagID = Columns(J)
                        UnitCount = Tag_Creator.DataGridView1.Rows(TagID).Cells(3).Value
                    End If
                Else
                    Columns = Split(DataGridView1.Rows(obje_satır).Cells(10).Value, Chr(2))
                    UnitCount = Columns(J) + 1
                End If

                If obje.tag.ToString.StartsWith("BlokeTime") = True Or obje.tag.ToString = "" Then
                    If LastValueType = "LastValue" Then
                        ' Numeric window: a maximum of 500 with length 60 gives a minimum of 440.
                        obje.ChartAreas(J).AxisX.Minimum = MaxAxisX - UnitCount
                    Else
                        ' Cell 11 gives the time unit per area: 0 seconds, 1 minutes, 2 hours, 3
                        ' days. With unit 1 and length 60, the minimum is one hour before
                        ' LoadingTime; any other unit leaves MinAxisX unchanged.
                        Columns = Split(DataGridView1.Rows(obje_satır).Cells(11).Value, Chr(2))
                        If Columns(J) = 0 Then
                            MinAxisX = LoadingTime.AddSeconds(-UnitCount)
                        End If
                        If Columns(J) = 1 Then
                            MinAxisX = LoadingTime.AddMinutes(-UnitCount)
                        End If
                        If Columns(J) = 2 Then
                            MinAxisX = LoadingTime.AddHours(-UnitCount)
                        End If
                        If Columns(J) = 3 Then
                            MinAxisX = LoadingTime.AddDays(-UnitCount)
                        End If
                        obje.ChartAreas(J).AxisX.Minimum = MinAxisX.ToOADate
                    End If
                Else
                    ' A fixed window takes its start from the Tag.
                    MinAxisX = Str(0)
                    obje.ChartAreas(J).AxisX.Minimum = MinAxisX.ToOADate
                End If

                UnitCount = obje.ChartAreas(J).AxisX.Minimum

                'X field icin ValueType lazim, value type icin X field gerekli
                'kolon sayisi belirlenmesi icin ValueType lazim

                If LastValueType = "LastValue" Then
                    ' Counts the rows inside the window so they can be compared with the point
                    ' budget.
                    SQL_Select_Script = "SELECT COUNT(*) FROM " & ChartTableName(5) & " WHERE [LastValue] between '" & UnitCount & "' and '" & MaxAxisX & "'"
                Else
                    SQL_Select_Script = "SELECT COUNT(*) FROM " & ChartTableName(5) & " WHERE [DateTime] between '" & MinAxisX.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & "' and '" & LoadingTime.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & "'"
                End If

                Dim sqlCmd4 As New SqlCommand(SQL_Select_Script, SqlConnection)
                VeriMiktari = sqlCmd4.ExecuteScalar
                ' AxisBoyHesapla gives the point budget for this area; it is capped at 1024 and
                ' falls back to the chart width when below 1.
                VeriMiktariID = AxisBoyHesapla(J, MaxAxisX, UnitCount)
                On Error GoTo HATA

                If VeriMiktariID > 1024 Then
                    VeriMiktariID = 1024
                End If

                If VeriMiktariID < 1 Then
                    VeriMiktariID = obje.Width
                End If

                ' Integer assignment rounds, so the next check turns it into a floor: 2900 rows
                ' over 1024 points gives 2.83, rounded to 3, and since 3 × 1024 exceeds 2900 it
                ' drops to 2. A positive result means there are more rows than points, so rows are
                ' averaged.
                VeriAdedi = VeriMiktari / VeriMiktariID 'Row adeti
                If VeriAdedi * VeriMiktariID > VeriMiktari Then
                    VeriAdedi -= 1
                End If

                Columns = Split(DataGridView1.Rows(obje_satır).Cells(20).Value, Chr(2))
                ' Cell 3 as 0 or empty makes the X column LastValue or DateTime, matching the axis
                ' kind; cell 20 lists one value column per series.
                If Val(DataGridView1.Rows(obje_satır).Cells(3).Value) = Nothing Then 'Eger Tag yoksa
                    LastValueColumn = LastValueType
                End If

                AvgCreated = False
                If VeriAdedi > 0 Then ' Veri Var mi?
                    If LastValueType <> "LastValue" Then 'Eger X axiste ki scale last value degilse
                        ' Only the second assignment counts: the window in milliseconds divided by
                        ' the budget, so one hour over 1024 points gives 3516 ms.
                        sayac = obje.ChartAreas(J).AxisX.Maximum - obje.ChartAreas(J).AxisX.Minimum
                        DateDiv = LoadingTime.Subtract(MinAxisX)
                        sayac = DateDiv.TotalMilliseconds / VeriMiktariID
                    End If

                    ' In live mode a positive BlokeTime count is lowered by the timer interval and
                    ' the rest of this area is skipped. With 3516 and a 1000 ms timer, four ticks
                    ' skip before the query runs again.
                    If (obje.tag.ToString.StartsWith("BlokeTime") = True Or obje.tag.ToString = "") Then
                        Condition_Field = Split(obje.tag.ToString, ":")
                        If Condition_Field.Length > 1 Then
                            If Condition_Field(1) > 0 Then
                                obje.tag = "BlokeTime:" & Condition_Field(1) - RefreshTimer.Interval
                                Continue For
                            End If
                        End If
                    End If

                    ' For local tables, a value column whose tag type in Tag_Creator's grid is
                    ' Boolean skips averaging and uses the raw query; the last element of the
                    ' split list is not checked.
                    If ChartTableName(0) <> "Remote" Then
                        For I = 0 To Columns.Length - 2
                            TagID = Array.IndexOf(Tag_Creator.TagTableTagName, Columns(I))
                            If TagID > -1 Then
                                'Eger Kolon Boolean ise calistir degilse denege gerek yok
                                If Tag_Creator.DataGridView1.Rows(TagID).Cells(2).Value = "Boolean" Then
                                    GoTo DevamClientilgix
                                End If
                            End If
                        Next
                    End If

                    ' Rows are numbered by LastValue and integer-divided by VeriAdedi+1, so with
                    ' VeriAdedi 2, rows 1–3 form bucket 0 and rows 4–6 form bucket 1. The outer
                    ' SELECT takes each bucket's minimum X and the average of each value column.
                    SQL_Select_Script = "WITH OrderedRows AS ( " &
                                        "SELECT (Row_Number() OVER (ORDER BY LastValue ASC) - 1) / " & VeriAdedi + 1 & " As LastValue2 ," &
                                        LastValueColumn & ","

                    KolonColumns = New ArrayList
                    OrderByAvg = ""
                    For I = 0 To obje.Series.Count - 1
                        If obje.Series(I).ChartArea = obje.ChartAreas(J).Name Then
                            ' A column shared by several series in the area is selected and
                            ' averaged only once.
                            If KolonColumns.IndexOf(Columns(I)) = -1 Then
                                KolonColumns.Add(Columns(I))
                                SQL_Select_Script = SQL_Select_Script & Columns(I) & ","
                                'Avg Name
                                OrderByAvg = OrderByAvg & ", Avg(" & Columns(I) & ")" & " as " & Columns(I)
                            End If
                        End If
                    Next

                    ' Overwrites the trailing comma with a space before FROM.
                    Mid(SQL_Select_Script, SQL_Select_Script.Length, 1) = " "
                    SQL_Select_Script = SQL_Select_Script & "FROM " & ChartTableName(5) & " WHERE "

                    If LastValueType = "LastValue" Then
                        ' The closing parenthesis ends the WITH block.
                        SQL_Select_Script = SQL_Select_Script & LastValueColumn & " between '" & UnitCount & "' and " & "'" & MaxAxisX & "')"
                    Else
                        SQL_Select_Script = SQL_Select_Script & LastValueColumn & " between '" & MinAxisX.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & "' and " & "'" & LoadingTime.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & "')"
                    End If

                    SQL_Select_Script = SQL_Select_Script & " SELECT min(" & LastValueColumn & ") as " & LastValueColumn & OrderByAvg & " " &
                        "From OrderedRows GROUP BY LastValue2 order by LastValue2 ASC"


                    ' Stores the per-point interval so the throttle above delays the next
                    ' aggregated reload of a date/time chart.
                    If LastValueType <> "LastValue" Then
                        If obje.tag.ToString.StartsWith("BlokeTime") = True Or obje.tag.ToString = "" Then
                            obje.tag = "BlokeTime:" & sayac
                        End If
                    End If

                    GoTo LoadChart
                End If
DevamClientilgix:

                ' Raw query: the X column and each distinct value column, without averaging.
                SQL_Select_Script = "SELECT [" & LastValueColumn & "],"

                AvgColumns = New ArrayList
                For I = 0 To obje.Series.Count - 1
                    If obje.Series(I).ChartArea = obje.ChartAreas(J).Name Then
                        If AvgColumns.IndexOf(Columns(I)) = -1 Then
                            AvgColumns.Add(Columns(I))
                            SQL_Select_Script = SQL_Select_Script & "[" & Columns(I) & "],"
                            AvgCreated = True
                        End If

                    End If

                Next

                ' An area with no series has nothing to query and is skipped.
                If AvgCreated = False Then Continue For

                Mid(SQL_Select_Script, SQL_Select_Script.Length, 1) = " "
                SQL_Select_Script = SQL_Select_Script & "FROM " & ChartTableName(5) & " WHERE ["
                If LastValueType = "LastValue" Then
                    SQL_Select_Script = SQL_Select_Script & LastValueColumn & "] between '" _
                    & UnitCount & "' and " & "'" & MaxAxisX & "'"
                Else
                    SQL_Select_Script = SQL_Select_Script & LastValueColumn & "] between '" _
                    & MinAxisX.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & "' and " & "'" & LoadingTime.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US")) & "'"
                End If

LoadChart:
                'Eger Order By ile siralanacaksa
                OrderBySıra = 0
                ' With several areas, each non-pie series gets its own reader, because a data
                ' reader can be read only once; the X column and that series' value column from
                ' Columns are bound, and the reader is then closed.
                If obje.ChartAreas.Count > 1 Then
                    For I = 0 To obje.Series.Count - 1
                        If obje.Series(I).ChartArea = obje.ChartAreas(J).Name Then
                            If obje.Series(I).Type <> 15 And obje.Series(I).Type <> 16 Then
                                SqlCmd = New SqlCommand(SQL_Select_Script, SqlConnection)
                                xaxis_first = SqlCmd.ExecuteReader()

                                If OrderBySıra = 1 OrElse (OrderBySıra <> 2 AndAlso (obje.Series(I).XValueType = 8 Or obje.Series(I).XValueType = 9 Or obje.Series(I).XValueType = 10)) Then
                                    OrderBySıra = 1
                                    obje.Series(I).Points.DataBindXY(xaxis_first, LastValueColumn, xaxis_first, Columns(I))
                                Else
                                    OrderBySıra = 2
                                    obje.Series(I).Points.DataBindXY(xaxis_first, LastValueColumn, xaxis_first, Columns(I))
                                End If
                                xaxis_first.Close()
                            End If
                        End If
                    Next
                Else
                    ' With one area, each non-pie series takes the X column as ValueMemberX, and
                    ' the whole chart binds to the query command.
                    For I = 0 To obje.Series.Count - 1
                        If obje.Series(I).ChartArea = obje.ChartAreas(J).Name Then
                            If obje.Series(I).Type <> 15 And obje.Series(I).Type <> 16 Then
                                obje.Series(I).ValueMemberX = LastValueColumn
                                OrderBySıra = 1
                            End If
                        End If
                    Next

                    If OrderBySıra > 0 Then
                        SqlConnection.Close()
                        Dim SqlCmdBind As New SqlCommand(SQL_Select_Script, SqlConnection)
                        obje.DataSource = SqlCmdBind
                        obje.DataBind()
                        SqlCmdBind.Connection.Close()
                    End If
                End If
            End If
        Next J
        SqlConnection.Close()
        Exit Sub

' Error path: if the remote server had answered, the chart is disabled for later refreshes;
' otherwise this chart's ChartSrvConnErr flag flips so the next call tries the other server.
HATA:
        If SqlConnection IsNot Nothing Then SqlConnection.Close()
        If SqlBaglantiDurum = True Then
            DissableGrfIndex(obje_satır) = True
        Else
            Dim tableIndis As Integer = ChartSrvConnErrChartName.IndexOf(obje.Name)
            If tableIndis > -1 Then
                If ChartSrvConnErr(tableIndis) Then
                    ChartSrvConnErr(tableIndis) = False
                Else
                    ChartSrvConnErr(tableIndis) = True
                End If

            End If
        End If
    End Sub


End Class
