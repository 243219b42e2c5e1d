' Backs the alarm view control's toolbar actions: a database connection check, import of alarm
' display settings from a text file, permission-based enabling of controls, and export of the grid
' to a spreadsheet or a semicolon-separated text file. The spreadsheet export is split across a
' click handler, a BackgroundWorker that writes the file, and a completion handler that re-enables
' the button and may open the result. The File_Name field carries the chosen path through those
' three steps. Import fills the class-level colour, help-text and RemoteAck arrays, which other
' parts of the class index by alarm position.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class AlarmView
    Inherits System.Windows.Forms.UserControl

    'new code for properties

    '3 variable for to control redundant applicaiton

    Public Sub Test()
        Try
            ' The connection only proves reachability: it is opened, one scalar query runs, and
            ' the result is discarded. RefreshListOfAlarm runs only when no exception was raised.
            Using DatabaseConnection As New SqlConnection
            ' Only the part before the first "&" is used as the server; for "HOST1&HOST2" the
            ' connection goes to HOST1, and a value without "&" is used whole.
            Dim newServerName() As String = Split(ServerName, "&")
            DatabaseConnection.ConnectionString = "Server=" & newServerName(0) & ";uid=" & User & ";pwd=" & Password & ";database=" & DbName & ";Connection Timeout=" & TimeOut
            DatabaseConnection.Open()
            Dim sSql As String
            sSql = "SELECT COUNT(LastValue) FROM AlarmTable"
            Dim command As SqlCommand = New SqlCommand(sSql, DatabaseConnection)
            ' The count itself is not used; the query only fails if AlarmTable or its LastValue
            ' column cannot be read.
            command.ExecuteScalar()
            DatabaseConnection.Close()
            End Using
            MsgBox("Server connection successful.")
            RefreshListOfAlarm()
        Catch ex As Exception
            MsgBox("Not Connected Message: " + ex.Message)
        End Try
    End Sub

    Public Sub ImportFile()
        Try
            Dim openFile As New System.Windows.Forms.OpenFileDialog()
            ' getting user selected file name 
            openFile.Filter = "Text files (*.txt)|*.txt"
            If (openFile.ShowDialog() = DialogResult.OK) Then
                ' Parsed values are gathered in temporary lists first, so the class arrays are
                ' only replaced once the whole file has been read without an exception.
                Dim AlarmNameList As New ArrayList
                Dim AlarmFColorList As New ArrayList
                Dim AlarmBColorList As New ArrayList
                Dim AckFColorList As New ArrayList
                Dim AckBColorList As New ArrayList
                Dim NormalFColorList As New ArrayList
                Dim NormalBColorList As New ArrayList
                Dim AlarmHelpTextList As New ArrayList
                Dim line As String
                Dim line_split() As String
                Dim objReader As StreamReader
                objReader = GetStreamReader(openFile.FileName)
                Try

                Do While objReader.Peek() >= 0
                    line = objReader.ReadLine()
                    'splitting line content by "¶"
                    line_split = Split(line, "¶")
                    ' Each line must have exactly eight "¶"-separated fields: name, six colours as
                    ' ARGB integers, then help text. The first line with a different count ends
                    ' reading, but lines already parsed are still applied below.
                    If line_split.Length = 8 Then
                        AlarmNameList.Add(line_split(0))
                        ' The text field is converted implicitly to an Integer for Color.FromArgb;
                        ' non-numeric text throws, the outer Catch shows the message, and none of
                        ' the arrays are changed.
                        AlarmFColorList.Add(Color.FromArgb(line_split(1)))
                        AlarmBColorList.Add(Color.FromArgb(line_split(2)))
                        AckFColorList.Add(Color.FromArgb(line_split(3)))
                        AckBColorList.Add(Color.FromArgb(line_split(4)))
                        NormalFColorList.Add(Color.FromArgb(line_split(5)))
                        NormalBColorList.Add(Color.FromArgb(line_split(6)))
                        AlarmHelpTextList.Add(line_split(7))
                    Else
                        MsgBox("Invalid file format!")
                        Exit Do
                    End If
                Loop
                Finally
                ' Closing in Finally releases the file even when a conversion fails partway
                ' through.
                objReader.Close()
                End Try
                'Add end .. this adds to the array

                ReDim RemoteAck(AlarmNameList.Count - 1)
                ' ReDim without Preserve drops every previously loaded entry; with zero parsed
                ' lines each array becomes empty (upper bound -1).
                ReDim AlarmFColor(AlarmNameList.Count - 1)
                ReDim AlarmBColor(AlarmNameList.Count - 1)
                ReDim AckFColor(AlarmNameList.Count - 1)
                ReDim AckBColor(AlarmNameList.Count - 1)
                ReDim NormalFColor(AlarmNameList.Count - 1)
                ReDim NormalBColor(AlarmNameList.Count - 1)
                ReDim AlarmHelpText(AlarmNameList.Count - 1)
                For sayac = 0 To AlarmNameList.Count - 1
                    ' Alarm names are stored in RemoteAck, indexed in step with the colour and
                    ' help-text arrays.
                    RemoteAck(sayac) = AlarmNameList(sayac)
                    AlarmFColor(sayac) = If(AlarmFColorList(sayac) Is Nothing, Nothing, CType(AlarmFColorList(sayac), Color))
                    AlarmBColor(sayac) = If(AlarmBColorList(sayac) Is Nothing, Nothing, CType(AlarmBColorList(sayac), Color))
                    AckFColor(sayac) = If(AckFColorList(sayac) Is Nothing, Nothing, CType(AckFColorList(sayac), Color))
                    AckBColor(sayac) = If(AckBColorList(sayac) Is Nothing, Nothing, CType(AckBColorList(sayac), Color))
                    NormalFColor(sayac) = If(NormalFColorList(sayac) Is Nothing, Nothing, CType(NormalFColorList(sayac), Color))
                    NormalBColor(sayac) = If(NormalBColorList(sayac) Is Nothing, Nothing, CType(NormalBColorList(sayac), Color))
                    AlarmHelpText(sayac) = AlarmHelpTextList(sayac)
                Next
                ' An empty result is only reported; the arrays have already been emptied.
                If AlarmNameList.Count = 0 Then MsgBox("No alarm added!")

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '*******3 variable for to control redundant applicaiton 
    'Takes value of TempActive.Visible & TempHistorical.Visible
    '*******
    Public Property password_level() As Integer
        Get
            ' password_val holds the level last set through this property.
            Return password_val
        End Get
        Set(ByVal Value As Integer)
            password_val = Value
            ' A control is enabled when its selector's index is at or below the level: selector
            ' index 2 with level 3 enables it, with level 1 disables it. An unselected selector
            ' has index -1 and so enables its control at any non-negative level.
            If AckAllEnbSeç.SelectedIndex <= password_val Then
                AcknowledgeAll.Enabled = True
            Else
                AcknowledgeAll.Enabled = False
            End If
            If AckEnbSeç.SelectedIndex <= password_val Then
                Acknowledge.Enabled = True
            Else
                Acknowledge.Enabled = False
            End If

            ' Group and priority combos are updated only when Active or Historical is disabled;
            ' otherwise their Enabled state stays as it was.
            If Active.Enabled = False Or Historical.Enabled = False Then

                If GroupEnbSeç.SelectedIndex <= password_val Then
                    GroupCombo.Enabled = True
                Else
                    GroupCombo.Enabled = False
                End If

                If PriorityEnbSeç.SelectedIndex <= password_val Then
                    PriorityCombo.Enabled = True
                Else
                    PriorityCombo.Enabled = False
                End If

            End If

            If DtGridEnbSeç.SelectedIndex <= password_val Then
                DataGridView1.Enabled = True
            Else
                DataGridView1.Enabled = False
            End If
        End Set
    End Property
    'EXELE YAZDIRMA

    Private Sub Export_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Export.Click

        ' added line to avoid error on form design mode of visual studio
        If property_mode = True Then Exit Sub


        ' An empty grid produces no file and no dialog.
        If Me.DataGridView1.RowCount = 0 Then
            Exit Sub
        End If

        'Yeni Dosya olarak kayıt için
        'whenever i pressed the save button it will reopen a new saveFileDialog Form for me to select the destination and save as the file
        Dim exportDialog As New SaveFileDialog()
        exportDialog.Filter = "Excel files (*.xlsx)|*.xlsx"

        If (exportDialog.ShowDialog() = DialogResult.OK) Then
            File_Name = exportDialog.FileName
            ' Export stays disabled until RunWorkerCompleted, so a second click cannot start
            ' another export; while the worker is busy, a new file name is stored but not written.
            If Not BackgroundWorker2.IsBusy Then
                Export.Enabled = False
                BackgroundWorker2.RunWorkerAsync()
            End If

        End If

    End Sub

    ''' <summary>
    ''' The grid must have at least ten columns; headers go to sheet row 1 and grid row x to sheet
    ''' row x + 2, so grid row 0 lands in row 2.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Try
            Using pck As New OfficeOpenXml.ExcelPackage()
            Dim ws As OfficeOpenXml.ExcelWorksheet = pck.Workbook.Worksheets.Add("Sheet 1")


            ws.Cells(1, 1).Value = Me.DataGridView1.Columns.Item(0).HeaderText
            ws.Cells(1, 2).Value = Me.DataGridView1.Columns.Item(1).HeaderText
            ws.Cells(1, 3).Value = Me.DataGridView1.Columns.Item(2).HeaderText
            ws.Cells(1, 4).Value = Me.DataGridView1.Columns.Item(3).HeaderText
            ws.Cells(1, 5).Value = Me.DataGridView1.Columns.Item(4).HeaderText
            ws.Cells(1, 6).Value = Me.DataGridView1.Columns.Item(5).HeaderText
            ws.Cells(1, 7).Value = Me.DataGridView1.Columns.Item(6).HeaderText
            ws.Cells(1, 8).Value = Me.DataGridView1.Columns.Item(7).HeaderText
            ws.Cells(1, 9).Value = Me.DataGridView1.Columns.Item(8).HeaderText
            ws.Cells(1, 10).Value = Me.DataGridView1.Columns.Item(9).HeaderText
            For x = 0 To Me.DataGridView1.RowCount - 1
                ' An empty cell has no value, so ToString throws; the whole export then ends in
                ' the Catch and no file is saved.
                ws.Cells(x + 2, 1).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(0).Value.ToString
                ws.Cells(x + 2, 2).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(1).Value.ToString
                ws.Cells(x + 2, 3).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(2).Value.ToString
                ws.Cells(x + 2, 4).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(3).Value.ToString
                ws.Cells(x + 2, 5).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(4).Value.ToString
                ws.Cells(x + 2, 6).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(5).Value.ToString
                ws.Cells(x + 2, 7).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(6).Value.ToString
                ws.Cells(x + 2, 8).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(7).Value.ToString
                ws.Cells(x + 2, 9).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(8).Value.ToString
                ws.Cells(x + 2, 10).Value = Me.DataGridView1.Rows.Item(x).Cells.Item(9).Value.ToString
            Next

            Dim file As New FileInfo(File_Name)
            pck.SaveAs(file)
            End Using


        Catch ex As Exception
            ' The error is shown and the work is marked cancelled, so RunWorkerCompleted
            ' still runs and re-enables Export.
            MsgBox(ex.ToString)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' On Error Resume Next ignores any failure here, including one from starting the process, so
    ''' Export is always re-enabled first.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        On Error Resume Next
        Export.Enabled = True
        ' The registry key is used only as a presence test; the saved file is opened only when
        ' that key exists and the export was not cancelled.
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Excel.Application")
        If Not reg Is Nothing AndAlso Not e.Cancelled Then
            ' The path is wrapped in quotes so a file name with spaces reaches the program as one
            ' argument.
            Process.Start("EXCEL.EXE", """" & File_Name & """")
        End If
        If Not reg Is Nothing Then reg.Close()

    End Sub


    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        'EXCEL DEĞİLDE CSV OLARAK KAYIT. EXCEL İÇİN İSTENİRSE LİBRARY DOSYALARI INSTAL EDİLMELİ..
        If property_mode = True Then Exit Sub

        If Me.DataGridView1.RowCount = 0 Then
            Exit Sub
        End If
        Try
            'Yeni Dosya olarak kayıt için
            If Me.SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Passing False overwrites an existing file instead of appending to it.
                Using writer As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Me.SaveFileDialog1.FileName, False)
                Dim row_ As String
                'se preparing the header for csv, that is the first line added to the csv, i have used a ";" because ' i need that to split the string that exists in the cells
                row_ = Me.DataGridView1.Columns.Item(0).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(1).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(2).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(3).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(4).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(5).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(6).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(7).HeaderText & ";"
                row_ += Me.DataGridView1.Columns.Item(8).HeaderText & ";"
                ' The header line ends with an extra "Log time:" field carrying the current time,
                ' so it has eleven fields while each data line has ten.
                row_ += Me.DataGridView1.Columns.Item(9).HeaderText & ";" & "Log time:" & Now.ToString
                ' writing the headers to the file as a single line
                writer.WriteLine(row_)
                For x As Integer = 0 To Me.DataGridView1.RowCount - 1
                    ' Cells are joined with & rather than ToString, so an empty cell becomes an
                    ' empty field instead of raising an error; values containing ";" are written
                    ' unescaped.
                    row_ = Me.DataGridView1.Rows.Item(x).Cells.Item(0).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(1).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(2).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(3).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(4).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(5).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(6).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(7).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(8).Value & ";" & _
                    Me.DataGridView1.Rows.Item(x).Cells.Item(9).Value

                    writer.WriteLine(row_)
                Next
                writer.Close()
                End Using
            End If
        Catch ex As Exception
            ' Any failure, from the dialog, the file or a missing column, is shown in full.
            MsgBox(ex.ToString)
        End Try

    End Sub


End Class
