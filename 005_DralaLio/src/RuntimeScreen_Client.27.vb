' Rebuilds a runtime toolbar from rows of item definitions stored in TSDatagrid, and lets the user
' drag-scroll a panel with the left mouse button. TS_obje_yap reads the row chosen by the shared
' field TS_obje_satır and looks at the name prefix in column 0 to pick the item type: button,
' label, separator, combo box, text box or progress bar. It copies font, colours and layout
' settings from that row and appends the item to obje. Sizes flow both ways: a stored size is
' applied when auto-size is off, and otherwise the item's measured size is written back into the
' row. Clicks on the form are passed to Boş_Click, and Panelim_MouseMove turns pointer movement
' into scroll positions.
Imports System.Data.OleDb
Imports Fenvovo.ClientAce.OpcClient
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the index of the TSDatagrid row that TS_obje_yap reads. The method never changes it,
    ''' so to build a whole toolbar the caller sets it and calls the method once for each row.
    ''' </summary>
    Dim TS_obje_satır As Integer
#Region "Bu Bölüm Fare Tuşları ile oynar."

    ''' <summary>
    ''' Builds one toolbar item from the current row. The six name prefixes all have six characters
    ''' and differ from one another, so at most one branch runs. A name with none of these prefixes
    ''' adds nothing.
    ''' </summary>
    Private Sub TS_obje_yap()
        Dim TS_obje_ismi As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
        If TS_obje_ismi.StartsWith("TS_But") Then
            Dim Objemiz_adı As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
            ' Uses the row name for the text, the image slot and the Name, with no click handler.
            ' Text is then replaced from cell 2.
            Dim TS_Buton As New ToolStripButton(Objemiz_adı, Nothing, Nothing, Objemiz_adı)
            AddHandler TS_Buton.MouseUp, AddressOf TS_obje_MouseUp
            AddHandler TS_Buton.MouseDown, AddressOf TS_obje_MouseDown
            TS_Buton.Text = TSDatagrid.Rows(TS_obje_satır).Cells(2).Value
            ' The font is read from the style of the row's column 0 cell. Fore and back colours
            ' come from the column 1 cell style, not from cell values.
            TS_Buton.Font = TSDatagrid.Item(0, TS_obje_satır).Style.Font()
            TS_Buton.ForeColor = TSDatagrid.Item(1, TS_obje_satır).Style.ForeColor
            TS_Buton.BackColor = TSDatagrid.Item(1, TS_obje_satır).Style.BackColor
            ' Enum-typed properties are set directly from cell values through VB implicit
            ' conversion, so a non-numeric cell raises an invalid cast at this point.
            TS_Buton.DisplayStyle = TSDatagrid.Rows(TS_obje_satır).Cells(3).Value
            TS_Buton.Alignment = TSDatagrid.Rows(TS_obje_satır).Cells(4).Value
            TS_Buton.TextAlign = TSDatagrid.Rows(TS_obje_satır).Cells(5).Value
            TS_Buton.TextDirection = TSDatagrid.Rows(TS_obje_satır).Cells(10).Value
            ' An empty path means no image. A non-empty path to a missing file makes
            ' Image.FromFile throw.
            If TSDatagrid.Rows(TS_obje_satır).Cells(7).Value <> "" Then TS_Buton.Image = Image.FromFile(TSDatagrid.Rows(TS_obje_satır).Cells(7).Value)
            If TSDatagrid.Rows(TS_obje_satır).Cells(9).Value <> "" Then TS_Buton.BackgroundImage = Image.FromFile(TSDatagrid.Rows(TS_obje_satır).Cells(9).Value)
            TS_Buton.ImageAlign = TSDatagrid.Rows(TS_obje_satır).Cells(11).Value
            TS_Buton.TextImageRelation = TSDatagrid.Rows(TS_obje_satır).Cells(14).Value
            TS_Buton.ImageScaling = TSDatagrid.Rows(TS_obje_satır).Cells(12).Value
            TS_Buton.ToolTipText = TSDatagrid.Rows(TS_obje_satır).Cells(15).Value
            ' Cell 13 stores auto-size as the text "True" or "False". Any other value turns
            ' auto-size off.
            If TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "True" Then
                TS_Buton.AutoSize = True
            Else
                TS_Buton.AutoSize = False
            End If
            ' The stored size is used only when height (cell 16) and width (cell 17) are both
            ' positive and cell 13 is exactly "False". For example, 25, 80 and "False" give a
            ' 25x80 button. A 0 in either cell, or "True", leaves the ToolStrip sizing in place
            ' and copies the item's current Height and Width back into cells 16 and 17.
            If TSDatagrid.Rows(TS_obje_satır).Cells(16).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(17).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "False" Then
                TS_Buton.Height = TSDatagrid.Rows(TS_obje_satır).Cells(16).Value
                TS_Buton.Width = TSDatagrid.Rows(TS_obje_satır).Cells(17).Value
            Else
                TSDatagrid.Rows(TS_obje_satır).Cells(16).Value = TS_Buton.Height
                TSDatagrid.Rows(TS_obje_satır).Cells(17).Value = TS_Buton.Width
            End If
            TS_Buton.BackgroundImageLayout = TSDatagrid.Rows(TS_obje_satır).Cells(18).Value
            obje.Items.Add(TS_Buton)
        End If
        If TS_obje_ismi.StartsWith("TS_Lab") Then
            Dim Objemiz_adı As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
            ' This constructor only sets Text, so Name is assigned separately on the next line.
            Dim TS_Label As New ToolStripLabel(Objemiz_adı)
            TS_Label.Name = Objemiz_adı
            AddHandler TS_Label.MouseUp, AddressOf TS_obje_MouseUp
            AddHandler TS_Label.MouseDown, AddressOf TS_obje_MouseDown
            TS_Label.Text = TSDatagrid.Rows(TS_obje_satır).Cells(2).Value
            TS_Label.Font = TSDatagrid.Item(0, TS_obje_satır).Style.Font()
            TS_Label.ForeColor = TSDatagrid.Item(1, TS_obje_satır).Style.ForeColor
            TS_Label.BackColor = TSDatagrid.Item(1, TS_obje_satır).Style.BackColor
            TS_Label.DisplayStyle = TSDatagrid.Rows(TS_obje_satır).Cells(3).Value
            TS_Label.Alignment = TSDatagrid.Rows(TS_obje_satır).Cells(4).Value
            TS_Label.TextAlign = TSDatagrid.Rows(TS_obje_satır).Cells(5).Value
            TS_Label.TextDirection = TSDatagrid.Rows(TS_obje_satır).Cells(10).Value
            If TSDatagrid.Rows(TS_obje_satır).Cells(7).Value <> "" Then TS_Label.Image = Image.FromFile(TSDatagrid.Rows(TS_obje_satır).Cells(7).Value)
            If TSDatagrid.Rows(TS_obje_satır).Cells(9).Value <> "" Then TS_Label.BackgroundImage = Image.FromFile(TSDatagrid.Rows(TS_obje_satır).Cells(9).Value)
            TS_Label.ImageAlign = TSDatagrid.Rows(TS_obje_satır).Cells(11).Value
            TS_Label.TextImageRelation = TSDatagrid.Rows(TS_obje_satır).Cells(14).Value
            TS_Label.ImageScaling = TSDatagrid.Rows(TS_obje_satır).Cells(12).Value
            TS_Label.ToolTipText = TSDatagrid.Rows(TS_obje_satır).Cells(15).Value
            If TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "True" Then
                TS_Label.AutoSize = True
            Else
                TS_Label.AutoSize = False
            End If
            If TSDatagrid.Rows(TS_obje_satır).Cells(16).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(17).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "False" Then
                TS_Label.Height = TSDatagrid.Rows(TS_obje_satır).Cells(16).Value
                TS_Label.Width = TSDatagrid.Rows(TS_obje_satır).Cells(17).Value
            Else
                TSDatagrid.Rows(TS_obje_satır).Cells(16).Value = TS_Label.Height
                TSDatagrid.Rows(TS_obje_satır).Cells(17).Value = TS_Label.Width
            End If
            TS_Label.BackgroundImageLayout = TSDatagrid.Rows(TS_obje_satır).Cells(18).Value
            obje.Items.Add(TS_Label)
        End If
        If TS_obje_ismi.StartsWith("TS_Sep") Then
            Dim Objemiz_adı As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
            ' A separator reads only alignment and tooltip from the row, ignores the font, colour
            ' and size cells, and always auto-sizes.
            Dim TS_Sep As New ToolStripSeparator
            TS_Sep.Name = Objemiz_adı
            TS_Sep.Alignment = TSDatagrid.Rows(TS_obje_satır).Cells(4).Value
            TS_Sep.ToolTipText = TSDatagrid.Rows(TS_obje_satır).Cells(15).Value
            TS_Sep.AutoSize = True
            obje.Items.Add(TS_Sep)
        End If
        If TS_obje_ismi.StartsWith("TS_Com") Then
            Dim Objemiz_adı As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
            Dim TS_Com As New ToolStripComboBox(Objemiz_adı)
            ' A combo box gets a selection-change handler instead of the mouse handlers the other
            ' items get.
            AddHandler TS_Com.SelectedIndexChanged, AddressOf TS_obje_SelectedIndexChanged
            TS_Com.Font = TSDatagrid.Item(0, TS_obje_satır).Style.Font()
            TS_Com.ForeColor = TSDatagrid.Item(1, TS_obje_satır).Style.ForeColor
            TS_Com.BackColor = TSDatagrid.Item(1, TS_obje_satır).Style.BackColor
            ' Column meaning depends on the item type. For a combo box, cell 3 holds FlatStyle and
            ' cell 5 holds DropDownStyle.
            TS_Com.FlatStyle = TSDatagrid.Rows(TS_obje_satır).Cells(3).Value
            TS_Com.Alignment = TSDatagrid.Rows(TS_obje_satır).Cells(4).Value
            TS_Com.DropDownStyle = TSDatagrid.Rows(TS_obje_satır).Cells(5).Value
            TS_Com.ToolTipText = TSDatagrid.Rows(TS_obje_satır).Cells(15).Value
            If TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "True" Then
                TS_Com.AutoSize = True
            Else
                TS_Com.AutoSize = False
            End If
            If TSDatagrid.Rows(TS_obje_satır).Cells(16).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(17).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "False" Then
                TS_Com.Height = TSDatagrid.Rows(TS_obje_satır).Cells(16).Value
                TS_Com.Width = TSDatagrid.Rows(TS_obje_satır).Cells(17).Value
            Else
                TSDatagrid.Rows(TS_obje_satır).Cells(16).Value = TS_Com.Height
                TSDatagrid.Rows(TS_obje_satır).Cells(17).Value = TS_Com.Width
            End If

            ' Cell 2 holds the list entries joined by Chr(2), each followed by a separator. The
            ' loop stops at Length - 2, dropping the piece after the last separator. For example,
            ' "Ali" & Chr(2) & "Veli" & Chr(2) splits into "Ali", "Veli" and "", and only the
            ' first two are added. "Ali" with no trailing Chr(2) splits into one piece and adds
            ' nothing.
            Dim TS_Com_öğeler As String = TSDatagrid.Rows(TS_obje_satır).Cells(2).Value
            If TS_Com_öğeler <> "" Then
                Dim Items() As String = Split(TS_Com_öğeler, Chr(2))
                For a As Integer = 0 To Items.Length - 2
                    TS_Com.Items.Add(Items(a))
                Next
            End If
            obje.Items.Add(TS_Com)

        End If
        If TS_obje_ismi.StartsWith("TS_Tex") Then
            Dim Objemiz_adı As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
            Dim Objemiz_Text As String = TSDatagrid.Rows(TS_obje_satır).Cells(1).Value
            Dim TS_Tex As New ToolStripTextBox(Objemiz_adı)
            ' Cell 20 selects the starting text. A value of -1 takes column 1. Any other value
            ' takes column 2 through the matching check after the handlers are attached.
            If TSDatagrid.Rows(TS_obje_satır).Cells(20).Value = -1 Then TS_Tex.Text = Objemiz_Text
            AddHandler TS_Tex.KeyDown, AddressOf Ts_obje_KeyDown
            AddHandler TS_Tex.MouseDown, AddressOf TS_obje_Text_MouseDown
            AddHandler TS_Tex.Validated, AddressOf TS_obje_Validated

            ' Turns off the text box's built-in shortcut keys and context menu.
            TS_Tex.ShortcutsEnabled = False
            If TSDatagrid.Rows(TS_obje_satır).Cells(20).Value <> -1 Then TS_Tex.Text = TSDatagrid.Rows(TS_obje_satır).Cells(2).Value
            ' Val turns an empty or non-numeric cell into 0 instead of throwing.
            TS_Tex.MaxLength = Val(TSDatagrid.Rows(TS_obje_satır).Cells(11).Value)
            TS_Tex.Font = TSDatagrid.Item(0, TS_obje_satır).Style.Font()
            TS_Tex.ForeColor = TSDatagrid.Item(1, TS_obje_satır).Style.ForeColor
            TS_Tex.BackColor = TSDatagrid.Item(1, TS_obje_satır).Style.BackColor
            TS_Tex.BorderStyle = TSDatagrid.Rows(TS_obje_satır).Cells(3).Value
            TS_Tex.Alignment = TSDatagrid.Rows(TS_obje_satır).Cells(4).Value
            TS_Tex.TextBoxTextAlign = TSDatagrid.Rows(TS_obje_satır).Cells(5).Value
            ' Cell 10 set to 0 leaves the box editable. Any other number makes it read-only.
            If TSDatagrid.Rows(TS_obje_satır).Cells(10).Value = 0 Then
                TS_Tex.ReadOnly = False
            Else
                TS_Tex.ReadOnly = True
            End If
            TS_Tex.ToolTipText = TSDatagrid.Rows(TS_obje_satır).Cells(15).Value
            If TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "True" Then
                TS_Tex.AutoSize = True
            Else
                TS_Tex.AutoSize = False
            End If
            If TSDatagrid.Rows(TS_obje_satır).Cells(16).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(17).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "False" Then
                TS_Tex.Height = TSDatagrid.Rows(TS_obje_satır).Cells(16).Value
                TS_Tex.Width = TSDatagrid.Rows(TS_obje_satır).Cells(17).Value
            Else
                TSDatagrid.Rows(TS_obje_satır).Cells(16).Value = TS_Tex.Height
                TSDatagrid.Rows(TS_obje_satır).Cells(17).Value = TS_Tex.Width
            End If
            obje.Items.Add(TS_Tex)
        End If
        If TS_obje_ismi.ToString.StartsWith("TS_Pro") Then
            Dim Objemiz_adı As String = TSDatagrid.Rows(TS_obje_satır).Cells(0).Value
            ' A progress bar gets only the mouse-down handler and no font or colour. For this
            ' type, cell 3 is the Style, and cells 5 and 6 are Minimum and Maximum.
            Dim TS_Pro As New ToolStripProgressBar(Objemiz_adı)
            AddHandler TS_Pro.MouseDown, AddressOf TS_obje_MouseDown
            TS_Pro.Style = TSDatagrid.Rows(TS_obje_satır).Cells(3).Value
            TS_Pro.Alignment = TSDatagrid.Rows(TS_obje_satır).Cells(4).Value
            TS_Pro.Minimum = TSDatagrid.Rows(TS_obje_satır).Cells(5).Value
            TS_Pro.Maximum = TSDatagrid.Rows(TS_obje_satır).Cells(6).Value
            TS_Pro.ToolTipText = TSDatagrid.Rows(TS_obje_satır).Cells(15).Value
            If TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "True" Then
                TS_Pro.AutoSize = True
            Else
                TS_Pro.AutoSize = False
            End If
            If TSDatagrid.Rows(TS_obje_satır).Cells(16).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(17).Value > 0 And TSDatagrid.Rows(TS_obje_satır).Cells(13).Value = "False" Then
                TS_Pro.Height = TSDatagrid.Rows(TS_obje_satır).Cells(16).Value
                TS_Pro.Width = TSDatagrid.Rows(TS_obje_satır).Cells(17).Value
            Else
                TSDatagrid.Rows(TS_obje_satır).Cells(16).Value = TS_Pro.Height
                TSDatagrid.Rows(TS_obje_satır).Cells(17).Value = TS_Pro.Width
            End If
            obje.Items.Add(TS_Pro)
        End If

    End Sub
    ''' <summary>
    ''' Passes clicks on the form's own surface to Boş_Click with the same sender and event
    ''' arguments.
    ''' </summary>
    Private Sub RuntimeScreen_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        Boş_Click(sender, e)
    End Sub
    ''' <summary>
    ''' The reference point for drag-scrolling. Panelim_MouseMove only reads it and never updates
    ''' it.
    ''' </summary>
    Private OldMousePositions As System.Drawing.Point
    ''' <summary>
    ''' While the left button is held, each axis with a visible scrollbar gets a scroll value equal
    ''' to the reference point minus the pointer position. For example, with OldMousePositions.X at
    ''' 300 and the pointer at e.X 120, HorizontalScroll.Value becomes 180. With the pointer at 350,
    ''' the result is -50 and is raised to 0.
    ''' </summary>
    Private Sub Panelim_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If Panelim.HorizontalScroll.Visible = True Then
                Dim current_positionX As Integer = OldMousePositions.X - e.X
                ' A scroll Value below the minimum of 0 throws ArgumentOutOfRangeException, so
                ' negative results are clamped first.
                If current_positionX < 0 Then current_positionX = 0
                Panelim.HorizontalScroll.Value = current_positionX
            End If
            If Panelim.VerticalScroll.Visible = True Then
                ' The vertical axis uses the same formula and the same clamp, independently of the
                ' horizontal axis.
                Dim current_positionY As Integer = OldMousePositions.Y - e.Y
                If current_positionY < 0 Then current_positionY = 0
                Panelim.VerticalScroll.Value = current_positionY
            End If
        End If

    End Sub
#End Region
End Class
