' Builds a spreadsheet report on a background worker from a data grid and one row of a
' report-settings grid, then saves it and may open it or return its path for mailing. The settings
' row decides, by fixed cell index, whether to start from a blank workbook or an existing file,
' whether to add a column totals row, which tags fill five footer rows, the output folder, and
' whether to open or mail the result. While Excel is driven, the thread culture is set to Excel's
' UI language and restored afterwards. Date parsing and the title timestamp use the culture that
' was current on entry.
Imports DralaLio.Functions
Imports DralaLio.FTP
Imports DralaLio.Modbus
Imports DralaLio.CalibrationClass
Imports DralaLio.IndicatorClass
Imports DralaLio.OPCClass
Imports DralaLio.MitsubishiSerial_General
Imports DralaLio.Omron_General
Imports DralaLio.RecipeClass
Imports Microsoft.office.interop
Imports System.Threading
Imports System.IO
Imports dBAutoTrack.PDFWriter
Imports DralaLio.ScriptCommands

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an Excel report for one trigger row on a background worker. e.Argument holds, in
    ''' order: the header-mode flag, the data grid, the trigger row index, the tag grid, the user
    ''' name, the tag-name list and the parameter grid. e.Result is set only when mailing is
    ''' enabled.
    ''' </summary>
    Private Sub ExcelRaporBackWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim Column_Header_Fill_Mode As Boolean = e.Argument(0)
        Dim ExcelDetailDGW As DataGridView = e.Argument(1)
        Dim ExcelRaporTriggerCounter As Integer = e.Argument(2)
        Dim ExcelRaporExcelTagDGW As DataGridView = e.Argument(3)
        Dim user_name As String = e.Argument(4)
        Dim tag_names As String() = e.Argument(5)
        Dim ExcelRaporParamDGW As DataGridView = e.Argument(6)

        ' Saves the thread culture so the last line can restore it. That restore also runs after a
        ' caught failure, because the Catch block does not leave the method.
        Dim getCurrentCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim ExcelFileExtension As String

        Dim BrowseExcelPath_With_TagsName As String
        ' Declared as Object outside the Try so the Catch block can reach whichever instance was
        ' created. All later sheet writes are late-bound calls through it.
        Dim excel_app As Object = Nothing
        ' Captured before the thread culture is switched, so date parsing and the title timestamp
        ' keep the culture that was in effect on entry.
        Dim CurrentCultureInfoValueString As String = System.Globalization.CultureInfo.CurrentCulture.IetfLanguageTag
        Try
            ' This Excel instance only supplies its UI language ID. It is passed to
            ' AnaSayfa.KillExcell right after the culture is built, and the report uses a separate
            ' instance.
            Dim ObjAppl As New Microsoft.Office.Interop.Excel.Application()
            Dim NewCultureInfo As New System.Globalization.CultureInfo(ObjAppl.Application.LanguageSettings.LanguageID(Microsoft.Office.Core.MsoAppLanguageID.msoLanguageIDUI))
            AnaSayfa.KillExcell(ObjAppl)
            ' From here on, conversions on this thread use Excel's UI-language culture. The
            ' original culture is restored at the end.
            System.Threading.Thread.CurrentThread.CurrentCulture = NewCultureInfo

            Dim gelenVeriTopla() As String
            Dim dblsumTopla() As Double

            Dim ObjApp As Microsoft.Office.Interop.Excel.Application

            ' Cell 23 true starts from a new empty workbook and takes the extension from the Excel
            ' version. Otherwise the file named in cell 24 is opened, and its extension is reused
            ' when saving.
            If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(23).Value = True Then
                ObjApp = New Microsoft.Office.Interop.Excel.Application
                excel_app = ObjApp
                ObjApp.Workbooks.Add()

                ' Version is a string compared as a number: "11.0" gives .xls and "12.0" gives
                ' .xlsx.
                If ObjApp.Application.Version < 12 Then
                    ExcelFileExtension = ".xls"
                Else
                    ExcelFileExtension = ".xlsx"
                End If

            Else
                Dim ObjApp_ExcelOpen As Microsoft.Office.Interop.Excel.Application
                ObjApp_ExcelOpen = New Microsoft.Office.Interop.Excel.Application
                excel_app = ObjApp_ExcelOpen
                ObjApp_ExcelOpen.Workbooks.Open(ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(24).Value)

                ExcelFileExtension = System.IO.Path.GetExtension(ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(24).Value.ToString)

            End If
            ' Title row: report name from cell 0, the user name and the current time in "G"
            ' format.
            gelenVeriTopla = {ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(0).Value, user_name, Now.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture(CurrentCultureInfoValueString))}

            ' Resize(1, 3) turns A1 into A1:C1, so the three array items land side by side in one
            ' call.
            excel_app.Worksheets(1).cells(1, 1).Resize(1, 3).Value = gelenVeriTopla

            ' Holds one running total per grid column. The array starts at zero.
            dblsumTopla = New Double(ExcelDetailDGW.ColumnCount - 1) {}
            Dim baslangic_satiri As Integer
            ' With AllowUserToAddRows on, the grid's last row is the empty new-row placeholder.
            ' Subtracting 2 instead of 1 keeps it out. Example: RowCount 5 with the placeholder
            ' gives data rows 0 to 3.
            If ExcelDetailDGW.AllowUserToAddRows = True Then
                baslangic_satiri = 2
            Else
                baslangic_satiri = 1
            End If
            ' Headers, data rows, the totals row and the footers are written only in this mode.
            ' Otherwise the sheet gets just the title row before it is saved.
            If Column_Header_Fill_Mode = True Then
                Dim Arrcolumn_Count As Integer = ExcelDetailDGW.ColumnCount

                ' ReDim without Preserve resizes the buffer to the column count and clears it. The
                ' same buffer is then reused for every row written below. Because it is a String
                ' array, numbers and dates are stored as text.
                ReDim gelenVeriTopla(Arrcolumn_Count - 1)
                Dim currentColumn_Header As Integer
                For currentColumn_Header = 0 To ExcelDetailDGW.ColumnCount - 1 Step 1
                    gelenVeriTopla(currentColumn_Header) = ExcelDetailDGW.Columns(currentColumn_Header).HeaderText
                Next


                ' Headers go on sheet row 2, and data starts on row 3.
                excel_app.Worksheets(1).cells(2, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla

                Dim currentRow_RecData As Integer
                For currentRow_RecData = 0 To ExcelDetailDGW.RowCount - baslangic_satiri Step 1

                    For currentColumn_RecData = 0 To Arrcolumn_Count - 1 Step 1

                        ' Numbers are checked before dates, so a cell that passes IsNumeric is
                        ' never parsed as a date. Date text is parsed with the entry culture and
                        ' ignores user overrides.
                        If IsNumeric(ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value) Then
                            gelenVeriTopla(currentColumn_RecData) = ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value
                        ElseIf IsDate(ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value) Then
                            Dim parsed_date As Date = Date.Parse(ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value, New System.Globalization.CultureInfo(CurrentCultureInfoValueString, False))
                            gelenVeriTopla(currentColumn_RecData) = parsed_date
                        Else
                            gelenVeriTopla(currentColumn_RecData) = ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value
                        End If


                        ' Cell 29 turns on totals. Only numeric cells add to a column's total.
                        ' Example: values 2, "x" and 3.5 in one column give 5.5.
                        If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(29).Value = True Then
                            If IsNumeric(ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value) Then
                                dblsumTopla(currentColumn_RecData) += ExcelDetailDGW.Rows(currentRow_RecData).Cells(currentColumn_RecData).Value
                            End If
                        End If

                    Next
                    ' Grid row i goes to sheet row i + 3, below the title and header rows.
                    excel_app.Worksheets(1).cells(currentRow_RecData + 3, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla

                Next

                ' After the loop, the counter is one past the last data row. The totals row at
                ' counter + 3 therefore sits just below the data. Example: data rows 0 to 3 fill
                ' sheet rows 3 to 6, and totals go on row 7. The RowCount check makes sure at
                ' least one data row exists.
                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(29).Value = True And ExcelDetailDGW.RowCount >= baslangic_satiri Then
                    For currentvalue_dblsum = 0 To ExcelDetailDGW.ColumnCount - 1 Step 1
                        gelenVeriTopla(currentvalue_dblsum) = ""


                        ' The first data row sets each column's total type. A numeric cell gives
                        ' the sum. Dates in both the first and last data rows give the span
                        ' between them. Anything else leaves the cell blank.
                        If IsNumeric(ExcelDetailDGW.Rows(0).Cells(currentvalue_dblsum).Value) Then
                            gelenVeriTopla(currentvalue_dblsum) = dblsumTopla(currentvalue_dblsum).ToString

                        ElseIf IsDate(ExcelDetailDGW.Rows(0).Cells(currentvalue_dblsum).Value) And IsDate(ExcelDetailDGW.Rows(ExcelDetailDGW.RowCount - baslangic_satiri).Cells(currentvalue_dblsum).Value) Then
                            Dim date_0 As Date = Date.Parse(ExcelDetailDGW.Rows(0).Cells(currentvalue_dblsum).Value, New System.Globalization.CultureInfo(CurrentCultureInfoValueString, False))
                            Dim date_Last As Date = Date.Parse(ExcelDetailDGW.Rows(ExcelDetailDGW.RowCount - baslangic_satiri).Cells(currentvalue_dblsum).Value, New System.Globalization.CultureInfo(CurrentCultureInfoValueString, False))

                            Dim Diff_Date As System.TimeSpan = date_Last.Subtract(date_0)

                            ' A span of one day or more is shown as whole days plus the remainder
                            ' in ms. Example: 2.5 days gives "Diff=2 day " plus the text for
                            ' 43200000 ms. A negative span leaves the cell blank.
                            If Diff_Date.TotalDays >= 1 Then
                                ' Math.Floor drops the fraction before the Integer conversion, so
                                ' rounding cannot add a day. The remainder passed on is below
                                ' 86400000 ms.
                                Dim whole_days As Integer = Math.Floor(Diff_Date.TotalDays)
                                gelenVeriTopla(currentvalue_dblsum) = "Diff=" & whole_days & " day " & GetTime_from_ms(Diff_Date.TotalMilliseconds - (whole_days * 86400000.0))

                            Else
                                If Diff_Date.TotalMilliseconds >= 0 Then
                                    gelenVeriTopla(currentvalue_dblsum) = "Diff=" & GetTime_from_ms(Diff_Date.TotalMilliseconds)
                                End If
                            End If
                        End If

                    Next

                    excel_app.Worksheets(1).cells(currentRow_RecData + 3, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla
                End If

                ' The buffer is cleared so that footer rows carry only the two looked-up values.
                ' If totals are off, sheet row counter + 3 stays empty above the footers.
                For currentColumn_Fill = 0 To gelenVeriTopla.Length - 1 Step 1
                    gelenVeriTopla(currentColumn_Fill) = ""
                Next

                Dim currentColunm_index As Integer

                ' Five footer rows, at offsets +4 to +8, each take column A from cells 30 to 34
                ' and column B from cells 35 to 39. Each value is a tag name looked up in
                ' tag_names. Blank, "NotSet" or an unknown name leaves the cell empty.
                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(30).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(30).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(30).Value)

                    If currentColunm_index > -1 Then
                        gelenVeriTopla(0) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(35).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(35).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(35).Value)

                    ' The length check stops a one-column grid from getting a column B value,
                    ' since its buffer holds only column A.
                    If currentColunm_index > -1 And gelenVeriTopla.Length > 1 Then
                        gelenVeriTopla(1) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                ' The write spans the full column width, so the cleared columns to the right
                ' overwrite any template content on that row.
                excel_app.Worksheets(1).cells(currentRow_RecData + 4, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla
                For currentColumn_Fill = 0 To gelenVeriTopla.Length - 1 Step 1
                    gelenVeriTopla(currentColumn_Fill) = ""
                Next

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(31).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(31).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(31).Value)

                    If currentColunm_index > -1 Then
                        gelenVeriTopla(0) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If


                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(36).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(36).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(36).Value)

                    If currentColunm_index > -1 And gelenVeriTopla.Length > 1 Then
                        gelenVeriTopla(1) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                excel_app.Worksheets(1).cells(currentRow_RecData + 5, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla
                For currentColumn_Fill = 0 To gelenVeriTopla.Length - 1 Step 1
                    gelenVeriTopla(currentColumn_Fill) = ""
                Next

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(32).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(32).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(32).Value)

                    If currentColunm_index > -1 Then
                        gelenVeriTopla(0) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(37).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(37).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(37).Value)

                    If currentColunm_index > -1 And gelenVeriTopla.Length > 1 Then
                        gelenVeriTopla(1) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                excel_app.Worksheets(1).cells(currentRow_RecData + 6, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla

                For currentColumn_Fill = 0 To gelenVeriTopla.Length - 1 Step 1
                    gelenVeriTopla(currentColumn_Fill) = ""
                Next

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(33).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(33).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(33).Value)

                    If currentColunm_index > -1 Then
                        gelenVeriTopla(0) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(38).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(38).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(38).Value)

                    If currentColunm_index > -1 And gelenVeriTopla.Length > 1 Then
                        gelenVeriTopla(1) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                excel_app.Worksheets(1).cells(currentRow_RecData + 7, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla

                For currentColumn_Fill = 0 To gelenVeriTopla.Length - 1 Step 1
                    gelenVeriTopla(currentColumn_Fill) = ""
                Next

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(34).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(34).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(34).Value)

                    If currentColunm_index > -1 Then
                        gelenVeriTopla(0) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(39).Value <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(39).Value <> "NotSet" Then
                    currentColunm_index = Array.IndexOf(tag_names, ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(39).Value)

                    If currentColunm_index > -1 And gelenVeriTopla.Length > 1 Then
                        gelenVeriTopla(1) = Excel_Val_Getir(currentColunm_index, CurrentCultureInfoValueString, ExcelRaporParamDGW)
                    End If
                End If

                excel_app.Worksheets(1).cells(currentRow_RecData + 8, 1).Resize(1, Arrcolumn_Count).Value = gelenVeriTopla
            End If

            ' Builds the suffix from separate Now parts with no zero padding. For example, month 3
            ' and day 7 give " 3.7." and hour 9 gives "9.". The milliseconds at the end separate
            ' reports saved within the same second.
            Dim Save_Controll_Date_String As String = " " & Now.Month & "." & Now.Day & "." & Now.Year & " " & Now.Hour & "." & Now.Minute & "." & Now.Second & "." & Now.Millisecond

            ' The output folder comes from cell 25 and the base file name from the report name in
            ' cell 0, followed by the timestamp suffix and the extension chosen earlier.
            BrowseExcelPath_With_TagsName = ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(25).Value & "\" & ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(0).Value & Save_Controll_Date_String

            BrowseExcelPath_With_TagsName += ExcelFileExtension

            excel_app.ActiveWorkbook.SaveAs(BrowseExcelPath_With_TagsName)
            ' Excel is closed before the optional open, so the saved file is no longer held by
            ' this instance.
            excel_app.Quit()
            AnaSayfa.KillExcell(excel_app)
            ' Clearing the reference keeps the Catch block from killing the instance a second time
            ' if a later step fails.
            excel_app = Nothing
            ' Cell 26 opens the saved file with its associated program, passing "DralaLio" as the
            ' argument string. The file must exist first.
            If ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(26).Value = True Then
                If My.Computer.FileSystem.FileExists(BrowseExcelPath_With_TagsName) Then
                    System.Diagnostics.Process.Start(BrowseExcelPath_With_TagsName, "DralaLio")
                End If
            End If
            ' Cell 27 requests mailing. The result list holds the saved path first and the trigger
            ' row index second.
            If BrowseExcelPath_With_TagsName <> "" And ExcelRaporExcelTagDGW.Rows(ExcelRaporTriggerCounter).Cells(27).Value = True Then
                Dim MailReturnValues As New ArrayList
                MailReturnValues.Add(BrowseExcelPath_With_TagsName)
                MailReturnValues.Add(ExcelRaporTriggerCounter)
                e.Result = MailReturnValues
            End If
        Catch ex As Exception
            ' Errors are shown to the user and the report's Excel instance is closed. e.Result
            ' stays unset, so no mail follows a failed report.
            If excel_app IsNot Nothing Then
                AnaSayfa.KillExcell(excel_app)
            End If
            MsgBox(ex.Message)

        End Try
        ' Restores the culture saved on entry. The worker thread then continues with its original
        ' settings.
        System.Threading.Thread.CurrentThread.CurrentCulture = getCurrentCulture
    End Sub

End Class
