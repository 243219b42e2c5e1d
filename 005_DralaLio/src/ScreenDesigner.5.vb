' Relays toolbar and side-panel actions to the active DralaLio.Screen child, and keeps this form's
' buttons in step with what is selected on that screen. Most handlers cast ActiveMdiChild to
' Screen, often send it a synthetic left-click at 0,0 through Screen_MouseDownFunc, and then call
' one of its methods. Timers drive the side-panel slides (Timer1, Timer4), a one-shot refresh
' after a child activates (Timer2), and the end of a toolbox drag (Timer3). GroupSelect and
' CutCopyPast set the editing buttons, and the EnabledChanged handlers of LeftButton and
' CopyButton derive the z-order buttons from them. ObjeTut and objeCursor are shared between the
' toolbox MouseDown and Timer3.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Windows.Forms.ToolStripMenuItem
Imports System.Security.AccessControl
Imports System.Drawing
Imports System.Drawing.Drawing2D

#End Region

Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

#Region "Form Events"
    ''' <summary>
    ''' Each equal-size button only forwards to the active screen, which does the measuring and
    ''' resizing of the selected group.
    ''' </summary>
    Private Sub SizeObjectHorizontalEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeObjectHorizontalEqual.Click
        Dim frm As DralaLio.Screen = ActiveMdiChild
        frm.SizeObjectHorizontalEqualClick()

    End Sub
    Private Sub SizeObjectVerticalEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeObjectVerticalEqual.Click
        Dim frm As DralaLio.Screen = ActiveMdiChild
        frm.SizeObjectVerticalEqualClick()

    End Sub
    Private Sub AddUserObjectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddUserObjectButton.Click
        Dim frm As DralaLio.Screen = ActiveMdiChild
        frm.AddQuickObjectFunction()
    End Sub

    ''' <summary>
    ''' Starts the right-panel slide; whether it opens or closes is decided by Button1.Tag inside
    ''' Timer1_Tick.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Timer1.Enabled = True

    End Sub
    ''' <summary>
    ''' Button1.Tag holds the direction: "&gt;" shrinks Panel1 and widens Panel3 by 10 pixels per
    ''' tick, and "&lt;" does the reverse. Button1 and Button3 shift with the panel edge. On Error
    ''' Resume Next lets the animation carry on past any failing step. Example: closing from 160
    ''' takes 16 ticks to reach width 0. On the last tick the tag becomes "&lt;" and the timer
    ''' stops.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Dim loc As New System.Drawing.Point, loc3 As System.Drawing.Point, loc2 As System.Drawing.Point
        loc.Y = Button1.Location.Y
        If Button1.Tag = ">" Then
            AnaSayfa.ScreenDesignerRight = True
            Panel1.Width -= 10
            Panel3.Width += 10
            ' The buttons move only while the panel is still wider than 10 after the step, so they
            ' stop one step before the panel closes.
            If Panel1.Width > 10 Then
                loc3 = Button3.Location
                loc3.X += 10
                Button3.Location = loc3
                loc.X = Button1.Location.X + 10
                Button1.Location = loc
            End If

            ' The closing test is equality with 0, so it relies on the width falling in steps of
            ' 10 from a multiple of 10.
            If Panel1.Width = 0 Then
                Button1.Tag = "<"
                Button1.Image = OkimageList.Images(0)
                Timer1.Enabled = False
                TreeView1.Refresh()
            End If
        Else
            AnaSayfa.ScreenDesignerRight = False
            Panel1.Width += 10
            Panel3.Width -= 10
            ' While opening, the buttons move only once the panel is wider than 20. From width 0
            ' they first move on the third tick, at width 30.
            If Panel1.Width > 20 Then
                loc2 = Button3.Location
                loc2.X -= 10
                Button3.Location = loc2
                loc.X = Button1.Location.X - 10
                Button1.Location = loc
            End If

            ' Opening ends at 160 or more, which flips the tag back to ">" so the next click
            ' closes the panel.
            If Panel1.Width >= 160 Then
                Button1.Tag = ">"
                Button1.Image = OkimageList.Images(5)
                Timer1.Enabled = False
                TreeView1.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A synthetic click is sent to the screen before zooming. Afterwards the combo is reset to
    ''' frm.OldZoom so it shows the level the screen actually kept. Only index 4 enables the width,
    ''' height and resize controls.
    ''' </summary>
    Private Sub ZoomCombo_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomCombo.DropDownClosed
        On Error Resume Next
        Dim frm As DralaLio.Screen = ActiveMdiChild
        Dim ie As New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0)
        frm.Screen_MouseDownFunc(ie)
        frm.Zoom(ZoomCombo.SelectedIndex, False, False)
        ZoomCombo.SelectedIndex = frm.OldZoom
        If ZoomCombo.SelectedIndex = 4 Then
            SizeWidthNumeric.Enabled = True
            SizeHightNumeric.Enabled = True
            ResizeGroupBox.Enabled = True
        Else
            SizeWidthNumeric.Enabled = False
            SizeHightNumeric.Enabled = False
            ResizeGroupBox.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A value of 100 returns early and changes nothing, as does having no child open. Zoom gets
    ''' True as its third argument here, where the zoom combo passes False.
    ''' </summary>
    Private Sub ResizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResizeButton.Click
        On Error Resume Next
        If ResizeNumeric.Value = 100 Then Exit Sub
        If MdiChildren.Count = 0 Then Exit Sub
        Dim frm As DralaLio.Screen = ActiveMdiChild
        Dim ie As New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0)
        frm.Screen_MouseDownFunc(ie)
        frm.Zoom(ResizeNumeric.Value, False, True)
    End Sub


    ''' <summary>
    ''' Clears the find list and syncs the open and zoom combos at once. The rest of the refresh is
    ''' left to Timer2's next tick.
    ''' </summary>
    Private Sub ScreenDesigner_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        On Error Resume Next
        FindComboBox.Items.Clear()
        Dim frm As DralaLio.Screen = ActiveMdiChild
        OpenCombo.SelectedItem = frm.Text
        ZoomCombo.SelectedIndex = frm.OldZoom
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so it runs once per activation. x records whether any child
    ''' is open and drives the screen-level buttons. When a child is open, GroupSelect sets the
    ''' editing buttons from the current selection.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        Timer2.Enabled = False
        Dim x As Boolean
        If MdiChildren.Count = 0 Then
            ' When the last child has closed, ObjectPropertiesVisible is called only while Panel3
            ' still has height.
            If Panel3.Height > 0 Then
                ObjectPropertiesVisible()
            End If
            x = False
        Else
            x = True
        End If
        CloseButton.Enabled = x
        CloseAllButton.Enabled = x
        ScreenDeleteButton.Enabled = x
        SaveAsButton.Enabled = x
        FindComboBox.Enabled = x
        ZoomCombo.Enabled = x
        ScreenProperties.Enabled = x
        RefreshTagList.Enabled = x
        PasteButton.Enabled = x
        TabControl1.Enabled = x
        If x = False Then
            LeftButton.Enabled = False
            RightButton.Enabled = False
            TopButton.Enabled = False
            BottomButton.Enabled = False
            CutButton.Enabled = False
            CopyButton.Enabled = False
            DeleteButton.Enabled = False
            PasteButton.Enabled = False
            SpaceObjectHorizontalEqual.Enabled = False
            SpaceObjectVerticalEqual.Enabled = False
            SizeObjectHorizontalEqual.Enabled = False
            SizeObjectVerticalEqual.Enabled = False
        Else
            GroupSelect()
        End If
        ' The rest copies the active screen's property editors into this form's own editors.
        Dim i As Integer
        Dim frm As DralaLio.Screen = ActiveMdiChild
        ' RefreshBlok stays True for the whole copy and is cleared just before Obje_Property_Getir
        ' runs.
        frm.RefreshBlok = True
        ScreenNameTextBox.Text = frm.Text
        ' Values are read from the Text of the screen's editors and converted with CDec. If a
        ' conversion fails, the error is resumed and the numeric keeps its old value.
        ScreenNoNumeric.Value = CDec(frm.ScreenTagValueSeç.Text)
        frm.screen_script_doldur()
        ScriptListeleriGetir(frm)

        RefreshScriptNumeric.Value = (frm.RefreshTimeSeç.Text)
        RefreshNumeric.Value = CDec(frm.RefreshTimeSeç.Text)
        ScreenLocXNumeric.Value = CDec(frm.StartLocationXSeç.Text)
        ScreenLocYNumeric.Value = CDec(frm.StartLocationYSeç.Text)
        BackColorTextBox.BackColor = frm.ScreenBackColorSeç.BackColor
        ' The top-most state is stored as the string "True" in the screen's combo, and any other
        ' selection counts as unchecked.
        If frm.ScreenTopMostSeç.SelectedItem = "True" Then
            TopMostCheckBox.Checked = True
        Else
            TopMostCheckBox.Checked = False
        End If
        ' Both lists are rebuilt item by item from the screen's own combo and then given its
        ' selected item, so they offer exactly the screen's choices.
        BackImageLayoutComboBox.Items.Clear()
        For i = 0 To frm.ScrBackImgLyAç.Items.Count - 1
            BackImageLayoutComboBox.Items.Add(frm.ScrBackImgLyAç.Items(i))
        Next
        BackImageLayoutComboBox.SelectedItem = frm.ScrBackImgLyAç.SelectedItem
        ScreenStyleComboBox.Items.Clear()
        For i = 0 To frm.ScreenStyleSeç.Items.Count - 1
            ScreenStyleComboBox.Items.Add(frm.ScreenStyleSeç.Items(i))
        Next
        ScreenStyleComboBox.SelectedItem = frm.ScreenStyleSeç.SelectedItem
        OpacityNumeric.Value = CDec(frm.Opacity_Seç.Text)
        SizeWidthNumeric.Value = CDec(frm.ScreenWidthSeç.Text)
        SizeHightNumeric.Value = CDec(frm.ScreenHeightSeç.Text)
        ' This is the same index-4 rule as in ZoomCombo_DropDownClosed, applied to the zoom index
        ' restored on activation.
        If ZoomCombo.SelectedIndex = 4 Then
            SizeWidthNumeric.Enabled = True
            SizeHightNumeric.Enabled = True
            ResizeGroupBox.Enabled = True
        Else
            SizeWidthNumeric.Enabled = False
            SizeHightNumeric.Enabled = False
            ResizeGroupBox.Enabled = False
        End If

        frm.RefreshBlok = False
        frm.Obje_Property_Getir()

    End Sub

    ''' <summary>
    ''' Counts the direct controls of frm.LastParentObje whose Name begins with "GrupIsaret_", and
    ''' stops at 3 because only the cases 0, 1, 2 and more than 2 matter. Two or more enable
    ''' alignment and equal sizing, and three or more also enable equal spacing. With none, the
    ''' clipboard buttons depend on frm.işaret instead.
    ''' </summary>
    Friend Sub GroupSelect()
        On Error Resume Next
        Dim i As Integer
        Dim frm As DralaLio.Screen = ActiveMdiChild
        For Each dug As Object In frm.LastParentObje.Controls
            If dug.Name.ToString.StartsWith("GrupIsaret_") Then
                If dug Is Nothing Then Exit For
                i += 1
                If i > 2 Then Exit For
            End If
        Next

        If i < 2 Then
            LeftButton.Enabled = False
            RightButton.Enabled = False
            TopButton.Enabled = False
            BottomButton.Enabled = False
            SpaceObjectHorizontalEqual.Enabled = False
            SpaceObjectVerticalEqual.Enabled = False
            SizeObjectHorizontalEqual.Enabled = False
            SizeObjectVerticalEqual.Enabled = False
        Else
            LeftButton.Enabled = True
            RightButton.Enabled = True
            TopButton.Enabled = True
            BottomButton.Enabled = True
            If i > 2 Then
                SpaceObjectHorizontalEqual.Enabled = True
                SpaceObjectVerticalEqual.Enabled = True
            Else
                SpaceObjectHorizontalEqual.Enabled = False
                SpaceObjectVerticalEqual.Enabled = False
            End If
            SizeObjectHorizontalEqual.Enabled = True
            SizeObjectVerticalEqual.Enabled = True
        End If

        ' With no group markers, a disposed frm.işaret enables Paste alone. Otherwise Cut, Copy
        ' and Delete are enabled and Paste is not, so Paste is always the opposite of the other
        ' three here.
        If i < 1 Then
            If frm.işaret.IsDisposed Then
                CutButton.Enabled = False
                CopyButton.Enabled = False
                DeleteButton.Enabled = False
                PasteButton.Enabled = True
            Else
                CutButton.Enabled = True
                CopyButton.Enabled = True
                DeleteButton.Enabled = True
                PasteButton.Enabled = False
            End If
        Else
            CutButton.Enabled = True
            CopyButton.Enabled = True
            DeleteButton.Enabled = True
            PasteButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Acts only when frm.grupsecim is False. enb is forced to False when there is no object, or
    ''' when the object's Name begins with "TabPage". Paste takes the opposite state to Cut, Copy
    ''' and Delete. All alignment, spacing and equal-size buttons are switched off, since they need
    ''' a group.
    ''' </summary>
    Friend Sub CutCopyPast(ByVal enb As Boolean)
        Dim frm As DralaLio.Screen = ActiveMdiChild
        If frm.grupsecim = False Then
            ' The jump skips the TabPage name check, which would otherwise read Name from a
            ' Nothing object.
            If frm.obje Is Nothing Then enb = False : GoTo 1
            If frm.obje.Name.ToString.StartsWith("TabPage") Then enb = False
1:          CutButton.Enabled = enb
            CopyButton.Enabled = enb
            DeleteButton.Enabled = enb
            If enb = True Then
                PasteButton.Enabled = False
            Else
                PasteButton.Enabled = True
            End If

            LeftButton.Enabled = False
            RightButton.Enabled = False
            TopButton.Enabled = False
            BottomButton.Enabled = False
            SpaceObjectHorizontalEqual.Enabled = False
            SpaceObjectVerticalEqual.Enabled = False
            SizeObjectHorizontalEqual.Enabled = False
            SizeObjectVerticalEqual.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Both EnabledChanged handlers apply one rule, so the z-order buttons follow whichever of the
    ''' two changed. An enabled LeftButton (a group) disables z-order but keeps AddUserObject. An
    ''' enabled CopyButton alone (a single object) enables all of them, and neither enabled disables
    ''' all.
    ''' </summary>
    Private Sub LeftButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftButton.EnabledChanged
        If LeftButton.Enabled = True Then
            BringToFrontButton.Enabled = False
            BringToFrontOne.Enabled = False
            SendToBackButton.Enabled = False
            SendToBackOne.Enabled = False
            AddUserObjectButton.Enabled = True
        ElseIf CopyButton.Enabled = True Then
            BringToFrontButton.Enabled = True
            BringToFrontOne.Enabled = True
            SendToBackButton.Enabled = True
            SendToBackOne.Enabled = True
            AddUserObjectButton.Enabled = True
        Else
            BringToFrontButton.Enabled = False
            BringToFrontOne.Enabled = False
            SendToBackButton.Enabled = False
            SendToBackOne.Enabled = False
            AddUserObjectButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This is the same rule as LeftButton_EnabledChanged, so setting either button in any order
    ''' ends in the same state.
    ''' </summary>
    Private Sub CopyButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyButton.EnabledChanged
        If LeftButton.Enabled = True Then
            BringToFrontButton.Enabled = False
            BringToFrontOne.Enabled = False
            SendToBackButton.Enabled = False
            SendToBackOne.Enabled = False
            AddUserObjectButton.Enabled = True
        ElseIf CopyButton.Enabled = True Then
            BringToFrontButton.Enabled = True
            BringToFrontOne.Enabled = True
            SendToBackButton.Enabled = True
            SendToBackOne.Enabled = True
            AddUserObjectButton.Enabled = True
        Else
            BringToFrontButton.Enabled = False
            BringToFrontOne.Enabled = False
            SendToBackButton.Enabled = False
            SendToBackOne.Enabled = False
            AddUserObjectButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The result is True when no open child's Text equals ScreenName, and False as soon as one
    ''' does.
    ''' </summary>
    Friend Function ThisScreenIsOpen(ByVal ScreenName As String)
        On Error Resume Next
        For Each dug As Form In MdiChildren
            If dug.Text = ScreenName Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Every open screen is told to reload its tag list, not only the active one.
    ''' </summary>
    Private Sub RefreshTagList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTagList.Click
        On Error Resume Next
        For Each frm As DralaLio.Screen In MdiChildren
            frm.tag_doldur()
        Next

    End Sub

    ''' <summary>
    ''' Holds the cursor built from the toolbox image during a drag, so the next drag can dispose
    ''' it.
    ''' </summary>
    Private objeCursor As Cursor

    ''' <summary>
    ''' Highlights the pressed node and sends the screen a synthetic click. A right-click on a child
    ''' of "User Object" shows ContextMenuStrip1, and any right-click ends there. A left-click loads
    ''' the control's image and turns it into the drop cursor.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        On Error Resume Next
        TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)
        Dim i, j As Integer
        Dim objeicon As System.Drawing.Icon
        Dim yol As String
        Dim frm As DralaLio.Screen = ActiveMdiChild, ee As New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0), bmp As System.Drawing.Bitmap

        frm.Screen_MouseDownFunc(ee)
        ' Only root and first-level nodes are reset to the tree's back color, so the highlight is
        ' cleared at those two levels.
        For i = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).BackColor = TreeView1.BackColor
            For j = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                TreeView1.Nodes(i).Nodes(j).BackColor = TreeView1.BackColor
            Next
        Next
        TreeView1.SelectedNode.BackColor = System.Drawing.SystemColors.ActiveBorder

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If TreeView1.SelectedNode.Level > 0 Then
                If TreeView1.SelectedNode.Parent.Text = "User Object" Then
                    ContextMenuStrip1.Show(Control.MousePosition)
                End If
            End If
            Exit Sub
        End If

        ' Built-in controls load their image from the image folder under the startup path, and the
        ' file is read again on each press.
        yol = Application.StartupPath & "\image\"
        Select Case TreeView1.SelectedNode.Text
            Case "Button" : bmp = New System.Drawing.Bitmap(yol + "Button.png")
            Case "Check Box" : bmp = New System.Drawing.Bitmap(yol + "Checkbox.png")
            Case "Combo Box" : bmp = New System.Drawing.Bitmap(yol + "ComboBox.png")
            Case "Data Grid View" : bmp = New System.Drawing.Bitmap(yol + "DataGridView.png")
            Case "Date Time Picker" : bmp = New System.Drawing.Bitmap(yol + "DateTimePicker.png")
            Case "Group Box" : bmp = New System.Drawing.Bitmap(yol + "GroupBox.png")
            Case "Hor.Scroll Bar" : bmp = New System.Drawing.Bitmap(yol + "HScrollBar.png")
            Case "Label" : bmp = New System.Drawing.Bitmap(yol + "Label.png")
            Case "Numeric Up Down" : bmp = New System.Drawing.Bitmap(yol + "NumericUpDown.png")
            Case "Picture Box" : bmp = New System.Drawing.Bitmap(yol + "PictureBox.png")
            Case "Progress Bar" : bmp = New System.Drawing.Bitmap(yol + "ProgressBar.png")
            Case "Radio Button" : bmp = New System.Drawing.Bitmap(yol + "RadioButton.png")
            Case "Tab Control" : bmp = New System.Drawing.Bitmap(yol + "TabControl.png")
            Case "Text Box" : bmp = New System.Drawing.Bitmap(yol + "TextBox.png")
            Case "Tool Strip" : bmp = New System.Drawing.Bitmap(yol + "ToolBar.png")
            Case "Ver.Scroll Bar" : bmp = New System.Drawing.Bitmap(yol + "VScrollBar.png")
            Case "Gauge" : bmp = New System.Drawing.Bitmap(yol + "Gauge.png")
            Case "Chart" : bmp = New System.Drawing.Bitmap(yol + "Chart.png")
            Case "Symbol Factory" : bmp = New System.Drawing.Bitmap(yol + "SymbolFactory.png")
            Case "Cutaway" : bmp = New System.Drawing.Bitmap(yol + "Cutaway.png")
            Case "Alarm View" : bmp = New System.Drawing.Bitmap(yol + "AlarmView.png")
            Case "Event View" : bmp = New System.Drawing.Bitmap(yol + "EventView.png")
            Case "Recipe View" : bmp = New System.Drawing.Bitmap(yol + "Recipe.png")
            Case "Line" : bmp = New System.Drawing.Bitmap(yol + "Line.png")
            Case "Circle" : bmp = New System.Drawing.Bitmap(yol + "Shape.png")
            Case "Rectangle" : bmp = New System.Drawing.Bitmap(yol + "Rectangle.png")
            Case "Icon" : bmp = New System.Drawing.Bitmap(yol + "icon.png")
            Case "Invisible Button" : bmp = New System.Drawing.Bitmap(yol + "invisible.png")
            Case "ActiveX, Ocx, .Net" : bmp = New System.Drawing.Bitmap(yol + ".Net.png")
            ' Any other node must carry its own Bitmap in Tag. A node without a Tag cancels the
            ' drag and restores the default cursor.
            Case Else
                If TreeView1.SelectedNode.Tag Is Nothing Then
                    Me.Cursor = Cursors.Default
                    ObjeTut = False
                    Exit Sub
                End If
                bmp = CType(TreeView1.SelectedNode.Tag, Bitmap)
        End Select
        If Panel3.Height > 0 Then
            ObjectPropertiesVisible()
        End If
        ' The toolbox image becomes the cursor while the control is held for dropping. Timer3
        ' restores the default cursor when the button is released.
        ' The cursor owns the icon handle, so disposing the previous drop cursor releases it.
        Dim eskiCursor As Cursor = objeCursor
        ' GetHicon creates a fresh icon handle from the bitmap, and the new drop cursor is built
        ' on that handle.
        objeicon = Drawing.Icon.FromHandle(bmp.GetHicon())
        objeCursor = New Cursor(objeicon.Handle)
        If objeCursor IsNot eskiCursor Then
            Me.Cursor = objeCursor
            If eskiCursor IsNot Nothing Then eskiCursor.Dispose()
        End If
        ' A bitmap loaded from file is disposed once the cursor exists. A Tag bitmap belongs to
        ' its node and is kept for later presses.
        If bmp IsNot TreeView1.SelectedNode.Tag Then bmp.Dispose()
        ' ObjeTut marks that a control is held, and Timer3 polls it until the button is released.
        ObjeTut = True

        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Polls the mouse instead of waiting for a MouseUp. Once the left button is no longer down, it
    ''' restores the default cursor, clears ObjeTut and stops. If ObjeTut was already cleared
    ''' elsewhere, it simply stops.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        On Error Resume Next
        If ObjeTut = True Then
            If Control.MouseButtons <> MouseButtons.Left Then
                Me.Cursor = Cursors.Default
                ObjeTut = False
                Timer3.Enabled = False
            End If
        Else
            Timer3.Enabled = False
        End If
    End Sub

    Private Sub FindComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindComboBox.DropDownClosed
        ' An index of -1 means the list closed without a choice. The check runs before On Error
        ' Resume Next, so it returns directly.
        If FindComboBox.SelectedIndex = -1 Then Exit Sub
        On Error Resume Next
        Dim frm As DralaLio.Screen = ActiveMdiChild, ee As New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0)
        frm.Screen_MouseDownFunc(ee)
        ' The screen first gets a synthetic click, then selects the object whose name matches the
        ' chosen item's text.
        frm.GetObjectFromSelect(FindComboBox.SelectedItem.ToString)
    End Sub

    Private Sub FindComboBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FindComboBox.MouseDown
        On Error Resume Next
        ' The screen is asked to build its object list only when the press comes with the list
        ' already dropped down.
        If FindComboBox.DroppedDown = True Then
            Dim frm As DralaLio.Screen = ActiveMdiChild
            frm.ObjectListCreate()
        End If
    End Sub

    ''' <summary>
    ''' TabControl1 stays undocked for the whole slide and is docked to Fill again when Timer4
    ''' stops.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TabControl1.Dock = DockStyle.None
        Timer4.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirrors Timer1_Tick for the left panel, with Button2.Tag giving the direction. Panel3 also
    ''' shifts by 10 each tick so its right edge stays put. Example: Panel3 at X=170 with width 500
    ''' becomes X=160 with width 510, and its right edge stays at 670.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        On Error Resume Next
        Dim loc As New System.Drawing.Point, loc3 As System.Drawing.Point, loc2 As System.Drawing.Point
        loc.Y = Button2.Location.Y
        If Button2.Tag = "<" Then
            AnaSayfa.ScreenDesignerLeft = True
            Panel2.Width -= 10
            Panel3.Width += 10
            loc3 = Panel3.Location
            loc3.X -= 10
            Panel3.Location = loc3
            If Panel2.Width > 10 Then
                loc.X = Button2.Location.X - 10
                Button2.Location = loc
            End If
            ' As in Timer1_Tick, closing depends on Panel2's width reaching exactly 0, and opening
            ' stops at 160 or more.
            If Panel2.Width = 0 Then
                Button2.Tag = ">"
                Button2.Image = OkimageList.Images(1)
                Timer4.Enabled = False
                TabControl1.Dock = DockStyle.Fill
                TabControl1.Refresh()
            End If
        Else
            AnaSayfa.ScreenDesignerLeft = False
            Panel2.Width += 10
            Panel3.Width -= 10
            loc2 = Panel3.Location
            loc2.X += 10
            Panel3.Location = loc2
            If Panel2.Width > 20 Then
                loc.X = Button2.Location.X + 10
                Button2.Location = loc
            End If
            If Panel2.Width >= 160 Then
                Button2.Tag = "<"
                Button2.Image = OkimageList.Images(4)
                Timer4.Enabled = False
                TabControl1.Dock = DockStyle.Fill
                TabControl1.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the new name into the screen's own name editor and calls its KeyDown handler with a
    ''' synthetic Enter key. Renaming then goes through the same path as typing in the screen.
    ''' </summary>
    Private Sub ScreenNameSetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenNameSetButton.Click
        Dim frm As DralaLio.Screen = ActiveMdiChild, tus As New System.Windows.Forms.KeyEventArgs(Keys.Enter), eskiad As String
        eskiad = frm.Text
        frm.ScreenNameSeç.Text = ScreenNameTextBox.Text
        frm.ScreenNameSec_KeyDown(frm.ScreenNameSeç, tus)
    End Sub

    ''' <summary>
    ''' The screen's icon handler is called directly with synthetic Enter-key arguments, so no real
    ''' click or key press is needed.
    ''' </summary>
    Private Sub IconSetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IconSetButton.Click
        On Error Resume Next
        Dim tus As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        Dim frm As DralaLio.Screen = ActiveMdiChild
        frm.ScreenIconSec_Click(frm.ScreenHeightSeç, tus)
    End Sub

    ''' <summary>
    ''' The Decimal value is converted to text on assignment before the same synthetic Enter applies
    ''' it on the screen.
    ''' </summary>
    Private Sub ScreenNoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenNoButton.Click

        Dim frm As DralaLio.Screen = ActiveMdiChild, tus As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        frm.ScreenTagValueSeç.Text = ScreenNoNumeric.Value
        frm.ScreenTagValueSec_KeyDown(frm.ScreenNameSeç, tus)

    End Sub

    ''' <summary>
    ''' The choice is copied as the selected item, so it only takes effect if the screen's combo
    ''' holds an equal item.
    ''' </summary>
    Private Sub LoadScriptComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadScriptComboBox.DropDownClosed
        On Error Resume Next
        Dim frm As DralaLio.Screen = ActiveMdiChild
        frm.ScreenLoadingScriptSeç.SelectedItem = LoadScriptComboBox.SelectedItem
    End Sub

#End Region

End Class
