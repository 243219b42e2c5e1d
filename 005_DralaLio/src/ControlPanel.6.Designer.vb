Partial Class ControlPanel
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlPanel))
        Me.Column89.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column89.Text = ""
        Me.Column84.HeaderText = "Info"
        Me.Column84.Name = "Column84"
        Me.Column84.Width = 170
        Me.BackgroundMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagAdd, Me.BarcodeAdd, Me.SelectObjectAc, Me.Background, Me.HeightToolStripMenuItem, Me.WidthToolStripMenuItem, Me.PrintFilePathSec, Me.ClearToolStripMenuItem})
        Me.BackgroundMenu.Name = "ContextMenuStrip2"
        Me.BackgroundMenu.Size = New System.Drawing.Size(172, 180)
        '
        'TagAdd
        '
        Me.TagAdd.Name = "TagAdd"
        Me.TagAdd.Size = New System.Drawing.Size(171, 22)
        Me.TagAdd.Text = "Add Tag"
        Me.TagAdd.ToolTipText = "Add Tag"
        '
        'BarcodeAdd
        '
        Me.BarcodeAdd.Name = "BarcodeAdd"
        Me.BarcodeAdd.Size = New System.Drawing.Size(171, 22)
        Me.BarcodeAdd.Text = "Add Barcode"
        Me.BarcodeAdd.ToolTipText = "Add Barcode"
        '
        'SelectObjectAc
        '
        Me.SelectObjectAc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectObjectSec})
        Me.SelectObjectAc.Name = "SelectObjectAc"
        Me.SelectObjectAc.Size = New System.Drawing.Size(171, 22)
        Me.SelectObjectAc.Text = "Select Object"
        Me.SelectObjectAc.ToolTipText = "Select Object"
        '
        'SelectObjectSec
        '
        Me.SelectObjectSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectObjectSec.Name = "SelectObjectSec"
        Me.SelectObjectSec.Size = New System.Drawing.Size(121, 23)
        Me.SelectObjectSec.ToolTipText = "Select Object"
        '
        'Background
        '
        Me.Background.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundImage, Me.BackgroundClear})
        Me.Background.Name = "Background"
        Me.Background.Size = New System.Drawing.Size(171, 22)
        Me.Background.Text = "Background"
        '
        'BackgroundImage
        '
        Me.BackgroundImage.Name = "BackgroundImage"
        Me.BackgroundImage.Size = New System.Drawing.Size(174, 22)
        Me.BackgroundImage.Text = "Background Image"
        Me.BackgroundImage.ToolTipText = "Background image"
        '
        'BackgroundClear
        '
        Me.BackgroundClear.Name = "BackgroundClear"
        Me.BackgroundClear.Size = New System.Drawing.Size(174, 22)
        Me.BackgroundClear.Text = "Clear"
        Me.BackgroundClear.ToolTipText = "Clear Background image"
        '
        'HeightToolStripMenuItem
        '
        Me.HeightToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2})
        Me.HeightToolStripMenuItem.Name = "HeightToolStripMenuItem"
        Me.HeightToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.HeightToolStripMenuItem.Text = "Height"
        Me.HeightToolStripMenuItem.ToolTipText = "Document Height"
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 23)
        Me.ToolStripTextBox2.ToolTipText = "Document Height (pixel)"
        '
        'WidthToolStripMenuItem
        '
        Me.WidthToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox3})
        Me.WidthToolStripMenuItem.Name = "WidthToolStripMenuItem"
        Me.WidthToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.WidthToolStripMenuItem.Text = "Width"
        Me.WidthToolStripMenuItem.ToolTipText = "Document Width (pixel)"
        '
        'ToolStripTextBox3
        '
        Me.ToolStripTextBox3.Name = "ToolStripTextBox3"
        Me.ToolStripTextBox3.Size = New System.Drawing.Size(100, 23)
        Me.ToolStripTextBox3.ToolTipText = "Document Width (pixel)"
        '
        'PrintFilePathSec
        '
        Me.PrintFilePathSec.Name = "PrintFilePathSec"
        Me.PrintFilePathSec.Size = New System.Drawing.Size(171, 22)
        Me.PrintFilePathSec.Text = "Print To File Folder"
        Me.PrintFilePathSec.ToolTipText = "Print To File Folder"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ClearToolStripMenuItem.Text = "Clear All"
        Me.ClearToolStripMenuItem.ToolTipText = "Clear All"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Synchronous, Me.AddNewTagForClient, Me.ToolStripSeparator2, Me.DeSynchronization, Me.ClearAsenkronTagToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(219, 126)
        '
        'Synchronous
        '
        Me.Synchronous.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1, Me.Synchronization, Me.ToolStripSeparator1})
        Me.Synchronous.Name = "Synchronous"
        Me.Synchronous.Size = New System.Drawing.Size(218, 22)
        Me.Synchronous.Text = "Tag Synchronization"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.ReadOnly = True
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(121, 23)
        Me.ToolStripTextBox1.ToolTipText = "Server Tag Name"
        '
        'Synchronization
        '
        Me.Synchronization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.Synchronization.DropDownWidth = 121
        Me.Synchronization.Name = "Synchronization"
        Me.Synchronization.Size = New System.Drawing.Size(121, 150)
        Me.Synchronization.ToolTipText = "Client Tag Name"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(178, 6)
        '
        'AddNewTagForClient
        '
        Me.AddNewTagForClient.Name = "AddNewTagForClient"
        Me.AddNewTagForClient.Size = New System.Drawing.Size(218, 22)
        Me.AddNewTagForClient.Text = "Add New Tag in Client"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(215, 6)
        '
        'DeSynchronization
        '
        Me.DeSynchronization.Name = "DeSynchronization"
        Me.DeSynchronization.Size = New System.Drawing.Size(218, 22)
        Me.DeSynchronization.Text = "Remove Synchronization"
        '
        'ClearAsenkronTagToolStripMenuItem
        '
        Me.ClearAsenkronTagToolStripMenuItem.Name = "ClearAsenkronTagToolStripMenuItem"
        Me.ClearAsenkronTagToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ClearAsenkronTagToolStripMenuItem.Text = "Clear All Asynchronous Tag"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(215, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'Al_Timer
        '
        Me.Al_Timer.Interval = 50
        '
        'GsmTimeOutTimer
        '
        Me.GsmTimeOutTimer.Interval = 10000
        '
        'TagMenu
        '
        Me.TagMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1, Me.Font, Me.ForeColor, Me.BackColor, Me.TagDelete})
        Me.TagMenu.Name = "TagMenu"
        Me.TagMenu.Size = New System.Drawing.Size(241, 246)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(180, 150)
        Me.ToolStripComboBox1.ToolTipText = "Select Tag"
        '
        'Font
        '
        Me.Font.Name = "Font"
        Me.Font.Size = New System.Drawing.Size(240, 22)
        Me.Font.Text = "Font"
        Me.Font.ToolTipText = "Font"
        '
        'ForeColor
        '
        Me.ForeColor.Name = "ForeColor"
        Me.ForeColor.Size = New System.Drawing.Size(240, 22)
        Me.ForeColor.Text = "Fore Color"
        Me.ForeColor.ToolTipText = "Fore Color"
        '
        'BackColor
        '
        Me.BackColor.Name = "BackColor"
        Me.BackColor.Size = New System.Drawing.Size(240, 22)
        Me.BackColor.Text = "Back Color"
        Me.BackColor.ToolTipText = "Back Color"
        '
        'TagDelete
        '
        Me.TagDelete.Name = "TagDelete"
        Me.TagDelete.Size = New System.Drawing.Size(240, 22)
        Me.TagDelete.Text = "Delete"
        Me.TagDelete.ToolTipText = "Delete Tag"
        '
        'BarcodeMenu
        '
        Me.BarcodeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Template, Me.ValueTag, Me.TextTag, Me.DeleteBarcode})
        Me.BarcodeMenu.Name = "BarcodeMenu"
        Me.BarcodeMenu.Size = New System.Drawing.Size(124, 92)
        '
        'Template
        '
        Me.Template.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectTemplate, Me.AddTemplate, Me.PropertiesToolStripMenuItem, Me.CrossReferance, Me.DeleteB_Template})
        Me.Template.Name = "Template"
        Me.Template.Size = New System.Drawing.Size(123, 22)
        Me.Template.Text = "Template"
        '
        'SelectTemplate
        '
        Me.SelectTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectTemplate.Items.AddRange(New Object() {"Default"})
        Me.SelectTemplate.Name = "SelectTemplate"
        Me.SelectTemplate.Size = New System.Drawing.Size(121, 23)
        Me.SelectTemplate.ToolTipText = "Select Template"
        '
        'AddTemplate
        '
        Me.AddTemplate.Name = "AddTemplate"
        Me.AddTemplate.Size = New System.Drawing.Size(181, 22)
        Me.AddTemplate.Text = "Add"
        Me.AddTemplate.ToolTipText = "Add Template"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        Me.PropertiesToolStripMenuItem.ToolTipText = "Template Properties"
        '
        'CrossReferance
        '
        Me.CrossReferance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrossReferanceSec, Me.ToolStripSeparator7})
        Me.CrossReferance.Name = "CrossReferance"
        Me.CrossReferance.Size = New System.Drawing.Size(181, 22)
        Me.CrossReferance.Text = "Cross Referance"
        Me.CrossReferance.ToolTipText = "Cross Referance"
        '
        'CrossReferanceSec
        '
        Me.CrossReferanceSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CrossReferanceSec.Name = "CrossReferanceSec"
        Me.CrossReferanceSec.Size = New System.Drawing.Size(121, 150)
        Me.CrossReferanceSec.ToolTipText = "Cross Referance"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(178, 6)
        '
        'DeleteB_Template
        '
        Me.DeleteB_Template.Name = "DeleteB_Template"
        Me.DeleteB_Template.Size = New System.Drawing.Size(181, 22)
        Me.DeleteB_Template.Text = "Delete"
        Me.DeleteB_Template.ToolTipText = "Delete Template"
        '
        'ValueTag
        '
        Me.ValueTag.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ValueTagSec, Me.ToolStripSeparator4})
        Me.ValueTag.Name = "ValueTag"
        Me.ValueTag.Size = New System.Drawing.Size(123, 22)
        Me.ValueTag.Text = "Value Tag"
        Me.ValueTag.ToolTipText = "Select Value Tag"
        '
        'ValueTagSec
        '
        Me.ValueTagSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ValueTagSec.Name = "ValueTagSec"
        Me.ValueTagSec.Size = New System.Drawing.Size(180, 150)
        Me.ValueTagSec.ToolTipText = "Select Value Tag"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(237, 6)
        '
        'TextTag
        '
        Me.TextTag.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextTagSec, Me.ToolStripSeparator5})
        Me.TextTag.Name = "TextTag"
        Me.TextTag.Size = New System.Drawing.Size(123, 22)
        Me.TextTag.Text = "Text Tag"
        Me.TextTag.ToolTipText = "Select Text Tag"
        '
        'TextTagSec
        '
        Me.TextTagSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.TextTagSec.Name = "TextTagSec"
        Me.TextTagSec.Size = New System.Drawing.Size(180, 150)
        Me.TextTagSec.ToolTipText = "Select Text Tag"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(237, 6)
        '
        'DeleteBarcode
        '
        Me.DeleteBarcode.Name = "DeleteBarcode"
        Me.DeleteBarcode.Size = New System.Drawing.Size(123, 22)
        Me.DeleteBarcode.Text = "Delete"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Image files (*.gif;*.jpg;*.jpeg;*.bmp;*.wmf;*.png)|*.gif;*.jpg;*.jpeg;*.bmp;*.wmf;" & _
            "*.png"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.CheckFileExists = False
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.Filter = "Excel files (*.xls;*.xlsx)|*.xls;*xlsx|All files (*.*)|*.*"
        '
        'Fultekkk
        '
        Me.Fultekkk.Location = New System.Drawing.Point(714, 106)
        Me.Fultekkk.Name = "Fultekkk"
        Me.Fultekkk.Size = New System.Drawing.Size(100, 20)
        Me.Fultekkk.TabIndex = 10
        '
        'BarcodeReader
        '
        Me.BarcodeReader.Interval = 10
        '
        'ServerReadWriteSet
        '
        Me.ServerReadWriteSet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ServerReadWriteSetCombo})
        Me.ServerReadWriteSet.Name = "ServerReadWriteSet"
        Me.ServerReadWriteSet.Size = New System.Drawing.Size(182, 31)
        '
        'ServerReadWriteSetCombo
        '
        Me.ServerReadWriteSetCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ServerReadWriteSetCombo.Items.AddRange(New Object() {"Read Write", "Read Only", "Write Only"})
        Me.ServerReadWriteSetCombo.Name = "ServerReadWriteSetCombo"
        Me.ServerReadWriteSetCombo.Size = New System.Drawing.Size(121, 23)
        '
        'ControlPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 485)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Fultekkk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ControlPanel"
        Me.Text = "Control Panel"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TimeBasedScriptMs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.RunTimeOpenNuUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RunTimeClsNuUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.NumericUpDown20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SqlTableDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SQLTimout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.RedPartDbGrBox.ResumeLayout(False)
        Me.RedPartDbGrBox.PerformLayout()
        CType(Me.RedPartDtSrvTmOutNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RedPartGrBox.ResumeLayout(False)
        Me.RedPartGrBox.PerformLayout()
        CType(Me.RedPartPokeTimeNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedPartFailCntNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedLocPortNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedPartTmOutNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedPartPortNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDown21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.NumericUpDown19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.NumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.NumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        CType(Me.ReportDatagrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.Report_Result, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.Report_Taglist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        CType(Me.NumericUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox18.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DataGridView9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        CType(Me.BarcodeReaderGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        CType(Me.NumericUpDown18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        CType(Me.NumericUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage13.ResumeLayout(False)
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackgroundMenu.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TagMenu.ResumeLayout(False)
        Me.BarcodeMenu.ResumeLayout(False)
        Me.ServerReadWriteSet.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
