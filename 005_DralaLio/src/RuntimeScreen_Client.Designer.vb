<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The controls the runtime code uses; the screen's own objects are made by obje_yap.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        ScreenObjectList = New ArrayList
        SymbolObjeList = New ArrayList
        SymbolVisibleList = New ArrayList
        WebVisibleObject = New ArrayList
        rapor_datagrid = New ArrayList
        rapor_chart = New ArrayList
        ObjeNameList = New ArrayList
        invisibleObje = New ArrayList
        ZoomInfoArr = New ArrayList
        ActiveXTagRowIndex = New ArrayList
        ActiveXTagQueryTable = New ArrayList
        ActiveXObject = New ArrayList
        Web_CtrObjList = New ArrayList
        SymbolNameList = New ArrayList
        MyUsersListForWeb = New ArrayList
        ScriptBlocked = New ArrayList
        ScriptTagId = New ArrayList
        ScriptName = New ArrayList
        RunScriptName = New ArrayList
        WebControlCommand = New ArrayList
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TSDatagrid = New System.Windows.Forms.DataGridView()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.WebControlTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ZoomInTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ZoomOutTimer = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.TransferExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ChartExport = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportExcel.Text = "Export Excel"
        Me.ExportXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportXml.Text = "Export Xml"
        Me.ExportPdfToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportPdfToolStripMenuItem1.Text = "Export Pdf"
        Me.PrintSeç = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSeç.Text = "Print"
        Me.PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreview.Text = "Print Preview"
        Me.PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetup.Text = "Page Setup"
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        Me.SeriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesToolStripMenuItem.Text = "Series"
        Me.ExportExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportExcelToolStripMenuItem.Text = "Export Excel"
        Me.ExportPdfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportPdfToolStripMenuItem.Text = "Export Pdf"
        Me.PreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewToolStripMenuItem.Text = "Print Preview"
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem.Text = "Print"
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetupToolStripMenuItem.Text = "Page Setup"
        Me.TransferExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportExcel, Me.ExportXml, Me.ExportPdfToolStripMenuItem1, Me.PrintSeç, Me.PrintPreview, Me.PageSetup})
        Me.ChartExport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomToolStripMenuItem, Me.SeriesToolStripMenuItem, Me.ExportExcelToolStripMenuItem, Me.ExportPdfToolStripMenuItem, Me.PreviewToolStripMenuItem, Me.PrintToolStripMenuItem, Me.PageSetupToolStripMenuItem})
        Me.ffultekk = New System.Windows.Forms.TextBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        ' Object rows: cells 0-30 as the designer saves them (tags as tag rows, -1 = none).
        For i As Integer = 0 To 31
            Me.DataGridView1.Columns.Add("C" & i, "C" & i)
        Next
        For i As Integer = 0 To 29
            Me.TSDatagrid.Columns.Add("C" & i, "C" & i)
        Next
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Visible = False
        Me.TSDatagrid.AllowUserToAddRows = False
        Me.TSDatagrid.Visible = False
        Me.WebControlTimer.Interval = 100
        Me.ZoomInTimer.Interval = 20
        Me.ZoomOutTimer.Interval = 20
        Me.ffultekk.Location = New System.Drawing.Point(-100, -100)
        Me.ffultekk.Size = New System.Drawing.Size(10, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel7, Me.ToolStripProgressBar1})
        Me.ToolStripStatusLabel1.Text = "PLC"
        Me.ToolStripStatusLabel2.Text = "Server"
        Me.ToolStripStatusLabel3.Text = "Login"
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.ffultekk)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TSDatagrid)
        Me.KeyPreview = True
        Me.Name = "RuntimeScreen_Client"
        Me.Text = "RuntimeScreen"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ExportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportXml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportPdfToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintSeç As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportPdfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
