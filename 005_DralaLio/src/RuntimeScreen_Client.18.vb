' Runs a SQL query on a BackgroundWorker thread and turns the rows into a report grid, a chart, or
' both, without touching the form's own controls. The work is driven by a positional argument
' array. A style row in grid2 gives the grid its alternating row colours. A cell of obje_grid
' names the X-axis column for the chart. Everything the form needs is returned as a positional
' ArrayList in e.Result. An empty query, an empty grid result set or an error leaves e.Result
' unset or shortened, so the completion handler must check its length.
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Convert
Imports System.Data.OleDb
Imports System.IO.FileStream
Imports System.Drawing.Image
Imports Dundas.Gauges
Imports Dundas.Gauges.WinControl


Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Private Sub RaporBackWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' This handler only covers argument unpacking and chart lookup; from the connection setup
        ' onward Hata1 takes over so the connection is closed on failure.
        On Error GoTo Hata
        ' Argument 0 requests the chart and argument 1 requests the grid; indices 4, 6 and 7 of
        ' the argument array are never read here.
        Dim ch As Boolean = e.Argument(0)
        Dim cm As Boolean = e.Argument(1)
        Dim object_loop_sayisi As Integer
        Dim rapor_satiri As Integer
        Dim row_count As Integer
        Dim countx As Integer
        Dim satir_dizeleri As String()
        Dim row_count2 As Integer

        Dim grid As New DataGridView
        Dim chart As New Dundas.Charting.WinControl.Chart

        Dim obje_grid As DataGridView
        Dim grid2 As DataGridView

        object_loop_sayisi = e.Argument(2)
        obje_grid = e.Argument(3)

        grid2 = e.Argument(5)

        Dim connection_string As String
        connection_string = e.Argument(8)

        Dim query_text As String

        query_text = e.Argument(9)

        Dim x3 As Object

        x3 = e.Argument(10)

        ' The grid's name is later used to find its style row in grid2.
        If e.Argument(11) <> "" Then
            grid.Name = e.Argument(11)
        End If

        If e.Argument(12) <> "" Then
            ' Without argument 12 the chart stays a new empty Chart, so series handling below
            ' relies on it having series when ch is True.
            chart = ChartYapRapor(obje_satır_bul_rapor(e.Argument(12), grid2), grid2)
        End If

        Dim y As Integer = e.Argument(13)

        Dim x As Integer = e.Argument(14)

        Dim trender_adi As String = e.Argument(15)

        Dim MySQLConn As New System.Data.SqlClient.SqlConnection

        Dim newrow As ArrayList = New ArrayList

        On Error GoTo Hata1
        MySQLConn.ConnectionString = connection_string

        ' An empty query ends the work before the connection opens, and e.Result stays Nothing.
        If query_text = "" Then
            Exit Sub
        End If

        MySQLConn.Open()

        If cm = True Then


            Dim nwCmd2 As New SqlClient.SqlCommand(query_text, MySQLConn)

            Dim myReader2 As SqlClient.SqlDataReader = nwCmd2.ExecuteReader

            ' An empty result gives a two-element result (ch, chart name) instead of the full
            ' eleven-element list, and skips the chart even when ch is True.
            If myReader2.HasRows = False Then
                myReader2.Close()
                MySQLConn.Close()

                newrow.Add(ch)
                newrow.Add(e.Argument(12))
                e.Result = newrow
                Exit Sub

            End If

            ' Columns 0 and 1 of this grid2 row hold the cell styles applied to odd and even grid
            ' rows.
            rapor_satiri = obje_satır_bul_rapor(grid.Name, grid2)
            ' Columns get internal names Column1, Column2, … with the field names as header text.
            For i As Integer = 0 To myReader2.FieldCount - 1
                countx = countx + 1
                grid.Columns.Add("Column" & countx, myReader2.GetName(i).ToString)
            Next
            grid.AllowUserToAddRows = False

            Dim x2 As Boolean

            ' row_count2 only counts when x3 is empty; otherwise it stays 0 and every row keeps
            ' real values.
            If x3 = "" Then
                x2 = True
            End If

            ReDim satir_dizeleri(myReader2.FieldCount - 1)
            Do While myReader2.Read
                If x2 = True Then
                    row_count2 = row_count2 + 1
                End If
                ' With counting on, rows 1–7 show data, rows 8–10 show "Demo", then the counter
                ' resets, so the pattern repeats every ten rows.
                If row_count2 < 8 Then
                    For i As Integer = 0 To myReader2.FieldCount - 1
                        ' Milliseconds are appended padded to three digits, e.g. 5 ms gives ".005"
                        ' and 45 ms gives ".045"; whole-second values use the default DateTime
                        ' text.
                        If myReader2.GetFieldType(i).ToString = "System.DateTime" Then
                            If IsDBNull(myReader2(i)) = False Then
                                Dim dd As DateTime = myReader2.GetDateTime(i)
                                If dd.Millisecond = 0 Then
                                    satir_dizeleri(i) = dd.ToString
                                Else
                                    If dd.Millisecond < 10 Then
                                        satir_dizeleri(i) = dd & ".00" & dd.Millisecond
                                    ElseIf dd.Millisecond < 100 Then
                                        satir_dizeleri(i) = dd & ".0" & dd.Millisecond
                                    Else
                                        satir_dizeleri(i) = dd & "." & dd.Millisecond
                                    End If
                                End If
                            Else
                                satir_dizeleri(i) = myReader2(i).ToString
                            End If
                        Else
                            satir_dizeleri(i) = myReader2(i).ToString
                        End If
                    Next
                Else
                    For i As Integer = 0 To myReader2.FieldCount - 1
                        satir_dizeleri(i) = "Demo"
                    Next
                    If row_count2 >= 10 Then
                        row_count2 = 0
                    End If
                End If
                grid.Rows.Add(satir_dizeleri)
                ' A failure while styling a row is skipped instead of ending the
                ' report.
                On Error Resume Next
                row_count = grid.RowCount - 1
                ' row_count is the index of the row just added; index 0, 2, … take column 1's
                ' style, odd indexes take column 0's.
                If (row_count Mod 2 = 0) Then
                    grid.Rows(row_count).DefaultCellStyle.ForeColor = grid2(1, rapor_satiri).Style.ForeColor

                    grid.Rows(row_count).DefaultCellStyle.BackColor = grid2(1, rapor_satiri).Style.BackColor
                Else
                    grid.Rows(row_count).DefaultCellStyle.ForeColor = grid2(0, rapor_satiri).Style.ForeColor
                    grid.Rows(row_count).DefaultCellStyle.BackColor = grid2(0, rapor_satiri).Style.BackColor
                End If
                On Error GoTo Hata1
dsf:
            Loop
            On Error GoTo Hata1
            grid.AutoResizeColumns()


            myReader2.Close()
        End If

        Dim chart_summ_series As New ArrayList


        If ch = True Then
            chart.DataSource = Nothing
            ' The grid reader is already closed, so the same query runs again on the still-open
            ' connection.
            Dim nwcmd3 As New SqlClient.SqlCommand(query_text, MySQLConn)
            Dim myReader3 As SqlClient.SqlDataReader = nwcmd3.ExecuteReader

            If myReader3.HasRows = False Then
                myReader3.Close()
                MySQLConn.Close()
                Exit Sub
            End If

            ' The original series objects, followed by an array of their names as the last
            ' element, are returned so the caller can restore the chart.
            Dim orjinal_seri As String() = New String(chart.Series.Count - 1) {}

            For i As Integer = 0 To (chart.Series.Count - 1)
                chart_summ_series.Add(chart.Series(i))
                orjinal_seri(i) = chart.Series(i).Name
                chart.Series(chart.Series(i).Name).Points.Clear()
            Next

            chart_summ_series.Add(orjinal_seri)

            ' The chart is resized to one series per non-X field (FieldCount − 1). With 4 fields
            ' and 5 series, index 3 is removed twice, leaving 3. With 6 fields and 3 series,
            ' indices 3 and 4 are added, copying series 0's type.
            If myReader3.FieldCount - 1 < chart.Series.Count Then
                For i As Integer = myReader3.FieldCount - 1 To (chart.Series.Count - 1)
                    chart.Series.RemoveAt(myReader3.FieldCount - 1)
                Next
            ElseIf myReader3.FieldCount - 1 > chart.Series.Count Then
                For i As Integer = chart.Series.Count To myReader3.FieldCount - 2
                    chart.Series.Add("SacmaSapanSeri2" & i)
                    chart.Series(i).Type = chart.Series(0).Type

                Next
            End If

            ' Temporary unique names avoid a clash when series are renamed to field names in the
            ' next loop.
            For i As Integer = 0 To chart.Series.Count - 1
                chart.Series(i).Name = "SacmaSapanSeri" & i
            Next
            Dim kontrol As Integer = 0
            ' Cell 16 of the object row holds the X column name; every other field names the next
            ' series in column order until series run out.
            For i As Integer = 0 To myReader3.FieldCount - 1
                If obje_grid.Rows(object_loop_sayisi).Cells(16).Value <> myReader3.GetName(i).ToString Then
                    chart.Series(kontrol).Name = myReader3.GetName(i).ToString
                    kontrol = kontrol + 1
                    If kontrol > chart.Series.Count - 1 Then
                        Exit For
                    End If
                End If
            Next
            For i As Integer = 0 To chart.Series.Count - 1
                chart.Series(i).ValueMemberX = obje_grid.Rows(object_loop_sayisi).Cells(16).Value
            Next
            kontrol = 0
            ' kontrol becomes 1 only when the X column is a DateTime, so X values are read into a
            ' Date before plotting.
            For i As Integer = 0 To myReader3.FieldCount - 1
                If myReader3.GetName(i).ToString = obje_grid.Rows(object_loop_sayisi).Cells(16).Value Then
                    If myReader3.GetFieldType(i).ToString = "System.DateTime" Then
                        kontrol = 1
                        Exit For
                    End If
                End If
            Next

            Dim x_degeri As Date
            If kontrol = 1 Then
                While myReader3.Read
                    For j As Integer = 0 To chart.Series.Count - 1
                        ' Empty values, including DBNull, are skipped, so series may end up with
                        ' different point counts.
                        If myReader3(chart.Series(j).Name).ToString <> "" Then
                            x_degeri = myReader3(obje_grid.Rows(object_loop_sayisi).Cells(16).Value)
                            chart.Series(j).Points.AddXY(x_degeri, myReader3(chart.Series(j).Name))
                        End If
                    Next
                End While
            Else
                While myReader3.Read
                    For j As Integer = 0 To chart.Series.Count - 1
                        If myReader3(chart.Series(j).Name).ToString <> "" Then
                            chart.Series(j).Points.AddXY(myReader3(obje_grid.Rows(object_loop_sayisi).Cells(16).Value), myReader3(chart.Series(j).Name))
                        End If
                    Next
                End While
            End If

            myReader3.Close()

            ' NaN returns the X axis to automatic scaling for the new data.
            chart.ChartAreas(0).AxisX.Minimum = Double.NaN
            chart.ChartAreas(0).AxisX.Maximum = Double.NaN
            chart.DataSource = Nothing

        End If
        MySQLConn.Close()

        ' Result layout is ch, chart, cm, grid, style row, object index, PNG stream, saved series,
        ' y, x, trender name; the caller reads it by position.
        newrow.Add(ch)
        newrow.Add(chart)
        newrow.Add(cm)
        newrow.Add(grid)
        newrow.Add(rapor_satiri)
        newrow.Add(object_loop_sayisi)
        ' The stream stays empty unless the chart was built.
        Dim xx2 As New MemoryStream
        If ch = True Then
            chart.SaveAsImage(xx2, Dundas.Charting.WinControl.ChartImageFormat.Png)
        End If

        newrow.Add(xx2)
        newrow.Add(chart_summ_series)
        newrow.Add(y)
        newrow.Add(x)

        newrow.Add(trender_adi)
        e.Result = newrow

        Exit Sub
Hata1:
        ' Errors show a message box and close the connection, leaving e.Result unset.
        If Err.Description.ToString <> "" Then
            MsgBox(Err.Description)
        Else
            MsgBox("Report cannot creating!")
        End If

        On Error Resume Next
        MySQLConn.Close()
        Exit Sub

' Failures here happen before any connection exists, so there is nothing to close.
Hata:
        If Err.Description.ToString <> "" Then
            MsgBox(Err.Description)
        Else
            MsgBox("Report cannot creating!")
        End If
        Exit Sub
    End Sub

End Class
