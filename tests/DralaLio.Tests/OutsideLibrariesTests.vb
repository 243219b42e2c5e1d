Imports System.Reflection
Imports Xunit
Imports DralaLio

' Jobs that run through the outside libraries' stand-ins in stubs/ (barcode, PDF, chart, Excel),
' through the program's own forms.
<Collection("DralaLio forms")>
Public Class OutsideLibrariesTests

    ' A pie chart on a runtime screen, logging to a table of the local database, shows the values
    ' of its tags when the runtime refreshes it.
    <Fact>
    Public Sub RuntimePieChartShowsItsTagsValues()
        Dim cp As ControlPanel = Forms.ControlPanel
        NewDatabase()
        Assert.True(cp.CreateTable("Table1"))
        Forms.RuntimeScreen.SQL_Connection_Script = "Server=" & cp.TextBox6.Text & ";uid=sa;pwd=" & cp.TextBox7.Text & ";database=" & cp.ComboBox10.Text
        Using cn As New SqlClient.SqlConnection(Forms.RuntimeScreen.SQL_Connection_Script)
            cn.Open()
            Call New SqlClient.SqlCommand("INSERT INTO [Table1]([DateTime]) VALUES ('2026-01-01 10:00:00')", cn).ExecuteNonQuery()
        End Using
        Dim names As String() = AnaSayfa.LastValueTableName, last As Long() = AnaSayfa.LastValue
        AnaSayfa.LastValueTableName = {"Table1"}
        AnaSayfa.LastValue = {1L}
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Level", "Floatpoint", "30", "Not Historical", "", "", "")
        tc.DataGridView1.Rows.Add("Internal", "Flow", "Floatpoint", "12", "Not Historical", "", "", "")
        tc.tag_say()
        Dim xml As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(xml, "<Chart><ChartArea Name=""Default""/><Series Name=""Level"" Type=""Pie"" ChartArea=""Default""/><Series Name=""Flow"" Type=""Pie"" ChartArea=""Default""/></Chart>")
        Dim chart As New Dundas.Charting.WinControl.Chart With {.Name = "Chart_1", .Tag = ""}
        chart.Serializer.Load(xml)
        Dim rs As New RuntimeScreen_Client
        rs.DataGridView1.Rows.Add()
        rs.DataGridView1.Rows(0).Cells(0).Value = "Chart_1"
        rs.DataGridView1.Rows(0).Cells(2).Value = "Local" & Chr(2) & Chr(2) & Chr(2) & Chr(2) & Chr(2) & "Table1"
        rs.DataGridView1.Rows(0).Cells(3).Value = "0"
        rs.DataGridView1.Rows(0).Cells(20).Value = "Level" & Chr(2) & "Flow"
        rs.DissableGrfIndex = {False}
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The forms RuntimeScreen_Load hands to the screen, and the chart it builds.
        For Each n As String In {"Tag_Creator", "RuntimeScreen", "AnaSayfa", "ControlPanel"}
            GetType(RuntimeScreen_Client).GetField(n, f).SetValue(rs, GetType(DralaLio.My.MyProject.MyForms).GetProperty(n).GetValue(Forms))
        Next
        GetType(RuntimeScreen_Client).GetField("obje", f).SetValue(rs, chart)
        GetType(RuntimeScreen_Client).GetMethod("grafik_yenile", f).Invoke(rs, Nothing)
        rs.Dispose()
        AnaSayfa.LastValueTableName = names
        AnaSayfa.LastValue = last
        Dim pts = chart.Series("Level").Points
        Assert.Equal({30.0, 12.0}, {pts(0).YValues(0), pts(1).YValues(0)})
        Assert.Equal("Flow", pts(1).AxisLabel)
    End Sub

    ' The dated backup zip of Save holds the project file at its root, the project folder's files
    ' under <project>/ and its ActiveX_ folders under <project>/ActiveX_n/.
    <Fact>
    Public Sub SaveBackupZipHoldsTheProjectFolderAndItsActiveXFolders()
        Dim d As String = IO.Path.Combine(TempDir("zip"), "Plant")
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "ActiveX_1"))
        IO.File.WriteAllText(IO.Path.Combine(d, "ActiveX_1", "Gauge.axf"), "")
        Dim ana As AnaSayfa = Forms.AnaSayfa
        ana.OpenFileDialog1.FileName = d & ".spr"
        Assert.True(ana.ToolStripButton3Click(False))
        Using zip = Ionic.Zip.ZipFile.Read(IO.Directory.GetFiles(IO.Path.Combine(d, "Backup"))(0))
            Assert.Contains("Plant/ActiveX_1/Gauge.axf", zip.EntryFileNames)
            Assert.Contains("Plant/CtrlP.ctr", zip.EntryFileNames)
            Assert.All(zip.EntryFileNames, Sub(n) Assert.True(n = "Plant.spr" OrElse n.StartsWith("Plant/"), n))
        End Using
    End Sub

    ' Create shortcut proposes the project's name.
    <Fact>
    Public Sub CreateShortcutProposesTheProjectsName()
        Forms.AnaSayfa.OpenFileDialog1.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "Plant.spr")
        Using f As New CreateShortcutDialog
            f.Show()
            Assert.Equal("Plant", f.TextBox1.Text)
        End Using
    End Sub

    ' Add Barcode on a print template takes the Default.Dat shipped beside the program into the
    ' project and shows its barcode.
    <Fact>
    Public Sub AddBarcodeTakesTheShippedDefaultDat()
        Dim d As String = TempDir("dat")
        Forms.AnaSayfa.OpenFileDialog1.FileName = d & ".spr"
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.BarcodeAdd.PerformClick()
        Assert.True(IO.File.Exists(IO.Path.Combine(d, "Default.Dat")))
        Dim pic As PictureBox = cp.Panel2.Controls.OfType(Of PictureBox).Single(Function(p) CStr(p.Tag).StartsWith("Default.Dat"))
        Assert.NotNull(New ZXing.BarcodeReader().Decode(CType(pic.Image, Drawing.Bitmap)))
        cp.Panel2.Controls.Clear()
    End Sub

    ' A template's background image, copied into the project, is shown again when the template is
    ' opened and is drawn under the runtime's print to an image file.
    <Fact>
    Public Sub TemplateBackgroundImageReopensAndPrints()
        Dim d As String = TempDir("bg"), png As String = IO.Path.Combine(TempDir("png"), "back.png")
        Using b As New Drawing.Bitmap(40, 30)
            Drawing.Graphics.FromImage(b).Clear(Drawing.Color.Red)
            b.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        Forms.AnaSayfa.OpenFileDialog1.FileName = d & ".spr"
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView4.Rows.Add("Bg", "Print Image File", cp.pic_kopyala(png), "100", "100", d, "96", "Portrait")
        cp.TemplateCombo.Items.Clear()
        cp.TemplateCombo.Items.Add("Bg")
        cp.TemplateCombo.SelectedItem = "Bg"
        cp.panel2refresh()
        Assert.NotNull(cp.Panel2.BackgroundImage)
        Forms.PrintPanel.PanelYazdır("Bg")
        Using bmp As New Drawing.Bitmap(IO.Directory.GetFiles(d, "*.bmp").Single())
            Assert.Equal(Drawing.Color.Red.ToArgb(), bmp.GetPixel(5, 5).ToArgb())
        End Using
        cp.DataGridView4.Rows.Clear()
        cp.TemplateCombo.Items.Clear()
        cp.panel2refresh()
    End Sub

    ' Print to "Print Image File" writes the template, with its tag's value in the barcode, inside
    ' the chosen folder.
    <Fact>
    Public Sub PrintImageFileWritesInsideTheChosenFolder()
        Dim tc As Tag_Creator = Forms.Tag_Creator
        tc.DataGridView1.Rows.Clear()
        tc.DataGridView1.Rows.Add("Internal", "Lot", "Floatpoint", "4711", "Not Historical", "", "", "")
        tc.tag_say()
        Dim d As String = TempDir("prt"), folder As String = TempDir("printed")
        Forms.AnaSayfa.OpenFileDialog1.FileName = d & ".spr"
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Default.Dat"), IO.Path.Combine(d, "Default.Dat"))
        Dim cp As ControlPanel = Forms.ControlPanel
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.DataGridView4.Rows.Add("Lots", "Print Image File", "", "200", "400", folder, "96", "Portrait")
        cp.DataGridView5.Rows.Add("Lots", "Barcode_0", "Default.Dat", "Lot", "NotSet", "10;10")
        cp.TemplateCombo.Items.Clear()
        cp.TemplateCombo.Items.Add("Lots")
        cp.TemplateCombo.SelectedItem = "Lots"
        cp.panel2refresh()
        cp.PrinterCombo.Items.Add("Print Image File")
        cp.PrinterCombo.SelectedItem = "Print Image File"
        cp.Print.PerformClick()
        Using bmp As New Drawing.Bitmap(IO.Directory.GetFiles(folder, "*.bmp").Single())
            Assert.Equal("4711", New ZXing.BarcodeReader().Decode(bmp).Text)
        End Using
        cp.PrinterCombo.Items.Remove("Print Image File")
        cp.DataGridView4.Rows.Clear()
        cp.DataGridView5.Rows.Clear()
        cp.TemplateCombo.Items.Clear()
        cp.panel2refresh()
    End Sub
End Class
