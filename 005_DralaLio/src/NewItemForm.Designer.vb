<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewItemForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewItemForm))
        Me.ItemDefinitionGroupBox = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbDatatype = New System.Windows.Forms.ComboBox
        Me.btnAddItem = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbItemID = New System.Windows.Forms.TextBox
        Me.BrowseGroupBox = New System.Windows.Forms.GroupBox
        Me.ItemBrowser = New Fenvovo.ClientAce.BrowseControls.ClientAceItemBrowser
        Me.btnAddItems = New System.Windows.Forms.Button
        Me.ItemDefinitionGroupBox.SuspendLayout()
        Me.BrowseGroupBox.SuspendLayout()
        CType(Me.ItemBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ItemDefinitionGroupBox
        '
        Me.ItemDefinitionGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemDefinitionGroupBox.Controls.Add(Me.Label2)
        Me.ItemDefinitionGroupBox.Controls.Add(Me.cbDatatype)
        Me.ItemDefinitionGroupBox.Controls.Add(Me.btnAddItem)
        Me.ItemDefinitionGroupBox.Controls.Add(Me.Label1)
        Me.ItemDefinitionGroupBox.Controls.Add(Me.tbItemID)
        Me.ItemDefinitionGroupBox.Location = New System.Drawing.Point(12, 12)
        Me.ItemDefinitionGroupBox.Name = "ItemDefinitionGroupBox"
        Me.ItemDefinitionGroupBox.Size = New System.Drawing.Size(696, 88)
        Me.ItemDefinitionGroupBox.TabIndex = 2
        Me.ItemDefinitionGroupBox.TabStop = False
        Me.ItemDefinitionGroupBox.Text = "Item Definition"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "&Data Type:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbDatatype
        '
        Me.cbDatatype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDatatype.Location = New System.Drawing.Point(88, 56)
        Me.cbDatatype.Name = "cbDatatype"
        Me.cbDatatype.Size = New System.Drawing.Size(160, 21)
        Me.cbDatatype.TabIndex = 4
        '
        'btnAddItem
        '
        Me.btnAddItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddItem.Location = New System.Drawing.Point(608, 56)
        Me.btnAddItem.Name = "btnAddItem"
        Me.btnAddItem.Size = New System.Drawing.Size(72, 23)
        Me.btnAddItem.TabIndex = 5
        Me.btnAddItem.Text = "&Add Item"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "&Item ID:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbItemID
        '
        Me.tbItemID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbItemID.Location = New System.Drawing.Point(88, 24)
        Me.tbItemID.Name = "tbItemID"
        Me.tbItemID.Size = New System.Drawing.Size(592, 20)
        Me.tbItemID.TabIndex = 2
        '
        'BrowseGroupBox
        '
        Me.BrowseGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseGroupBox.Controls.Add(Me.ItemBrowser)
        Me.BrowseGroupBox.Controls.Add(Me.btnAddItems)
        Me.BrowseGroupBox.Location = New System.Drawing.Point(12, 106)
        Me.BrowseGroupBox.Name = "BrowseGroupBox"
        Me.BrowseGroupBox.Size = New System.Drawing.Size(696, 352)
        Me.BrowseGroupBox.TabIndex = 3
        Me.BrowseGroupBox.TabStop = False
        Me.BrowseGroupBox.Text = "Browsing"
        '
        'ItemBrowser
        '
        Me.ItemBrowser.AllowDrop = True
        Me.ItemBrowser.AllowMultipleServers = False
        Me.ItemBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemBrowser.BrowserWidth = 204
        Me.ItemBrowser.Location = New System.Drawing.Point(16, 24)
        Me.ItemBrowser.Name = "ItemBrowser"
        Me.ItemBrowser.ShowAddServerMenuItem = True
        Me.ItemBrowser.ShowInternalServerBrowser = False
        Me.ItemBrowser.ShowItemList = True
        Me.ItemBrowser.ShowItemNameAndPath = True
        Me.ItemBrowser.ShowItemsInTree = True
        Me.ItemBrowser.ShowPropertiesInBrackets = False
        Me.ItemBrowser.ShowPropertiesInTree = False
        Me.ItemBrowser.ShowPropertyList = True
        Me.ItemBrowser.Size = New System.Drawing.Size(656, 288)
        Me.ItemBrowser.SwitchTabpages = False
        Me.ItemBrowser.TabIndex = 3
        '
        'btnAddItems
        '
        Me.btnAddItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddItems.Location = New System.Drawing.Point(600, 320)
        Me.btnAddItems.Name = "btnAddItems"
        Me.btnAddItems.Size = New System.Drawing.Size(80, 23)
        Me.btnAddItems.TabIndex = 2
        Me.btnAddItems.Text = "Add Item&s"
        '
        'NewItemForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 466)
        Me.Controls.Add(Me.BrowseGroupBox)
        Me.Controls.Add(Me.ItemDefinitionGroupBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NewItemForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Item"
        Me.ItemDefinitionGroupBox.ResumeLayout(False)
        Me.ItemDefinitionGroupBox.PerformLayout()
        Me.BrowseGroupBox.ResumeLayout(False)
        CType(Me.ItemBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemDefinitionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbDatatype As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddItem As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbItemID As System.Windows.Forms.TextBox
    Friend WithEvents BrowseGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ItemBrowser As Fenvovo.ClientAce.BrowseControls.ClientAceItemBrowser
    Friend WithEvents btnAddItems As System.Windows.Forms.Button

End Class
