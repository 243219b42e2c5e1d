' Builds an Excel workbook from a DataGridView on a background worker, then passes the saved file
' to Report_Email_Send once the worker finishes. ExcelYokBackWorker_DoWork reads its inputs from
' an argument array. One row of a settings grid decides what it writes, where it saves and whether
' the file is opened. It returns an ArrayList of the file path and that settings row index only
' when mailing is enabled. Both RunWorkerCompleted handlers lower the shared RaporCnt counter and
' turn that result into a comma-separated address list taken from the matching row of
' ControlPanel.ReportDatagrid.
Imports OfficeOpenXml

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when a report worker ends. The counter is lowered before anything else, so it drops
    ''' even when no mail is sent. If the result is Nothing, reading e.Result.Count raises an error,
    ''' On Error jumps to hata, and the mail is skipped without any message.
    ''' </summary>
    Private Sub ExcelRaporBackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error GoTo hata

        If RaporCnt > 0 Then
            RaporCnt -= 1
        End If

        ' A result with two items, the file path and then the settings row index, means mailing
        ' was requested for that row.
        If e.Result.Count > 1 Then

            Dim newstr() As String
            Dim a As Integer
            Dim Email As String
            ' Cell 28 holds the addresses separated by Chr(2). The loop stops before the last
            ' piece, so "a@x" & Chr(2) & "b@y" & Chr(2) splits into three pieces, the last one
            ' empty, and Email becomes "a@x,b@y," before the trailing comma is cut.
            newstr = Split(ControlPanel.ReportDatagrid.Rows(e.Result(1)).Cells(28).Value, Chr(2))

            For a = 0 To newstr.Length - 2
                Email = Email & newstr(a) & ","
            Next
            ' Email starts as Nothing, which VB treats as equal to "", so an empty address list
            ' sends nothing.
            If Email <> "" Then
                Email = Mid(Email, 1, Email.Length - 1)
                Report_Email_Send(Email, e.Result(0), CInt(e.Result(1)))
            End If

        End If

hata:
    End Sub

    ''' <summary>
    ''' Expects e.Argument to hold, in this order: whether to write the grid body, the source grid,
    ''' the settings row index, the settings grid, the user name, the tag-name array and the grid
    ''' passed to Excel_Val_Getir.
    ''' </summary>
    Private Sub ExcelYokBackWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim ReportCalculator As Boolean = e.Argument(0)
        Dim DataGrid As DataGridView = e.Argument(1)
        Dim SatirNo As Integer = e.Argument(2)
        Dim SettingsDatagrid As DataGridView = e.Argument(3)
        Dim user_name As String = e.Argument(4)
        Dim tag_names() As String = e.Argument(5)
        Dim ControlDGV As DataGridView = e.Argument(6)

        Dim YeniPath As String
        Dim CultureIetfLanguageTag As String = System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag
        Dim newpackage As ExcelPackage = Nothing

        Try

            ' Cell 23 of the settings row gates the whole report. When it is False the method
            ' returns before any package is created, e.Result stays unset, and the Finally block
            ' has nothing to dispose.
            If SettingsDatagrid.Rows(SatirNo).Cells(23).Value = False Then
                MsgBox("Create Excel report from template not possible. Because Excel not installed!")
                Exit Sub
            End If

            newpackage = New ExcelPackage
            newpackage.Workbook.Worksheets.Add("Sheet 1")

            ' Row 1 of the sheet holds the settings row's cell 0, the user name and the current
            ' time in the general "G" pattern of the current culture.
            Dim strings() As Object = New Object() {SettingsDatagrid.Rows(SatirNo).Cells(0).Value, user_name, (Now.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture(CultureIetfLanguageTag)))}
            Dim i As Integer

            For i = 1 To strings.Length
                newpackage.Workbook.Worksheets.Item(1).Cells(1, i).Value = strings(i - 1).ToString
            Next

            Dim ReportCalculatorCol() As Double
            ReDim ReportCalculatorCol(DataGrid.ColumnCount - 1)
            Dim SonSatir As Integer
            ' SonSatir is subtracted from RowCount to find the last data row. With
            ' AllowUserToAddRows, the grid's final row is the empty new-row placeholder and must
            ' be left out.
            If DataGrid.AllowUserToAddRows = True Then
                SonSatir = 2
            Else
                SonSatir = 1
            End If

            If ReportCalculator = True Then

                Dim ColumnCount As Integer = DataGrid.ColumnCount
                ReDim strings(ColumnCount - 1)
                Dim a As Integer

                ' Row 2 carries the column headers. Data rows start at sheet row 3, so grid row r
                ' lands on sheet row r + 3.
                For a = 0 To DataGrid.ColumnCount - 1
                    strings(a) = DataGrid.Columns(a).HeaderText
                Next

                For i = 1 To strings.Length
                    newpackage.Workbook.Worksheets.Item(1).Cells(2, i).Value = strings(i - 1).ToString
                Next

                Dim RowIndex As Integer
                Dim colindex As Integer
                For RowIndex = 0 To DataGrid.RowCount - SonSatir

                    For colindex = 0 To ColumnCount - 1
                        ' Each value is classed as numeric, date or text, and dates are first
                        ' parsed with the current culture. Every cell is then written through
                        ' ToString, so the sheet stores text in all cases.
                        If IsNumeric(DataGrid.Rows(RowIndex).Cells(colindex).Value) Then
                            strings(colindex) = DataGrid.Rows(RowIndex).Cells(colindex).Value
                        ElseIf IsDate(DataGrid.Rows(RowIndex).Cells(colindex).Value) Then
                            Dim time As DateTime = DateTime.Parse(DataGrid.Rows(RowIndex).Cells(colindex).Value, New System.Globalization.CultureInfo(CultureIetfLanguageTag, False))
                            strings(colindex) = time
                        Else
                            strings(colindex) = Convert.ToString(DataGrid.Rows(RowIndex).Cells(colindex).Value)
                        End If

                        ' When cell 29 is True, numeric cells are summed per column into
                        ' ReportCalculatorCol for the summary row.
                        If SettingsDatagrid.Rows(SatirNo).Cells(29).Value = True Then
                            If IsNumeric(DataGrid.Rows(RowIndex).Cells(colindex).Value) Then
                                ReportCalculatorCol(colindex) += DataGrid.Rows(RowIndex).Cells(colindex).Value
                            End If
                        End If

                    Next

                    For i = 1 To strings.Length
                        newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 3, i).Value = strings(i - 1).ToString
                    Next


                Next

                ' After the For loop, RowIndex is one past its end value, so RowIndex + 3 is the
                ' sheet row right after the data. For example, RowCount 5 with the placeholder
                ' gives SonSatir 2, data rows 0 to 3 on sheet rows 3 to 6, RowIndex 4 after the
                ' loop, and the summary on row 7. With cell 29 False that row stays empty.
                If SettingsDatagrid.Rows(SatirNo).Cells(29).Value = True Then


                    For a = 0 To DataGrid.ColumnCount - 1

                        strings(a) = ""

                        ' The first data row alone decides how each column is summarised. A number
                        ' gives the column sum. A date in both the first and last rows gives their
                        ' difference. Anything else leaves the cell empty.
                        If IsNumeric(DataGrid.Rows(0).Cells(a).Value) Then
                            strings(a) = ReportCalculatorCol(a).ToString
                        ElseIf IsDate(DataGrid.Rows(0).Cells(a).Value) And IsDate(DataGrid.Rows(DataGrid.RowCount - SonSatir).Cells(a).Value) Then
                            Dim Start As DateTime = DataGrid.Rows(0).Cells(a).Value
                            Dim End_ As DateTime = DataGrid.Rows(DataGrid.RowCount - SonSatir).Cells(a).Value

                            Dim diffResult = End_.Subtract(Start)

                            ' Whole days are taken out first because GetTime_from_ms shows only
                            ' hours down to milliseconds. For 1.5 days, Day is 1 and 43,200,000 ms
                            ' remain, giving "Diff=1 day 12:0:0.0" with a colon separator. A
                            ' negative span, where the last date is before the first, leaves the
                            ' cell empty.
                            If diffResult.TotalDays >= 1 Then

                                Dim Day As Integer
                                Day = CInt(Int(diffResult.TotalDays))
                                strings(a) = "Diff" & "=" & Day & " day " & GetTime_from_ms(diffResult.TotalMilliseconds - (Day * 86400000.0))

                            ElseIf diffResult.TotalMilliseconds >= 0 Then

                                strings(a) = "Diff" & "=" & GetTime_from_ms(diffResult.TotalMilliseconds)

                            End If



                        End If

                    Next

                    For i = 1 To strings.Length
                        newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 3, i).Value = strings(i - 1).ToString
                    Next


                End If

                ' Five footer rows follow, at RowIndex + 4 to RowIndex + 8. Each pairs a settings
                ' cell for column 1 (cells 30 to 34) with one for column 2 (cells 35 to 39). The
                ' array is cleared before each row so values from the previous row are not written
                ' again.
                Dim b As Integer
                For b = 0 To strings.Length - 1
                    strings(b) = ""
                Next

                ' Empty text or "NotSet" means no value for this position, and the found index is
                ' what Excel_Val_Getir uses to produce the value.
                If SettingsDatagrid.Rows(SatirNo).Cells(30).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(30).Value <> "NotSet" Then

                    ' The setting is looked up by its name in tag_names. If the name is not
                    ' found, the cell stays empty.
                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(30).Value)

                    If index > -1 Then
                        strings(0) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                If SettingsDatagrid.Rows(SatirNo).Cells(35).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(35).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(35).Value)

                    ' The second column is filled only when the source grid has at least two
                    ' columns, since strings has one slot per grid column.
                    If index > -1 And strings.Length > 1 Then
                        strings(1) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If


                For i = 1 To strings.Length
                    newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 4, i).Value = strings(i - 1).ToString
                Next

                For b = 0 To strings.Length - 1
                    strings(b) = ""
                Next

                If SettingsDatagrid.Rows(SatirNo).Cells(31).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(31).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(31).Value)

                    If index > -1 Then
                        strings(0) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                If SettingsDatagrid.Rows(SatirNo).Cells(36).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(36).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(36).Value)

                    If index > -1 And strings.Length > 1 Then
                        strings(1) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                For i = 1 To strings.Length
                    newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 5, i).Value = strings(i - 1).ToString
                Next

                For b = 0 To strings.Length - 1
                    strings(b) = ""
                Next

                If SettingsDatagrid.Rows(SatirNo).Cells(32).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(32).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(32).Value)

                    If index > -1 Then
                        strings(0) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                If SettingsDatagrid.Rows(SatirNo).Cells(37).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(37).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(37).Value)

                    If index > -1 And strings.Length > 1 Then
                        strings(1) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                For i = 1 To strings.Length
                    newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 6, i).Value = strings(i - 1).ToString
                Next

                For b = 0 To strings.Length - 1
                    strings(b) = ""
                Next

                If SettingsDatagrid.Rows(SatirNo).Cells(33).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(33).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(33).Value)

                    If index > -1 Then
                        strings(0) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                If SettingsDatagrid.Rows(SatirNo).Cells(38).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(38).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(38).Value)

                    If index > -1 And strings.Length > 1 Then
                        strings(1) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                For i = 1 To strings.Length
                    newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 7, i).Value = strings(i - 1).ToString
                Next

                For b = 0 To strings.Length - 1
                    strings(b) = ""
                Next

                If SettingsDatagrid.Rows(SatirNo).Cells(34).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(34).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(34).Value)

                    If index > -1 Then
                        strings(0) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                If SettingsDatagrid.Rows(SatirNo).Cells(39).Value <> "" And SettingsDatagrid.Rows(SatirNo).Cells(39).Value <> "NotSet" Then

                    Dim index As Integer = Array.IndexOf(tag_names, SettingsDatagrid.Rows(SatirNo).Cells(39).Value)

                    If index > -1 And strings.Length > 1 Then
                        strings(1) = Excel_Val_Getir(index, CultureIetfLanguageTag, ControlDGV)
                    End If

                End If

                For i = 1 To strings.Length
                    newpackage.Workbook.Worksheets.Item(1).Cells(RowIndex + 8, i).Value = strings(i - 1).ToString
                Next

            End If


            ' The file name is the settings row's cell 0, then a space and the month, day, year,
            ' hour, minute, second and millisecond joined by dots without zero padding. The file
            ' is saved in the folder named in cell 25.
            YeniPath = " " & Now.Month & "." & Now.Day & "." & Now.Year & " " & Now.Hour & "." & Now.Minute & "." & Now.Second & "." & Now.Millisecond
            YeniPath = SettingsDatagrid.Rows(SatirNo).Cells(25).Value & "\" & SettingsDatagrid.Rows(SatirNo).Cells(0).Value & YeniPath
            YeniPath = YeniPath & ".xlsx"
            Dim xlFile As New System.IO.FileInfo(YeniPath)
            newpackage.SaveAs(xlFile)

            ' When cell 26 is True, the saved file is started through the shell with a fixed
            ' argument string.
            If SettingsDatagrid.Rows(SatirNo).Cells(26).Value = True Then


                If My.Computer.FileSystem.FileExists(YeniPath) Then
                    Process.Start(YeniPath, "DralaLio")
                End If

            End If


            ' Cell 27 set to True requests mailing, and this two-item result is what the
            ' completion handler checks with Count > 1. Otherwise e.Result is left unset.
            If YeniPath <> "" And SettingsDatagrid.Rows(SatirNo).Cells(27).Value = True Then

                Dim arraylist As New Collections.ArrayList


                arraylist.Add(YeniPath)
                arraylist.Add(SatirNo)
                e.Result = arraylist


            End If

        Catch ex As Exception

            ' Any failure, including a save error, is shown in a message box. No result is set, so
            ' no mail follows.
            MsgBox(ex.Message)

        Finally

            ' Releases the package whether the save worked or not, and also after an exception.
            If newpackage IsNot Nothing Then
                newpackage.Dispose()
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Follows the same steps as the other completion handler: it lowers RaporCnt, then mails the
    ''' path in e.Result(0) to the addresses in cell 28 of ControlPanel.ReportDatagrid row
    ''' e.Result(1).
    ''' </summary>
    Private Sub ExcelYokBackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error GoTo hata

        If RaporCnt > 0 Then
            RaporCnt -= 1
        End If

        If e.Result.Count > 1 Then

            Dim newstr() As String
            Dim a As Integer
            Dim Email As String
            newstr = Split(ControlPanel.ReportDatagrid.Rows(e.Result(1)).Cells(28).Value, Chr(2))

            For a = 0 To newstr.Length - 2
                Email = Email & newstr(a) & ","
            Next
            If Email <> "" Then
                Email = Mid(Email, 1, Email.Length - 1)
                Report_Email_Send(Email, e.Result(0), CInt(e.Result(1)))
            End If

        End If

hata:
    End Sub

    ''' <summary>
    ''' Adds the milliseconds to a zero DateTime, then joins hour, minute and second with the
    ''' current culture's time separator and puts a dot before the milliseconds, with no zero
    ''' padding. For example, 3,723,045 ms gives "1:2:3.45" with a colon. Whole days are dropped, so
    ''' callers remove them first. The return type is Object because none is declared.
    ''' </summary>
    Public Function GetTime_from_ms(ByVal toplam_ms As Double)

        Dim dtms As New DateTime
        dtms = dtms.AddMilliseconds(toplam_ms)

        Dim strseps As String
        strseps = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.TimeSeparator
        GetTime_from_ms = dtms.Hour & strseps & dtms.Minute & strseps & dtms.Second & "." & dtms.Millisecond

    End Function


End Class
