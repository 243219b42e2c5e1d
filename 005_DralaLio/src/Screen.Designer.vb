' The Screen designer's surface (see Screen.vb). Its property editors are kept off the form:
' ScreenDesigner's panel fills them and calls their handlers, so one editor serves both.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Screen
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TSDatagrid = New System.Windows.Forms.DataGridView()
        Me.DropTimer = New System.Windows.Forms.Timer()
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Visible = False
        Me.TSDatagrid.AllowUserToAddRows = False
        Me.TSDatagrid.Visible = False
        Me.DropTimer.Interval = 50
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TSDatagrid)
        Me.KeyPreview = True
        Me.Name = "Screen"
        Me.Text = "Screen"
    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TSDatagrid As System.Windows.Forms.DataGridView
    Friend WithEvents DropTimer As System.Windows.Forms.Timer

    Friend WithEvents ApranceSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents AxisMinumumTagSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents AxisMinumumTypeSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents AxisTimeTypeSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents BackColorTag As New System.Windows.Forms.ComboBox
    Friend WithEvents BackImageLayoutSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ChartSeriesSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents CutLevSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents CutMaxLevSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents CutMinLevSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents DashStyleSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents DecimalPlaceSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents EnableAddingSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents EnableDeletingSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents EnableTagSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ForeColorTag As New System.Windows.Forms.ComboBox
    Friend WithEvents HeightSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ImageTag As New System.Windows.Forms.ComboBox
    Friend WithEvents LineWidthSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents LocationXSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents LocationYSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents MasterSlaveSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents MultiLineSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ReadOnlySeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ScrBackImgLyAç As New System.Windows.Forms.ComboBox
    Friend WithEvents ScreenClosingScriptSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ScreenLoadingScriptSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ScreenRefreshScriptSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ScreenStyleSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ScreenTopMostSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents StyleSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents SymFacAnalogTagSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents SymFacDisc_TSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents TextAlignSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents TextTag As New System.Windows.Forms.ComboBox
    Friend WithEvents ThousandSeparatorSec As New System.Windows.Forms.ComboBox
    Friend WithEvents UpDownAlignSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents ValueTagSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents VisibleTagSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents WidthSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents XChartAreaSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents XChartTagSeç As New System.Windows.Forms.ComboBox
    Friend WithEvents AxisMinumumFixSeç As New System.Windows.Forms.TextBox
    Friend WithEvents IncDecStepSeç As New System.Windows.Forms.TextBox
    Friend WithEvents LargeChangeSeç As New System.Windows.Forms.TextBox
    Friend WithEvents MaxValueSeç As New System.Windows.Forms.TextBox
    Friend WithEvents MaximumLeghtSeç As New System.Windows.Forms.TextBox
    Friend WithEvents MinValueSeç As New System.Windows.Forms.TextBox
    Friend WithEvents Obje_ToolTipSeç As New System.Windows.Forms.TextBox
    Friend WithEvents OffText As New System.Windows.Forms.TextBox
    Friend WithEvents OnText As New System.Windows.Forms.TextBox
    Friend WithEvents Opacity_Seç As New System.Windows.Forms.TextBox
    Friend WithEvents PasswordSeç As New System.Windows.Forms.TextBox
    Friend WithEvents RefreshTimeSeç As New System.Windows.Forms.TextBox
    Friend WithEvents ScreenHeightSeç As New System.Windows.Forms.TextBox
    Friend WithEvents ScreenNameSeç As New System.Windows.Forms.TextBox
    Friend WithEvents ScreenTagValueSeç As New System.Windows.Forms.TextBox
    Friend WithEvents ScreenWidthSeç As New System.Windows.Forms.TextBox
    Friend WithEvents ServerAddressSeç As New System.Windows.Forms.TextBox
    Friend WithEvents ServerDatabaseSeç As New System.Windows.Forms.TextBox
    Friend WithEvents SmallChangeSeç As New System.Windows.Forms.TextBox
    Friend WithEvents StartLocationXSeç As New System.Windows.Forms.TextBox
    Friend WithEvents StartLocationYSeç As New System.Windows.Forms.TextBox
    Friend WithEvents TableNameSec As New System.Windows.Forms.TextBox
    Friend WithEvents UnitSeç As New System.Windows.Forms.TextBox
    Friend WithEvents UserNameSeç As New System.Windows.Forms.TextBox
    Friend WithEvents BackColorEmptySeç As New System.Windows.Forms.Button
    Friend WithEvents BringToFrontOneLevelSeç As New System.Windows.Forms.Button
    Friend WithEvents BringToFrontSeç As New System.Windows.Forms.Button
    Friend WithEvents ClearImageScreen As New System.Windows.Forms.Button
    Friend WithEvents ClearImageSeç As New System.Windows.Forms.Button
    Friend WithEvents ClearImageSeçOn As New System.Windows.Forms.Button
    Friend WithEvents DefaultSeç As New System.Windows.Forms.Button
    Friend WithEvents Font_seç As New System.Windows.Forms.Button
    Friend WithEvents ForeColorEmptySeç As New System.Windows.Forms.Button
    Friend WithEvents OffBackColorSeç As New System.Windows.Forms.Button
    Friend WithEvents OffBackGroundImageSeç As New System.Windows.Forms.Button
    Friend WithEvents OffForeColorSeç As New System.Windows.Forms.Button
    Friend WithEvents OffImageSeç As New System.Windows.Forms.Button
    Friend WithEvents OnBackColorSeç As New System.Windows.Forms.Button
    Friend WithEvents OnBackGroundImageSeç As New System.Windows.Forms.Button
    Friend WithEvents OnForeColorSeç As New System.Windows.Forms.Button
    Friend WithEvents OnImageSeç As New System.Windows.Forms.Button
    Friend WithEvents ScreenBackColorSeç As New System.Windows.Forms.Button
    Friend WithEvents ScreenBackGroundSeç As New System.Windows.Forms.Button
    Friend WithEvents SentToBackOneLevelSeç As New System.Windows.Forms.Button
    Friend WithEvents SentToBackSeç As New System.Windows.Forms.Button
    Friend WithEvents TestConnection As New System.Windows.Forms.Button
    Friend WithEvents WizardSeç As New System.Windows.Forms.Button
End Class
