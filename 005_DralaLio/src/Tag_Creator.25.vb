' Exports the form's tag configuration to a new, visible Excel workbook through COM interop. The
' click handler first rebuilds two parallel lists on AnaSayfa. Each list pair matches a PLC tree
' node's text with its first child's text, and the pairs fill the Network Info column of every
' protocol sheet. Nine worksheets are filled: one from DataGridView1, one from OPC_TO_WIN_Grid,
' and seven from the tag arrays of the panels hosted in different split containers. The thread
' culture is switched to Excel's UI language during the export and restored on both the success
' and the error path.
Imports System.Data.OleDb
Imports System.IO
Imports System
Imports System.IO.StringReader
Imports System.Threading
Imports System.Globalization
Imports System.Array
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

#Region "Export to Excel"

    ''' <summary>
    ''' The handler runs in a fixed order: rebuild the name/info lists, leave when DataGridView1 is
    ''' empty, switch culture, build the workbook sheet by sheet, then either hand Excel to the user
    ''' or tear it down. Errors are handled with On Error GoTo, so a COM or late-binding failure
    ''' anywhere in the middle jumps to OpenXL_Err and then to the shared cleanup at OpenXL_Exit.
    ''' </summary>
    Private Sub ExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportExcel.Click

        ' Both lists live on AnaSayfa and must stay index-aligned: entry n of PlcInfoListArr
        ' belongs to entry n of PlcNameListArr, which is why here they are cleared and appended
        ' together.
        AnaSayfa.PlcNameListArr.Clear()
        AnaSayfa.PlcNameListArr.TrimToSize()

        AnaSayfa.PlcInfoListArr.Clear()
        AnaSayfa.PlcInfoListArr.TrimToSize()

        Dim PlcNodeNam As TreeNode
        ' Only top-level nodes with at least one child are recorded, and the first child's text is
        ' taken as that PLC's info. A childless node is skipped in both lists, so the alignment
        ' holds. Trees are read in the order 2, 4, 3, 5, 6, 7, 8, and IndexOf later returns the
        ' first match, so a name repeated across trees gets the info of the earlier tree.
        For Each PlcNodeNam In TreeView2.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        For Each PlcNodeNam In TreeView4.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        For Each PlcNodeNam In TreeView3.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        For Each PlcNodeNam In TreeView5.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        For Each PlcNodeNam In TreeView6.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        For Each PlcNodeNam In TreeView7.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        For Each PlcNodeNam In TreeView8.Nodes
            If PlcNodeNam.Nodes.Count > 0 Then
                AnaSayfa.PlcNameListArr.Add(PlcNodeNam.Text)
                AnaSayfa.PlcInfoListArr.Add(PlcNodeNam.Nodes(0).Text)
            End If
        Next

        ' The lists have already been rebuilt when this exit is taken. It comes before the culture
        ' is saved and the cursor changed, so nothing has to be restored.
        If DataGridView1.RowCount = 0 Then Exit Sub
	' Kept so the cleanup block can put the thread culture back after it is switched to Excel's
	' language below.
	Dim CurrentDebug = System.Threading.Thread.CurrentThread.CurrentCulture
        Cursor.Current = Cursors.WaitCursor

        ' From here any runtime error jumps to OpenXL_Err, shows the message, and then falls into
        ' the cleanup at OpenXL_Exit.
        On Error GoTo OpenXL_Err

        ' This first instance is used only to read Excel's UI language ID. It is then passed to
        ' AnaSayfa.KillExcell and not touched again; the export itself runs on the second instance
        ' created below.
        Dim xlObj As New Microsoft.Office.Interop.Excel.ApplicationClass()
        Dim xlxCulture As CultureInfo
        ' The language ID is an LCID, so it maps directly to a CultureInfo; for example, 1033
        ' becomes en-US.
        xlxCulture = New CultureInfo(xlObj.Application.LanguageSettings.LanguageID(Microsoft.Office.Core.MsoAppLanguageID.msoLanguageIDUI))
        AnaSayfa.KillExcell(xlObj)
	' Calls into the export instance then run under a culture matching Excel's own language;
	' CurrentDebug is put back at OpenXL_Exit.
	System.Threading.Thread.CurrentThread.CurrentCulture = xlxCulture

        Dim xlApp As New Microsoft.Office.Interop.Excel.ApplicationClass()

        ' A new workbook has at least one sheet, so after these nine additions there are at least
        ' ten, and indexes 1 to 9 below are valid. Any sheets past the ninth keep Excel's default
        ' names.
        xlApp.Workbooks.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()
        xlApp.Worksheets.Add()

        Dim xlSheet0 As New Microsoft.Office.Interop.Excel.WorksheetClass()
        ' Sheets are bound by position. The variable suffixes do not follow the index, so the
        ' mapping is: 1 DataGridView1, 2 OPC_TO_WIN_Grid, 3 SplitContainer5, 4 SplitContainer1, 5
        ' SplitContainer6, 6 SplitContainer7, 7 SplitContainer8, 8 SplitContainer9, 9
        ' SplitContainer10.
        xlSheet0 = xlApp.Worksheets(1)
        xlSheet0.Name = "Registered Tag List"

        Dim xlSheet1 As New Microsoft.Office.Interop.Excel.WorksheetClass()
        xlSheet1 = xlApp.Worksheets(2)
        xlSheet1.Name = "Opc Client"

        Dim xlSheet2 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet2 = xlApp.Worksheets(3)
        xlSheet2.Name = "S7 300-400 Mpi"

        Dim xlSheet3 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet3 = xlApp.Worksheets(4)
        xlSheet3.Name = "S7-200 Ppi"

        Dim xlSheet5 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet5 = xlApp.Worksheets(5)
        xlSheet5.Name = "Modbus Rtu-Tcp Master"

        Dim xlSheet7 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet7 = xlApp.Worksheets(6)
        xlSheet7.Name = "Modbus Rtu Slave"

        Dim xlSheet8 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet8 = xlApp.Worksheets(7)
        xlSheet8.Name = "Profinet"

        Dim xlSheet10 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet10 = xlApp.Worksheets(8)
        xlSheet10.Name = "Hostlink"

        Dim xlSheet12 As Microsoft.Office.Interop.Excel.Worksheet
        xlSheet12 = xlApp.Worksheets(9)
        xlSheet12.Name = "Mewtocol"

        'Create the File Header
        xlSheet0.Cells(1, 1).value = DataGridView1.Columns(0).HeaderText
        xlSheet0.Cells(1, 2).value = DataGridView1.Columns(1).HeaderText
        xlSheet0.Cells(1, 3).value = DataGridView1.Columns(2).HeaderText
        xlSheet0.Cells(1, 4).value = DataGridView1.Columns(3).HeaderText
        xlSheet0.Cells(1, 5).value = DataGridView1.Columns(4).HeaderText
        xlSheet0.Cells(1, 6).value = DataGridView1.Columns(5).HeaderText
        xlSheet0.Cells(1, 7).value = DataGridView1.Columns(6).HeaderText
        xlSheet0.Cells(1, 8).value = DataGridView1.Columns(7).HeaderText

        ' One reused buffer whose indexes 0 to 7 mirror grid columns 0 to 7, so the headers and
        ' the data line up only while the grid keeps these eight columns in this order.
        Dim value(7) As String

        ' Nothing converts to 0 here. Grid row i lands on sheet row i + 2 because row 1 holds the
        ' header; for example, grid row 0 goes to Excel row 2.
        For i As Integer = Nothing To DataGridView1.RowCount - 1
            value(0) = CStr(DataGridView1.Rows(i).Cells(0).Value)
            value(1) = CStr(DataGridView1.Rows(i).Cells(1).Value)
            value(2) = CStr(DataGridView1.Rows(i).Cells(2).Value)
            value(3) = CStr(DataGridView1.Rows(i).Cells(3).Value)
            value(4) = CStr(DataGridView1.Rows(i).Cells(4).Value)
            value(5) = CStr(DataGridView1.Rows(i).Cells(5).Value)
            value(6) = CStr(DataGridView1.Rows(i).Cells(6).Value)
            value(7) = CStr(DataGridView1.Rows(i).Cells(7).Value)
            ' Assigning the whole array to a one-row, eight-column range writes the row in a
            ' single COM call instead of eight separate cell writes.
            xlSheet0.Cells(i + 2, 1).Resize(1, 8).Value = value
        Next i

        'Create the File Header
        For i As Integer = 0 To OPC_TO_WIN_Grid.ColumnCount - 1
            xlSheet1.Cells(1, i + 1).value = OPC_TO_WIN_Grid.Columns.Item(i).HeaderText
        Next i

        ' Each data row carries cells 0 to 5 only, written into sheet columns 1 to 6 under the
        ' first six headers.
        Dim value5(5) As String
        ' With zero rows the sheet keeps only its header.
        If OPC_TO_WIN_Grid.RowCount > 0 Then 'If no data exit for
            For i As Integer = 0 To OPC_TO_WIN_Grid.RowCount - 1
                value5(0) = CStr(OPC_TO_WIN_Grid.Rows(i).Cells(0).Value)
                value5(1) = CStr(OPC_TO_WIN_Grid.Rows(i).Cells(1).Value)
                value5(2) = CStr(OPC_TO_WIN_Grid.Rows(i).Cells(2).Value)
                value5(3) = CStr(OPC_TO_WIN_Grid.Rows(i).Cells(3).Value)
                value5(4) = CStr(OPC_TO_WIN_Grid.Rows(i).Cells(4).Value)
                value5(5) = CStr(OPC_TO_WIN_Grid.Rows(i).Cells(5).Value)
                xlSheet1.Cells(i + 2, 1).Resize(1, 6).Value = value5
            Next i
        End If

        ' x is the last written sheet row. It is reset to 1 before each protocol sheet and
        ' incremented before each write, so data starts at row 2 and the rows of all panels in one
        ' container follow each other without gaps.
        Dim x As Integer = 1
        'Create the File Header
        xlSheet2.Cells(1, 1).value = "Network Name"
        xlSheet2.Cells(1, 2).value = "Network Info"
        xlSheet2.Cells(1, 3).value = "Network Properties"
        xlSheet2.Cells(1, 4).value = "Station"
        xlSheet2.Cells(1, 5).value = "Group"
        xlSheet2.Cells(1, 6).value = "Cycle"
        xlSheet2.Cells(1, 7).value = "Address"
        xlSheet2.Cells(1, 8).value = "Tag Name"
        xlSheet2.Cells(1, 9).value = "Value Type"
        xlSheet2.Cells(1, 10).value = "Value"

        Dim Dimen(9) As String
        Dim PlcListPanel, PlcTagListPanel As Object
        Dim PlcNodeIndex, PlcForNum As Integer
        Dim PlcNodeInfo As String
        ' Panels are read late-bound as Object, so Name, TagList_ and NetworkInfo_ resolve at run
        ' time; a control in Panel2 without these members raises an error that lands in
        ' OpenXL_Err.
        For Each PlcListPanel In SplitContainer5.Panel2.Controls
            PlcTagListPanel = PlcListPanel.TagList_ ' Taglist OF PanelList 
            ' The panel's Name is looked up among the names collected from the trees; a hit gives
            ' the info text stored at the same index in PlcInfoListArr.
            PlcNodeIndex = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel.Name)
            If PlcNodeIndex > -1 Then
                PlcNodeInfo = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex).ToString
            Else
                PlcNodeInfo = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            ' The code treats TagList_ as a two-dimensional array with seven fields in its first
            ' dimension, so Length / 7 is the tag count. For example, a 7 by 4 array has Length
            ' 28, giving PlcForNum 0 to 3; an empty array gives -1 and the loop is skipped.
            For PlcForNum = Nothing To (PlcTagListPanel.Length / 7) - 1
                x = x + 1
                Dimen(0) = PlcListPanel.Name
                Dimen(1) = PlcNodeInfo
                Dimen(2) = PlcListPanel.NetworkInfo_
                ' Fields 0 to 6 of tag PlcForNum fill sheet columns 4 to 10, after the three
                ' panel-level columns.
                Dimen(3) = PlcTagListPanel(0, PlcForNum)
                Dimen(4) = PlcTagListPanel(1, PlcForNum)
                Dimen(5) = PlcTagListPanel(2, PlcForNum)
                Dimen(6) = PlcTagListPanel(3, PlcForNum)
                Dimen(7) = PlcTagListPanel(4, PlcForNum)
                Dimen(8) = PlcTagListPanel(5, PlcForNum)
                Dimen(9) = PlcTagListPanel(6, PlcForNum)
                ' Writes the ten values in one COM call at row x.
                xlSheet2.Cells(x, 1).Resize(1, 10).Value = Dimen
            Next
        Next

        x = 1
        'Create the File Header
        xlSheet3.Cells(1, 1).value = "Network Name"
        xlSheet3.Cells(1, 2).value = "Network Info"
        xlSheet3.Cells(1, 3).value = "Network Properties"
        xlSheet3.Cells(1, 4).value = "Station"
        xlSheet3.Cells(1, 5).value = "Group"
        xlSheet3.Cells(1, 6).value = "Cycle"
        xlSheet3.Cells(1, 7).value = "Address"
        xlSheet3.Cells(1, 8).value = "Tag Name"
        xlSheet3.Cells(1, 9).value = "Value Type"
        xlSheet3.Cells(1, 10).value = "Value"

        Dim Dimen2(9) As String
        Dim PlcListPanel2, PlcTagListPanel2 As Object
        Dim PlcNodeIndex2, PlcForNum2 As Integer
        Dim PlcNodeInfo2 As String
        ' Same layout and row numbering as the previous sheet, read from the panels in
        ' SplitContainer1.
        For Each PlcListPanel2 In SplitContainer1.Panel2.Controls
            PlcTagListPanel2 = PlcListPanel2.TagList_ ' Taglist OF PanelList 
            PlcNodeIndex2 = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel2.Name)
            If PlcNodeIndex2 > -1 Then
                PlcNodeInfo2 = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex2).ToString
            Else
                PlcNodeInfo2 = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            For PlcForNum2 = Nothing To (PlcTagListPanel2.Length / 7) - 1
                x = x + 1
                Dimen2(0) = PlcListPanel2.Name
                Dimen2(1) = PlcNodeInfo2
                Dimen2(2) = PlcListPanel2.NetworkInfo_
                Dimen2(3) = PlcTagListPanel2(0, PlcForNum2)
                Dimen2(4) = PlcTagListPanel2(1, PlcForNum2)
                Dimen2(5) = PlcTagListPanel2(2, PlcForNum2)
                Dimen2(6) = PlcTagListPanel2(3, PlcForNum2)
                Dimen2(7) = PlcTagListPanel2(4, PlcForNum2)
                Dimen2(8) = PlcTagListPanel2(5, PlcForNum2)
                Dimen2(9) = PlcTagListPanel2(6, PlcForNum2)
                xlSheet3.Cells(x, 1).Resize(1, 10).Value = Dimen2
            Next
        Next

        x = 1
        'Create the File Header
        xlSheet5.Cells(1, 1).value = "Network Name"
        xlSheet5.Cells(1, 2).value = "Network Info"
        xlSheet5.Cells(1, 3).value = "Network Properties"
        xlSheet5.Cells(1, 4).value = "Station"
        xlSheet5.Cells(1, 5).value = "Group"
        xlSheet5.Cells(1, 6).value = "Cycle"
        xlSheet5.Cells(1, 7).value = "Address"
        xlSheet5.Cells(1, 8).value = "Tag Name"
        xlSheet5.Cells(1, 9).value = "Value Type"
        xlSheet5.Cells(1, 10).value = "Value"

        Dim Dimen5(9) As String
        Dim PlcListPanel5, PlcTagListPanel5 As Object
        Dim PlcNodeIndex5, PlcForNum5 As Integer
        Dim PlcNodeInfo5 As String
        ' Same seven-field layout, read from the panels in SplitContainer6.
        For Each PlcListPanel5 In SplitContainer6.Panel2.Controls
            PlcTagListPanel5 = PlcListPanel5.TagList_ ' Taglist OF PanelList 
            PlcNodeIndex5 = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel5.Name)
            If PlcNodeIndex5 > -1 Then
                PlcNodeInfo5 = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex5).ToString
            Else
                PlcNodeInfo5 = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            For PlcForNum5 = Nothing To (PlcTagListPanel5.Length / 7) - 1
                x = x + 1
                Dimen5(0) = PlcListPanel5.Name
                Dimen5(1) = PlcNodeInfo5
                Dimen5(2) = PlcListPanel5.NetworkInfo_
                Dimen5(3) = PlcTagListPanel5(0, PlcForNum5)
                Dimen5(4) = PlcTagListPanel5(1, PlcForNum5)
                Dimen5(5) = PlcTagListPanel5(2, PlcForNum5)
                Dimen5(6) = PlcTagListPanel5(3, PlcForNum5)
                Dimen5(7) = PlcTagListPanel5(4, PlcForNum5)
                Dimen5(8) = PlcTagListPanel5(5, PlcForNum5)
                Dimen5(9) = PlcTagListPanel5(6, PlcForNum5)
                xlSheet5.Cells(x, 1).Resize(1, 10).Value = Dimen5
            Next
        Next

        x = 1
        'Create the File Header
        xlSheet7.Cells(1, 1).value = "Network Name"
        xlSheet7.Cells(1, 2).value = "Network Info"
        xlSheet7.Cells(1, 3).value = "Network Properties"
        xlSheet7.Cells(1, 4).value = "Register Table"
        xlSheet7.Cells(1, 5).value = "Address"
        xlSheet7.Cells(1, 6).value = "Tag Name"
        xlSheet7.Cells(1, 7).value = "Value Type"
        xlSheet7.Cells(1, 8).value = "Value"

        Dim Dimen7(7) As String
        Dim PlcListPanel7, PlcTagListPanel7 As Object
        Dim PlcNodeIndex7, PlcForNum7 As Integer
        Dim PlcNodeInfo7 As String
        ' These panels carry five fields per tag, giving eight sheet columns, with Register Table
        ' in place of Station, Group and Cycle.
        For Each PlcListPanel7 In SplitContainer7.Panel2.Controls
            PlcTagListPanel7 = PlcListPanel7.TagList_ ' Taglist OF PanelList 
            PlcNodeIndex7 = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel7.Name)
            If PlcNodeIndex7 > -1 Then
                PlcNodeInfo7 = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex7).ToString
            Else
                PlcNodeInfo7 = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            ' The divisor 5 matches the five fields read below; for example, a 5 by 3 array has
            ' Length 15 and yields rows for PlcForNum 0 to 2.
            For PlcForNum7 = Nothing To (PlcTagListPanel7.Length / 5) - 1
                x = x + 1
                Dimen7(0) = PlcListPanel7.Name
                Dimen7(1) = PlcNodeInfo7
                Dimen7(2) = PlcListPanel7.NetworkInfo_
                Dimen7(3) = PlcTagListPanel7(0, PlcForNum7)
                Dimen7(4) = PlcTagListPanel7(1, PlcForNum7)
                Dimen7(5) = PlcTagListPanel7(2, PlcForNum7)
                Dimen7(6) = PlcTagListPanel7(3, PlcForNum7)
                Dimen7(7) = PlcTagListPanel7(4, PlcForNum7)
                xlSheet7.Cells(x, 1).Resize(1, 8).Value = Dimen7
            Next
        Next

        x = 1
        'Create the File Header
        xlSheet8.Cells(1, 1).value = "Network Name"
        xlSheet8.Cells(1, 2).value = "Network Info"
        xlSheet8.Cells(1, 3).value = "Network Properties"
        xlSheet8.Cells(1, 4).value = "Group"
        xlSheet8.Cells(1, 5).value = "Cycle"
        xlSheet8.Cells(1, 6).value = "Address"
        xlSheet8.Cells(1, 7).value = "Tag Name"
        xlSheet8.Cells(1, 8).value = "Value Type"
        xlSheet8.Cells(1, 9).value = "Value"
        xlSheet8.Cells(1, 10).value = "Length"

        Dim Dimen8(9) As String
        Dim PlcListPanel8, PlcTagListPanel8 As Object
        Dim PlcNodeIndex8, PlcForNum8 As Integer
        Dim PlcNodeInfo8 As String
        ' Profinet panels are treated as holding eight fields per tag.
        For Each PlcListPanel8 In SplitContainer8.Panel2.Controls
            PlcTagListPanel8 = PlcListPanel8.TagList_ ' Taglist OF PanelList 
            PlcNodeIndex8 = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel8.Name)
            If PlcNodeIndex8 > -1 Then
                PlcNodeInfo8 = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex8).ToString
            Else
                PlcNodeInfo8 = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            ' Length / 8 counts the tags. Field 0 is not exported, and fields 1 to 7 fill columns
            ' 4 to 10 under Group through Length.
            For PlcForNum8 = Nothing To (PlcTagListPanel8.Length / 8) - 1
                x = x + 1
                Dimen8(0) = PlcListPanel8.Name
                Dimen8(1) = PlcNodeInfo8
                Dimen8(2) = PlcListPanel8.NetworkInfo_
                Dimen8(3) = PlcTagListPanel8(1, PlcForNum8)
                Dimen8(4) = PlcTagListPanel8(2, PlcForNum8)
                Dimen8(5) = PlcTagListPanel8(3, PlcForNum8)
                Dimen8(6) = PlcTagListPanel8(4, PlcForNum8)
                Dimen8(7) = PlcTagListPanel8(5, PlcForNum8)
                Dimen8(8) = PlcTagListPanel8(6, PlcForNum8)
                Dimen8(9) = PlcTagListPanel8(7, PlcForNum8)
                xlSheet8.Cells(x, 1).Resize(1, 10).Value = Dimen8
            Next
        Next

        x = 1
        'Create the File Header
        xlSheet10.Cells(1, 1).value = "Network Name"
        xlSheet10.Cells(1, 2).value = "Network Info"
        xlSheet10.Cells(1, 3).value = "Network Properties"
        xlSheet10.Cells(1, 4).value = "Station"
        xlSheet10.Cells(1, 5).value = "Group"
        xlSheet10.Cells(1, 6).value = "Cycle"
        xlSheet10.Cells(1, 7).value = "Address"
        xlSheet10.Cells(1, 8).value = "Tag Name"
        xlSheet10.Cells(1, 9).value = "Value Type"
        xlSheet10.Cells(1, 10).value = "Value"

        Dim Dimen10(9) As String
        Dim PlcListPanel10, PlcTagListPanel10 As Object
        Dim PlcNodeIndex10, PlcForNum10 As Integer
        Dim PlcNodeInfo10 As String
        ' Same seven-field layout as the MPI sheet, read from SplitContainer9.
        For Each PlcListPanel10 In SplitContainer9.Panel2.Controls
            PlcTagListPanel10 = PlcListPanel10.TagList_ ' Taglist OF PanelList 
            PlcNodeIndex10 = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel10.Name)
            If PlcNodeIndex10 > -1 Then
                PlcNodeInfo10 = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex10).ToString
            Else
                PlcNodeInfo10 = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            For PlcForNum10 = Nothing To (PlcTagListPanel10.Length / 7) - 1
                x = x + 1
                Dimen10(0) = PlcListPanel10.Name
                Dimen10(1) = PlcNodeInfo10
                Dimen10(2) = PlcListPanel10.NetworkInfo_
                Dimen10(3) = PlcTagListPanel10(0, PlcForNum10)
                Dimen10(4) = PlcTagListPanel10(1, PlcForNum10)
                Dimen10(5) = PlcTagListPanel10(2, PlcForNum10)
                Dimen10(6) = PlcTagListPanel10(3, PlcForNum10)
                Dimen10(7) = PlcTagListPanel10(4, PlcForNum10)
                Dimen10(8) = PlcTagListPanel10(5, PlcForNum10)
                Dimen10(9) = PlcTagListPanel10(6, PlcForNum10)
                xlSheet10.Cells(x, 1).Resize(1, 10).Value = Dimen10
            Next
        Next

        x = 1
        'Create the File Header
        xlSheet12.Cells(1, 1).value = "Network Name"
        xlSheet12.Cells(1, 2).value = "Network Info"
        xlSheet12.Cells(1, 3).value = "Network Properties"
        xlSheet12.Cells(1, 4).value = "Station"
        xlSheet12.Cells(1, 5).value = "Group"
        xlSheet12.Cells(1, 6).value = "Cycle"
        xlSheet12.Cells(1, 7).value = "Address"
        xlSheet12.Cells(1, 8).value = "Tag Name"
        xlSheet12.Cells(1, 9).value = "Value Type"
        xlSheet12.Cells(1, 10).value = "Value"

        Dim Dimen12(9) As String
        Dim PlcListPanel12, PlcTagListPanel12 As Object
        Dim PlcNodeIndex12, PlcForNum12 As Integer
        Dim PlcNodeInfo12 As String
        ' Same seven-field layout again, read from SplitContainer10.
        For Each PlcListPanel12 In SplitContainer10.Panel2.Controls
            PlcTagListPanel12 = PlcListPanel12.TagList_ ' Taglist OF PanelList 
            PlcNodeIndex12 = AnaSayfa.PlcNameListArr.IndexOf(PlcListPanel12.Name)
            If PlcNodeIndex12 > -1 Then
                PlcNodeInfo12 = AnaSayfa.PlcInfoListArr.Item(PlcNodeIndex12).ToString
            Else
                PlcNodeInfo12 = "" 'Kullanýcý eðer Plc name deðiþtirmiþe net infodan bulamaz ve listte bulunmaz.Yukarýda Index bulunamaz.Bunu önlemek için bu kod var
            End If
            For PlcForNum12 = Nothing To (PlcTagListPanel12.Length / 7) - 1
                x = x + 1
                Dimen12(0) = PlcListPanel12.Name
                Dimen12(1) = PlcNodeInfo12
                Dimen12(2) = PlcListPanel12.NetworkInfo_
                Dimen12(3) = PlcTagListPanel12(0, PlcForNum12)
                Dimen12(4) = PlcTagListPanel12(1, PlcForNum12)
                Dimen12(5) = PlcTagListPanel12(2, PlcForNum12)
                Dimen12(6) = PlcTagListPanel12(3, PlcForNum12)
                Dimen12(7) = PlcTagListPanel12(4, PlcForNum12)
                Dimen12(8) = PlcTagListPanel12(5, PlcForNum12)
                Dimen12(9) = PlcTagListPanel12(6, PlcForNum12)
                xlSheet12.Cells(x, 1).Resize(1, 10).Value = Dimen12
            Next
        Next

        ' Excel is shown and the reference dropped before jumping to the exit. The IsNot Nothing
        ' test there then fails, so on success the workbook stays open for the user instead of
        ' being quit.
        xlApp.Visible = True
        xlApp = Nothing

        GoTo OpenXL_Exit

' Reached only through On Error. The cursor is reset first so the wait cursor is not shown while
' the message box is up.
OpenXL_Err:

        Cursor.Current = Cursors.Default
        MsgBox(Err.Description)

' Shared by both paths. After an error, xlApp still refers to the export instance if it had been
' created, and it is closed here.
OpenXL_Exit:

        ' Resume Next keeps the cleanup going even if Quit or the release fails, so the culture
        ' and cursor are still restored.
        On Error Resume Next

        If xlApp IsNot Nothing Then
            ' Alerts are turned off so Quit does not prompt to save the partly filled workbook.
            xlApp.DisplayAlerts = False
            xlApp.Quit()
            ' Releases the interop reference so the Excel process is not held by this form after
            ' Quit.
            Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
        End If

        ' Restores the culture saved before the switch, on both the success and the error path.
        System.Threading.Thread.CurrentThread.CurrentCulture = CurrentDebug

        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
