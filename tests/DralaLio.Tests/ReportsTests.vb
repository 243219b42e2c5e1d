Imports System.Reflection
Imports Xunit
Imports DralaLio
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects

' Reports and exports through the program's own forms (default instances): a runtime report to
' PDF from the SQL Server stand-in, the tag list's Excel export read back by its import, and the
' runtime grid's export. The files are read back with PDFsharp's reader and EPPlus.
<Collection("DralaLio forms")>
Public Class ReportsTests

    Private Shared ReadOnly boxes As New List(Of String)

    ' A timer that answers the program's modal boxes as a user would, one a tick, keeping their texts
    ' in boxes: Yes to a Yes/No question, OK to a message, the given file typed into a file dialog
    ' and opened, and the import's list of faults closed. Dispose it when done.
    Private Shared Function Answerer(ByVal file As String) As Windows.Forms.Timer
        boxes.Clear()
        Dim answer As New Windows.Forms.Timer With {.Interval = 100}
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms
                                        If box.GetType().Name = "MessageBoxForm" Then
                                            boxes.Add(CStr(box.GetType().GetField("msgbox_text", f).GetValue(box)))
                                            box.DialogResult = If(CType(box.GetType().GetField("msgbox_buttons", f).GetValue(box), MessageBoxButtons) = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
                                        ElseIf box.GetType().Name = "DialogForm" Then
                                            Dim dialog As FileDialog = box.GetType().GetField("owner", f).GetValue(box)
                                            CType(GetType(FileDialog).GetField("fileNameComboBox", f).GetValue(dialog), ComboBox).Text = file
                                            CType(GetType(FileDialog).GetField("openSaveButton", f).GetValue(dialog), Button).PerformClick()
                                        ElseIf box.Text = "Invalid Tag List Table." Then
                                            boxes.Add(box.Controls(0).Text)
                                            box.Close()
                                        Else
                                            Continue For
                                        End If
                                        Exit For
                                    Next
                                End Sub
        answer.Start()
        Return answer
    End Function

    ' The tag list exported to Excel by the tag editor (a workbook the Excel stand-in leaves in the
    ' documents folder when it shows it) is read back by the tag editor's import, the user
    ' answering its boxes: the tags changed since the export are as they were exported. A new
    ' project with a database of its own: the import saves the project and checks the database's
    ' tag columns.
    <Fact>
    Public Sub TagListExportedToExcelIsReadBackByTheImport()
        NewProjectWithDatabase()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "12.5", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Pump", "Boolean", "1", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Batch", "Usigned int16", "7", "Not Historical", "", "", "")
        tc.tag_say()
        Dim tags = Function() tc.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Take(8).Select(Function(c) CStr(c.Value)).ToArray).ToArray
        Dim exported As String()() = tags()
        Dim book As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Book1.xlsx")
        Dim start As Date = Now.AddSeconds(-1)
        Forms.AnaSayfa.OpenFileDialog1.FileName = IO.Path.Combine(TempDir("exceltest_"), "Plant.prj")
        Dim answer As Windows.Forms.Timer = Answerer(book)
        Try
            tc.ExportExcel.PerformClick()
            Assert.True(IO.File.Exists(book) AndAlso IO.File.GetLastWriteTime(book) >= start)
            tc.DataGridView1.Rows.RemoveAt(1)
            tc.DataGridView1.Rows(0).Cells(3).Value = "99"
            tc.ImportExcel.PerformClick()
            Assert.Equal({"Must be saved before import. Do you want to save?", "Import Successful!"}, boxes.ToArray)
            Assert.Equal(exported, tags())
            Assert.Equal({"Level", "Pump", "Batch"}, tc.TagTableTagName)
        Finally
            answer.Dispose()
            IO.File.Delete(book)
            Forms.AnaSayfa.kayıt_profil = False
        End Try
    End Sub

    ' Every text string drawn on the PDF's pages, as PDFsharp reads them back.
    Private Shared Function PdfTexts(ByVal path As String) As List(Of String)
        Dim texts As New List(Of String)
        Dim walk As Action(Of CObject) = Nothing
        walk = Sub(o)
                   If TypeOf o Is CString Then texts.Add(CType(o, CString).Value)
                   If TypeOf o Is CSequence Then
                       For Each x As CObject In CType(o, CSequence)
                           walk(x)
                       Next
                   End If
                   If TypeOf o Is COperator Then
                       For Each x As CObject In CType(o, COperator).Operands
                           walk(x)
                       Next
                   End If
               End Sub
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(path, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            For Each p As PdfSharp.Pdf.PdfPage In doc.Pages
                walk(ContentReader.ReadContent(p))
            Next
        End Using
        Return texts
    End Function

    ' A project with one screen drawn by draw, a new database on the SQL Server stand-in, and the
    ' runtime (professional licence, as the tests of the licensed drivers begin behind their gate)
    ' ready to open it. Returns the screen's row; Finish puts everything back.
    Private Shared Function NewScreen(ByVal draw As Action(Of DralaLio.Screen)) As Integer
        InternalTags(1)
        Dim row As Integer = NewScreenInNewProject("reporttest_")
        Dim s As New DralaLio.Screen
        s.screen_satır_no = row
        s.Show()
        draw(s)
        s.Close()
        NewDatabase()
        professional = Forms.AnaSayfa.Professional
        Forms.AnaSayfa.Professional = True
        Forms.Tag_Creator.Connected = True
        Forms.AnaSayfa.RuntimeAcik = True
        Return row
    End Function

    Private Shared professional As Boolean

    Private Shared Sub Finish(ByVal rs As RuntimeScreen, ByVal answer As Windows.Forms.Timer)
        CloseRuntime(rs)
        answer.Dispose()
        Forms.AnaSayfa.Professional = professional
        Forms.AnaSayfa.kayıt_profil = False
    End Sub

    ' A screen with a data grid and a button whose mouse-up runs the report of that name, after
    ' the statements have made its table; returns the screen's row.
    Private Shared Function ReportScreen(ByVal name As String, ByVal ParamArray statements() As String) As Integer
        Dim row As Integer = NewScreen(Sub(s)
                                           s.AddObject("Data Grid View", 10, 10)
                                           s.AddObject("Button", 10, 250)
                                           s.DataGridView1.Rows(s.obje_satır).Cells(19).Value = "MouseUp" & Chr(2) & "CreateReport/" & name & Chr(2)
                                       End Sub)
        Dim cp As ControlPanel = Forms.ControlPanel
        Using cn As New SqlClient.SqlConnection("Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";database=" & cp.ComboBox10.Text)
            cn.Open()
            For Each statement As String In statements
                Call New SqlClient.SqlCommand(statement, cn).ExecuteNonQuery()
            Next
        End Using
        Return row
    End Function

    ' Saves the report template of that name (made with the control panel's report wizard): the
    ' query fills the data grid of Screen_1 and is written to PDF in pdfDir and to Excel in excelDir,
    ' with a totals row where totals is set.
    Private Shared Sub SaveReport(ByVal name As String, ByVal query As String, ByVal pdfDir As String, ByVal excelDir As String, ByVal totals As Boolean)
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.ReportDatagrid.Rows.Clear()
        cp.ReportTemplate.Items.Clear()
        cp.ReportTemplate.Items.Add(name)
        cp.ReportTemplate.SelectedItem = name
        cp.Report_ServerName.Text = cp.TextBox6.Text
        cp.Report_Accunt.Text = "sa"
        cp.Report_Password.Text = cp.TextBox7.Text
        cp.Report_Databaselistesi.Text = cp.ComboBox10.Text
        cp.Report_Query.Text = query
        cp.ReportSelectScreen.Items.Clear()
        cp.ReportSelectScreen.Items.Add("Screen_1")
        cp.ReportSelectScreen.SelectedItem = "Screen_1"
        cp.ReportUseDatagrid.Checked = True
        cp.ReportSelectDatagrid.SelectedItem = "DataGridView_1"
        cp.UsePdf.Checked = True
        cp.TextBox20.Text = pdfDir
        cp.CheckBox8.Checked = True
        cp.TextBox21.Text = excelDir
        cp.ReportCheckBox_topla.Checked = totals
        cp.ButtonSave.PerformClick()
        Assert.Equal(1, cp.ReportDatagrid.RowCount)
    End Sub

    ' Presses the report button of the screen at row in the runtime, waits for the PDF and the
    ' workbook and, with no message box shown, runs check on them.
    Private Shared Sub PressReportButton(ByVal row As Integer, ByVal pdfDir As String, ByVal excelDir As String, ByVal check As Action)
        Dim old = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        Dim closer As Windows.Forms.Timer = Answerer("")
        Try
            rs.screen_satır_no = row
            rs.Show()
            Dim bt As Button = rs.Controls.Find("Button_1", True)(0)
            GetType(RuntimeScreen_Client).GetMethod("obje_MouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rs, New Object() {bt, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            PtyLine.WaitFor(Function() rs.RaporCnt = 0 AndAlso IO.Directory.GetFiles(pdfDir, "*.pdf").Length > 0 AndAlso IO.Directory.GetFiles(excelDir, "*.xlsx").Length > 0, 20000)
            Assert.True(boxes.Count = 0, String.Join("|", boxes))
            check()
        Finally
            Finish(rs, closer)
            Forms.ControlPanel.ReportDatagrid.Rows.Clear()
            Threading.SynchronizationContext.SetSynchronizationContext(old)
        End Try
    End Sub

    ' A screen with a data grid and a button whose mouse-up runs the report Batches; the report
    ' template fills the grid from a query and writes it to PDF and to Excel (without Excel: the
    ' EPPlus branch). Pressing the button in the runtime writes both files, holding the rows the
    ' query returned.
    <Fact>
    Public Sub RuntimeReportButtonWritesPdfAndExcelWithTheQuerysRows()
        Dim row As Integer = ReportScreen("Batches", "CREATE TABLE [Batches]([Product] nvarchar(20), [Amount] int)",
                                          "INSERT INTO [Batches] VALUES ('Flour', 120), ('Sugar', 45), ('Salt', 7)")
        Dim pdfDir As String = TempDir("reportpdf_")
        Dim excelDir As String = TempDir("reportxlsx_")
        SaveReport("Batches", "SELECT [Product], [Amount] FROM [Batches] WHERE [Amount] > 10", pdfDir, excelDir, False)
        PressReportButton(row, pdfDir, excelDir,
            Sub()
                Dim pdfs() As String = IO.Directory.GetFiles(pdfDir, "*.pdf")
                Assert.Single(pdfs)
                Assert.StartsWith("Batches ", IO.Path.GetFileName(pdfs(0)))
                Dim texts As List(Of String) = PdfTexts(pdfs(0))
                Assert.Contains("Batches", texts)
                Assert.Contains("Product", texts)
                Assert.Contains("Amount", texts)
                Assert.Contains("Flour", texts)
                Assert.Contains("120", texts)
                Assert.Contains("Sugar", texts)
                Assert.Contains("45", texts)
                Assert.DoesNotContain("Salt", texts)
                Dim xlsx() As String = IO.Directory.GetFiles(excelDir, "*.xlsx")
                Assert.Single(xlsx)
                Using book As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(xlsx(0)))
                    Dim cells = book.Workbook.Worksheets(1).Cells
                    Assert.Equal({"Batches", "Product", "Amount", "Flour", "120", "Sugar", "45", Nothing}, {cells(1, 1).Value, cells(2, 1).Value, cells(2, 2).Value, cells(3, 1).Value, cells(3, 2).Value, cells(4, 1).Value, cells(4, 2).Value, cells(5, 1).Value})
                End Using
            End Sub)
    End Sub

    ' The same report with totals on, over a time column whose first and last rows are exactly
    ' one day apart: the totals row of the PDF and of the workbook gives the span as one day.
    <Fact>
    Public Sub RuntimeReportTotalsGiveASpanOfExactlyOneDayAsOneDay()
        Dim row As Integer = ReportScreen("Shifts", "CREATE TABLE [Shifts]([Started] datetime, [Amount] int)",
                                          "INSERT INTO [Shifts] VALUES ('2024-03-01 06:00:00', 120), ('2024-03-02 06:00:00', 45)")
        Dim pdfDir As String = TempDir("reportpdf_")
        Dim excelDir As String = TempDir("reportxlsx_")
        Try
            SaveReport("Shifts", "SELECT [Started], [Amount] FROM [Shifts]", pdfDir, excelDir, True)
            PressReportButton(row, pdfDir, excelDir,
                Sub()
                    Dim sep As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.TimeSeparator
                    Dim span As String = "Diff=1 day 0" & sep & "0" & sep & "0.0"
                    Assert.Contains(span, PdfTexts(IO.Directory.GetFiles(pdfDir, "*.pdf")(0)))
                    Using book As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(IO.Directory.GetFiles(excelDir, "*.xlsx")(0)))
                        Dim cells = book.Workbook.Worksheets(1).Cells
                        Assert.Equal({span, "165"}, {cells(5, 1).Value, cells(5, 2).Value})
                    End Using
                End Sub)
        Finally
            Forms.ControlPanel.ReportCheckBox_topla.Checked = False
        End Try
    End Sub

    ' A runtime data grid, its rows read from its file (as the runtime saved them when the screen
    ' last closed), exported to Excel from its context menu: the workbook holds the grid's columns
    ' and rows.
    <Fact>
    Public Sub RuntimeGridExportedToExcelHoldsItsRows()
        Dim row As Integer = NewScreen(Sub(s)
                                           s.AddObject("Data Grid View", 10, 10)
                                           With s.DataGridView1.Rows(s.obje_satır)
                                               .Cells(1).Value = "Product" & Chr(2) & "Amount" & Chr(2)
                                               .Cells(2).Value = .Cells(1).Value
                                               .Cells(11).Value = "0" & Chr(2) & "0" & Chr(2)
                                               IO.File.WriteAllLines(CStr(.Cells(12).Value), {"Flour¶120¶0¶", "Sugar¶45¶0¶"})
                                           End With
                                       End Sub)
        Dim xlsx As String = IO.Path.Combine(TempDir("gridexport_"), "grid.xlsx")
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        Dim answer As Windows.Forms.Timer = Answerer(xlsx)
        Try
            rs.screen_satır_no = row
            rs.Show()
            Dim grid As DataGridView = rs.Controls.Find("DataGridView_1", True)(0)
            rs.obje_CellMouseDown(grid, New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
            rs.ExportExcel.PerformClick()
            rs.TransferExcel.Close()
            Assert.True(boxes.Count = 0, String.Join("|", boxes))
            Using book As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(xlsx))
                Dim cells = book.Workbook.Worksheets(1).Cells
                Assert.Equal({"Product", "Amount", "Flour", "120", "Sugar", "45"}, {cells(1, 1).Value, cells(1, 2).Value, cells(2, 1).Value, cells(2, 2).Value, cells(3, 1).Value, cells(3, 2).Value})
            End Using
        Finally
            Finish(rs, answer)
        End Try
    End Sub

    ' A runtime data grid with no rows exported to PDF from its context menu: the file is a PDF
    ' with the title page and the grid's column headers.
    <Fact>
    Public Sub RuntimeGridWithNoRowsExportedToPdfHoldsItsHeaders()
        Dim row As Integer = NewScreen(Sub(s)
                                           s.AddObject("Data Grid View", 10, 10)
                                           With s.DataGridView1.Rows(s.obje_satır)
                                               .Cells(1).Value = "Product" & Chr(2) & "Amount" & Chr(2)
                                               .Cells(2).Value = .Cells(1).Value
                                               .Cells(11).Value = "0" & Chr(2) & "0" & Chr(2)
                                               IO.File.WriteAllLines(CStr(.Cells(12).Value), New String() {})
                                           End With
                                       End Sub)
        Dim pdf As String = IO.Path.Combine(TempDir("gridpdf_"), "grid.pdf")
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        Dim answer As Windows.Forms.Timer = Answerer(pdf)
        Try
            rs.screen_satır_no = row
            rs.Show()
            Dim grid As DataGridView = rs.Controls.Find("DataGridView_1", True)(0)
            rs.obje_CellMouseDown(grid, New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
            rs.ExportPdfToolStripMenuItem1.PerformClick()
            rs.TransferExcel.Close()
            Dim texts As List(Of String) = PdfTexts(pdf)
            Assert.Contains("Product", texts)
            Assert.Contains("Amount", texts)
        Finally
            Finish(rs, answer)
        End Try
    End Sub

    ' One print run of the runtime grid's table as PrintDocument makes it: BeginPrint, PrintPage
    ' while it has more pages (on a page whose margins hold 900 points of height), EndPrint.
    ' Returns the page number of each page printed.
    Private Shared Function PrintRun(ByVal rs As RuntimeScreen) As List(Of Integer)
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim belge As Drawing.Printing.PrintDocument = rs.PrintDocument1
        Dim pages As New List(Of Integer)
        GetType(Drawing.Printing.PrintDocument).GetMethod("OnBeginPrint", f).Invoke(belge, New Object() {New Drawing.Printing.PrintEventArgs})
        Using bmp As New Drawing.Bitmap(850, 1100), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            Dim e As Drawing.Printing.PrintPageEventArgs
            Do
                e = New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(100, 100, 650, 900), New Drawing.Rectangle(0, 0, 850, 1100), Nothing)
                GetType(Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", f).Invoke(belge, New Object() {e})
                pages.Add(CInt(GetType(RuntimeScreen_Client).GetField("pageno", f).GetValue(rs)))
            Loop While e.HasMorePages And pages.Count < 20
        End Using
        GetType(Drawing.Printing.PrintDocument).GetMethod("OnEndPrint", f).Invoke(belge, New Object() {New Drawing.Printing.PrintEventArgs})
        Return pages
    End Function

    ' A runtime grid of 100 rows previewed and then printed from the preview (two print runs of
    ' its document): the print holds every page again, numbered from 1 as in the preview.
    <Fact>
    Public Sub RuntimeGridPrintedFromItsPreviewPrintsEveryPageFromPageOne()
        Dim row As Integer = NewScreen(Sub(s)
                                           s.AddObject("Data Grid View", 10, 10)
                                           With s.DataGridView1.Rows(s.obje_satır)
                                               .Cells(1).Value = "Product" & Chr(2) & "Amount" & Chr(2)
                                               .Cells(2).Value = .Cells(1).Value
                                               .Cells(11).Value = "0" & Chr(2) & "0" & Chr(2)
                                               IO.File.WriteAllLines(CStr(.Cells(12).Value), Enumerable.Range(1, 100).Select(Function(i) "Batch " & i & "¶" & i & "¶0¶"))
                                           End With
                                       End Sub)
        Dim rs As RuntimeScreen = Forms.RuntimeScreen
        Dim answer As Windows.Forms.Timer = Answerer("")
        Try
            rs.screen_satır_no = row
            rs.Show()
            Dim grid As DataGridView = rs.Controls.Find("DataGridView_1", True)(0)
            rs.obje_CellMouseDown(grid, New DataGridViewCellMouseEventArgs(0, 0, 5, 5, New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)))
            Dim preview As List(Of Integer) = PrintRun(rs)
            Assert.True(preview.Count > 1)
            Assert.Equal(Enumerable.Range(1, preview.Count), preview)
            Assert.Equal(preview, PrintRun(rs))
            Assert.True(boxes.Count = 0, String.Join("|", boxes))
        Finally
            Finish(rs, answer)
        End Try
    End Sub
End Class
