' Imports a user-chosen .xlsx workbook into the tag editor form and then cross-checks what it
' loaded. ImportExcel_Click checks that nine named sheets appear in a fixed order. It then
' replaces the registered tag list, the OPC grid and each protocol's network data, adding names
' and info values to the shared lists AnaSayfa.PlcNameListArr and AnaSayfa.PlcInfoListArr. After
' taglist_yap runs, OPC and network tags are matched against TagTableTagName and DataGridView1,
' and mismatches are shown in a report window. Every path that reaches Excel, whether it succeeds,
' fails validation or raises an error, ends at ccv, which restores the thread culture and runs the
' follow-up refresh calls.
Imports Ionic.Zip
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    Private Sub ImportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportExcel.Click

        ' The import first asks to save, and answering No cancels it. Answering Yes clicks
        ' AnaSayfa.ToolStripButton3 before anything is read, so the saved state comes before the
        ' current grids are cleared.
        If MsgBox("Must be saved before import. Do you want to save?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            AnaSayfa.ToolStripButton3.PerformClick()
        Else
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' i first counts the sheets found in the required order, then is reused as the row index
        ' in every sheet loop. hata holds the position found in TagTableTagName, and k walks each
        ' run of one network in TempGrid.
        Dim hata, i, k As Integer, Chart_() As String
        Dim TextKontrol() As Boolean, Tabletext As String
        Dim MyCulture As System.Globalization.CultureInfo
        Dim CultureBackup As System.Globalization.CultureInfo = _
          System.Threading.Thread.CurrentThread.CurrentCulture
        ' Any runtime error from here on jumps to crptv, shows its description and then falls into
        ' the ccv cleanup.
        On Error GoTo crptv
        Dim ImportExcelDialog As New OpenFileDialog
        ImportExcelDialog.Filter = "Excel files (*.xlsx)|*.xlsx"
        ' Cancelling the file dialog leaves before Excel is started or the culture is changed, so
        ' there is nothing to clean up.
        If ImportExcelDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub


        Dim xlApp1 As New Microsoft.Office.Interop.Excel.Application
        ' This first Excel instance is only used to read its UI language ID, which CultureInfo
        ' turns into a culture. That culture becomes the thread culture before the instance that
        ' opens the workbook is created. Excel interop calls can fail when the caller's culture
        ' differs from Excel's language, and the saved CultureBackup is restored at ccv.
        MyCulture = New System.Globalization.CultureInfo(xlApp1.Application.LanguageSettings.LanguageID(Microsoft.Office.Core.MsoAppLanguageID.msoLanguageIDUI))
        AnaSayfa.KillExcell(xlApp1)

        System.Threading.Thread.CurrentThread.CurrentCulture = MyCulture

        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        xlApp.Workbooks.Open(ImportExcelDialog.FileName.ToString)


        ' The counter only advances when a sheet's name matches the position it has reached, so
        ' the nine sheets must appear in this relative order; other sheets may sit between them.
        ' Example: if "Opc Client" comes before "Registered Tag List", i reaches 1 only after it
        ' and never reaches 2, so validation fails.
        For Each sheets In xlApp.ActiveWorkbook.Sheets
            If sheets.name = "Registered Tag List" And i = 0 Then i = i + 1
            If sheets.name = "Opc Client" And i = 1 Then i = i + 1
            If sheets.name = "S7 300-400 Mpi" And i = 2 Then i = i + 1
            If sheets.name = "S7-200 Ppi" And i = 3 Then i = i + 1
            If sheets.name = "Modbus Rtu-Tcp Master" And i = 4 Then i = i + 1
            If sheets.name = "Modbus Rtu Slave" And i = 5 Then i = i + 1
            If sheets.name = "Profinet" And i = 6 Then i = i + 1
            If sheets.name = "Hostlink" And i = 7 Then i = i + 1
            If sheets.name = "Mewtocol" And i = 8 Then i = i + 1
        Next

        ' Existing data is cleared only after validation passes. An invalid workbook therefore
        ' leaves the current grids and PLC lists untouched, though it still goes through the
        ' cleanup at ccv.
        If i <> 9 Then
            Cursor.Current = Cursors.Default
            MsgBox("Invalid Excel Sheet Collection")
            GoTo ccv
        Else
            AnaSayfa.PlcNameListArr.Clear()
            AnaSayfa.PlcNameListArr.TrimToSize()
            AnaSayfa.PlcInfoListArr.Clear()
            AnaSayfa.PlcInfoListArr.TrimToSize()
            DataGridView1.Rows.Clear()
            Chart_ = {}
            ReDim Chart_(7)
            Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
            xlSheet = xlApp.Worksheets.Item("Registered Tag List")
            ' Reading starts at sheet row 2 and stops at the first row whose column A is empty, so
            ' i from 0 to 65534 covers rows 2 to 65536. A blank cell yields Nothing, which
            ' compares equal to "" in VB. Numbers are turned into strings under the Excel culture
            ' set above.
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                Chart_(1) = xlSheet.Cells(i + 2, 2).Value
                Chart_(2) = xlSheet.Cells(i + 2, 3).Value
                Chart_(3) = xlSheet.Cells(i + 2, 4).Value
                Chart_(4) = xlSheet.Cells(i + 2, 5).Value
                Chart_(5) = xlSheet.Cells(i + 2, 6).Value
                Chart_(6) = xlSheet.Cells(i + 2, 7).Value
                Chart_(7) = xlSheet.Cells(i + 2, 8).Value
                DataGridView1.Rows.Add(Chart_)
                ' Blank cells in columns 3, 5, 6 and 7 would leave Nothing in the grid, so they
                ' are replaced with "". Column 5 is later compared as text against the OPC fields.
                ' Rows(i) lines up with the row just added because the grid was cleared before the
                ' loop.
                If Chart_(3) Is Nothing Then DataGridView1.Rows(i).Cells(3).Value = ""
                If Chart_(5) Is Nothing Then DataGridView1.Rows(i).Cells(5).Value = ""
                If Chart_(6) Is Nothing Then DataGridView1.Rows(i).Cells(6).Value = ""
                If Chart_(7) Is Nothing Then DataGridView1.Rows(i).Cells(7).Value = ""
            Next

            OPC_TO_WIN_Grid.Rows.Clear()
            ReDim Chart_(5)
            ' OPC client rows have six columns, A to F, and only column F is given the
            ' empty-string default.
            xlSheet = xlApp.Worksheets.Item("Opc Client")
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value

                If Chart_(0) = "" Then Exit For
                Chart_(1) = xlSheet.Cells(i + 2, 2).Value
                Chart_(2) = xlSheet.Cells(i + 2, 3).Value
                Chart_(3) = xlSheet.Cells(i + 2, 4).Value
                Chart_(4) = xlSheet.Cells(i + 2, 5).Value
                Chart_(5) = xlSheet.Cells(i + 2, 6).Value
                OPC_TO_WIN_Grid.Rows.Add(Chart_)
                If Chart_(5) Is Nothing Then OPC_TO_WIN_Grid.Rows(i).Cells(5).Value = ""
            Next

            SplitContainer5.Panel2.Controls.Clear()
            TreeView2.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("S7 300-400 Mpi")
            ' One hidden grid with nine columns is reused for all six protocol sheets. Each row
            ' holds column A followed by columns C to J, while column B is kept only in
            ' PlcInfoListArr. It is handed to NodeKaydet only when a sheet produced rows, and
            ' emptied before the next sheet.
            Dim Dg As New System.Windows.Forms.DataGridView
            Dg.Columns.Add("C0", "")
            Dg.Columns.Add("C1", "")
            Dg.Columns.Add("C2", "")
            Dg.Columns.Add("C3", "")
            Dg.Columns.Add("C4", "")
            Dg.Columns.Add("C5", "")
            Dg.Columns.Add("C6", "")
            Dg.Columns.Add("C7", "")
            Dg.Columns.Add("C8", "")

            ' TempGrid is reset to three columns. The network cross-check below reads them as
            ' network name (0), tag name (1) and value type (2).
            TempGrid.Columns.Clear()
            TempGrid.Rows.Clear()
            TempGrid.Columns.Add("NetworkName", "")
            TempGrid.Columns.Add("TagName", "")
            TempGrid.Columns.Add("ValueType", "")

            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                ' PlcNameListArr and PlcInfoListArr are added to together, so their indexes stay
                ' paired. A network name is recorded once, from the first of its rows that has a
                ' non-empty column B. A row with an empty B records nothing, and a later row of
                ' the same name can still add it.
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If

                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)

            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "S7 300-400 Mpi")
            End If
            Dg.Rows.Clear()

            ' This and the following protocol sheets repeat the same layout. Column A is the
            ' network name, B is its info value, and C to J are the tag fields, each sheet
            ' clearing its own panel and tree first.
            SplitContainer1.Panel2.Controls.Clear()
            TreeView4.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("S7-200 Ppi")


            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If
                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)
            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "S7-200 Ppi")
            End If
            Dg.Rows.Clear()

            SplitContainer6.Panel2.Controls.Clear()
            TreeView3.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("Modbus Rtu-Tcp Master")
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If
                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)
            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "Modbus Rtu-Tcp Master")
            End If
            Dg.Rows.Clear()

            SplitContainer7.Panel2.Controls.Clear()
            TreeView5.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("Modbus Rtu Slave")
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If
                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)
            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "Modbus Rtu Slave")
            End If
            Dg.Rows.Clear()

            SplitContainer8.Panel2.Controls.Clear()
            TreeView6.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("Profinet")
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If
                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)
            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "Profinet")
            End If
            Dg.Rows.Clear()

            SplitContainer9.Panel2.Controls.Clear()
            TreeView7.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("Hostlink")
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If
                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)
            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "Hostlink")
            End If
            Dg.Rows.Clear()

            SplitContainer10.Panel2.Controls.Clear()
            TreeView8.Nodes.Clear()
            ReDim Chart_(8)
            xlSheet = xlApp.Worksheets.Item("Mewtocol")
            For i = 0 To 65534
                Chart_(0) = xlSheet.Cells(i + 2, 1).Value
                If Chart_(0) = "" Then Exit For
                If AnaSayfa.PlcNameListArr.IndexOf(xlSheet.Cells(i + 2, 1).Value) = -1 Then
                    If xlSheet.Cells(i + 2, 2).Value IsNot Nothing Then
                        AnaSayfa.PlcNameListArr.Add(xlSheet.Cells(i + 2, 1).Value)
                        AnaSayfa.PlcInfoListArr.Add(xlSheet.Cells(i + 2, 2).Value)
                    End If
                End If
                Chart_(1) = xlSheet.Cells(i + 2, 3).Value
                Chart_(2) = xlSheet.Cells(i + 2, 4).Value
                Chart_(3) = xlSheet.Cells(i + 2, 5).Value
                Chart_(4) = xlSheet.Cells(i + 2, 6).Value
                Chart_(5) = xlSheet.Cells(i + 2, 7).Value
                Chart_(6) = xlSheet.Cells(i + 2, 8).Value
                Chart_(7) = xlSheet.Cells(i + 2, 9).Value
                Chart_(8) = xlSheet.Cells(i + 2, 10).Value
                Dg.Rows.Add(Chart_)
            Next
            If Dg.RowCount > 0 Then
                NodeKaydet(Dg, "Mewtocol")
            End If

            ' The OPC and network cross-checks that follow look tags up in TagTableTagName. They
            ' run only after taglist_yap and all NodeKaydet calls have been made.
            taglist_yap()

            ' One flag per registered tag row is set True when an OPC or network tag matches that
            ' row exactly. Rows still False are reported as unmatched further down.
            TextKontrol = New Boolean(DataGridView1.RowCount - 1) {}
            Dim HataMsg_NT() As String = {}, HataMsg1() As String = {}, HataMsg_OPC() As String = {}
            For i = 0 To OPC_TO_WIN_Grid.Rows.Count - 1
                ' The index found in TagTableTagName is used directly as a row index into
                ' DataGridView1, so the two are expected to line up row for row.
                hata = Array.IndexOf(TagTableTagName, OPC_TO_WIN_Grid.Rows(i).Cells(3).Value)

                If hata > -1 Then
                    Tabletext = ""
                    ' The OPC row's first three columns, each followed by Chr(2), must equal
                    ' column 5 of the registered row. For example, "a", "b" and "c" give
                    ' "a"+Chr(2)+"b"+Chr(2)+"c"+Chr(2).
                    Tabletext = Tabletext & OPC_TO_WIN_Grid.Rows(i).Cells(0).Value & Chr(2)
                    Tabletext = Tabletext & OPC_TO_WIN_Grid.Rows(i).Cells(1).Value & Chr(2)
                    Tabletext = Tabletext & OPC_TO_WIN_Grid.Rows(i).Cells(2).Value & Chr(2)

                    If Tabletext <> DataGridView1.Rows(hata).Cells(5).Value Then
                        ' Each error list grows by one slot. Its old Length becomes the new upper
                        ' bound, so an empty array becomes length 1 and the message goes into
                        ' index 0.
                        ReDim Preserve HataMsg_OPC(HataMsg_OPC.Length)
                        HataMsg_OPC(HataMsg_OPC.Length - 1) = OPC_TO_WIN_Grid.Rows(i).Cells(0).Value & " : " & OPC_TO_WIN_Grid.Rows(i).Cells(3).Value


                    Else
                        ' The registered row's network column must read "OPC / " followed by the
                        ' OPC row's column 1. Only then is the row marked matched and its type
                        ' compared, with a True result from TipCompare listed under Tag Type
                        ' Different.
                        If "OPC / " & OPC_TO_WIN_Grid.Rows(i).Cells(1).Value <> DataGridView1.Rows(hata).Cells(0).Value Then
                            ReDim Preserve HataMsg_OPC(HataMsg_OPC.Length)
                            HataMsg_OPC(HataMsg_OPC.Length - 1) = OPC_TO_WIN_Grid.Rows(i).Cells(0).Value & " : " & OPC_TO_WIN_Grid.Rows(i).Cells(3).Value
                        Else
                            TextKontrol(hata) = True
                            If TipCompare(DataGridView1.Rows(hata).Cells(2).Value, OPC_TO_WIN_Grid.Rows(i).Cells(4).Value) Then
                                ReDim Preserve HataMsg1(HataMsg1.Length)
                                HataMsg1(HataMsg1.Length - 1) = OPC_TO_WIN_Grid.Rows(i).Cells(0).Value & " : " & OPC_TO_WIN_Grid.Rows(i).Cells(3).Value
                            End If
                        End If
                    End If
                Else
                    ReDim Preserve HataMsg_OPC(HataMsg_OPC.Length)
                    HataMsg_OPC(HataMsg_OPC.Length - 1) = OPC_TO_WIN_Grid.Rows(i).Cells(0).Value & " : " & OPC_TO_WIN_Grid.Rows(i).Cells(3).Value
                End If
            Next

            ' TempGrid is walked in runs of rows sharing one network name. The first tag of a run
            ' is looked up, and the k-th row of the run is expected at registered row hata + (k -
            ' i), with the same network and tag name. Example: rows 0 to 2 of N1 found at hata 10
            ' are checked against rows 10, 11 and 12.
            For i = 0 To TempGrid.Rows.Count - 2
                hata = Array.IndexOf(TagTableTagName, TempGrid.Rows(i).Cells(1).Value)
                If hata > -1 Then
                    Tabletext = TempGrid.Rows(i).Cells(0).Value
                    For k = i To TempGrid.Rows.Count - 2
                        If Tabletext <> TempGrid.Rows(k).Cells(0).Value Then
                            i = k - 1
                            Exit For
                        Else
                            ' If a run reaches past the last registered row, the out-of-range
                            ' index raises an error that goes to crptv.
                            If Tabletext <> DataGridView1.Rows(hata + (k - i)).Cells(0).Value Then
                                ReDim Preserve HataMsg_NT(HataMsg_NT.Length)
                                HataMsg_NT(HataMsg_NT.Length - 1) = TempGrid.Rows(k).Cells(0).Value & " : " & TempGrid.Rows(k).Cells(1).Value

                            Else
                                If TagTableTagName(hata + (k - i)) <> TempGrid.Rows(k).Cells(1).Value Then
                                    ReDim Preserve HataMsg_NT(HataMsg_NT.Length)
                                    HataMsg_NT(HataMsg_NT.Length - 1) = TempGrid.Rows(k).Cells(0).Value & " : " & TempGrid.Rows(k).Cells(1).Value
                                Else
                                    TextKontrol(hata + (k - i)) = True

                                    If TipCompare(DataGridView1.Rows(hata + (k - i)).Cells(2).Value, TempGrid.Rows(k).Cells(2).Value) Then

                                        ReDim Preserve HataMsg1(HataMsg1.Length)
                                        HataMsg1(HataMsg1.Length - 1) = TempGrid.Rows(k).Cells(0).Value & " : " & TempGrid.Rows(k).Cells(1).Value

                                    End If
                                End If
                            End If


                        End If
                    Next
                    i = k - 1
                Else
                    ' A run whose first tag is not in TagTableTagName is reported on that row
                    ' alone, and the next row is tried as a new run start.
                    ReDim Preserve HataMsg_NT(HataMsg_NT.Length)
                    HataMsg_NT(HataMsg_NT.Length - 1) = TempGrid.Rows(i).Cells(0).Value & " : " & TempGrid.Rows(i).Cells(1).Value
                End If
            Next


            Dim HataMsg2() As String = {}
            For i = 0 To DataGridView1.RowCount - 1

                ' Rows that no OPC or network tag matched are reported, except those whose network
                ' column starts with "Internal", "SQL" or "Bit". Column 0 is never empty here,
                ' because the loading loop stopped at the first blank name.
                If Not TextKontrol(i) Then
                    Tabletext = DataGridView1.Rows(i).Cells(0).Value
                    If Not (Tabletext.StartsWith("Internal") Or Tabletext.StartsWith("SQL") Or Tabletext.StartsWith("Bit")) Then
                        ReDim Preserve HataMsg2(HataMsg2.Length)
                        HataMsg2(HataMsg2.Length - 1) = DataGridView1.Rows(i).Cells(0).Value & " : " & DataGridView1.Rows(i).Cells(1).Value
                    End If
                End If
            Next

            ' The report lists four sections in a fixed order: unmatched registered tags, network
            ' faults, OPC faults, then type differences. Each section appears only if it has
            ' entries, and the window is shown modally before cleanup runs.
            If HataMsg_NT.Length > 0 Or HataMsg1.Length > 0 Or HataMsg2.Length > 0 Or HataMsg_OPC.Length > 0 Then
                HataMsg_NT = HataMsg_NT : HataMsg1 = HataMsg1
                Dim invalidtaglistform As New System.Windows.Forms.Form
                invalidtaglistform.Text = "Invalid Tag List Table."
                Dim display As New TextBox
                display.Text = ""
                display.ReadOnly = True
                display.ScrollBars = ScrollBars.Both
                display.Multiline = True
                display.Dock = DockStyle.Fill
                If HataMsg2.Length > 0 Then
                    display.Text &= "Tag Name Or Network Synchronization Fault(From Registered Tag List):" & vbCrLf
                End If
                For i = 0 To HataMsg2.Length - 1
                    display.Text &= HataMsg2(i) & vbCrLf
                Next
                If HataMsg2.Length > 0 Then
                    display.Text &= "------------------------------" & vbCrLf
                End If
                If HataMsg_NT.Length > 0 Then
                    display.Text &= "Tag Name Or Network Synchronization Fault(From Plc Network Tag List:" & vbCrLf
                End If
                For i = 0 To HataMsg_NT.Length - 1
                    display.Text &= HataMsg_NT(i) & vbCrLf
                Next
                If HataMsg_NT.Length > 0 Then
                    display.Text &= "------------------------------" & vbCrLf
                End If
                If HataMsg_OPC.Length > 0 Then
                    display.Text &= "Tag Name Or Network Synchronization Fault(From Opc Client):" & vbCrLf
                End If
                For i = 0 To HataMsg_OPC.Length - 1
                    display.Text &= HataMsg_OPC(i) & vbCrLf
                Next
                If HataMsg_OPC.Length > 0 Then
                    display.Text &= "------------------------------" & vbCrLf
                End If
                If HataMsg1.Length > 0 Then
                    display.Text &= "Tag Type Different:" & vbCrLf
                End If
                For i = 0 To HataMsg1.Length - 1
                    display.Text &= HataMsg1(i) & vbCrLf
                Next
                invalidtaglistform.Controls.Add(display)
                invalidtaglistform.StartPosition = FormStartPosition.CenterScreen
                invalidtaglistform.ShowDialog()

            Else
                MsgBox("Import Successful!")
            End If
        End If
        ' The normal path skips the error handler and goes straight to cleanup.
        GoTo ccv
crptv:

        Cursor.Current = Cursors.Default
        MsgBox(Err.Description)

ccv:
        ' Resume Next lets every cleanup step run even if an earlier one fails. These steps run
        ' after a successful import, a rejected sheet collection and a trapped error alike, but
        ' not after the two early exits above.
        On Error Resume Next
        System.Threading.Thread.CurrentThread.CurrentCulture = CultureBackup

        Cursor.Current = Cursors.Default
        Tag_table_test()
        grid_ac_kp(True)
        ' The Excel instance that opened the workbook is handed to AnaSayfa.KillExcell only after
        ' the culture is restored and the refresh calls have run.
        AnaSayfa.KillExcell(xlApp)

        SQL_Tag_bul()

    End Sub

End Class
