' Mirrors the designer's screen-settings panel onto the active MDI child Screen. Each value is
' written into the Screen's own editor control, and the Screen's matching handler is then called
' with a synthesized Enter key or click, so the change is applied the same way as a direct edit.
' The object-properties panel (Panel3) slides open and closed under Timer5, one 10-pixel step per
' tick. While it is open, MDI children are shifted up so the selected object stays visible, and
' their recorded positions are restored as it closes. GetPropertyDetail hides every editor group
' box and then hands the selected TreeView2 node to a per-property loader.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses DropDownClosed so the copy happens only when the user closes the list; setting
    ''' SelectedItem from code, as ScriptListeleriGetir does, does not raise it.
    ''' </summary>
    Private Sub RefreshScriptComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshScriptComboBox.DropDownClosed
        ' With no active child, or a child that is not a Screen, AktifEkran is Nothing; the
        ' resulting error is skipped and the handler does nothing.
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.ScreenRefreshScriptSeç.SelectedItem = RefreshScriptComboBox.SelectedItem
    End Sub

    Private Sub CloseScriptComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseScriptComboBox.DropDownClosed
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.ScreenClosingScriptSeç.SelectedItem = CloseScriptComboBox.SelectedItem
    End Sub

    ''' <summary>
    ''' The screen refills its own script lists first, and only then are they copied here; copying
    ''' first would show the old lists.
    ''' </summary>
    Private Sub RefreshScriptListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshScriptListButton.Click
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.screen_script_doldur()
        ScriptListeleriGetir(AktifEkran)
    End Sub

    ' The load, refresh and close script lists copy the screen's own lists and choices, as the
    ' background image layout list does.
    Private Sub ScriptListeleriGetir(ByVal frm As Screen)
        ' Both arrays are paired by index (0 load, 1 refresh, 2 close), so their order must match,
        ' and the loop bound of 2 assumes exactly three entries.
        Dim kaynak() As ComboBox = {frm.ScreenLoadingScriptSeç, frm.ScreenRefreshScriptSeç, frm.ScreenClosingScriptSeç}
        Dim hedef() As ComboBox = {LoadScriptComboBox, RefreshScriptComboBox, CloseScriptComboBox}
        For k As Integer = 0 To 2
            ' Clearing first keeps repeated refreshes from piling up duplicate items.
            hedef(k).Items.Clear()
            For Each item As Object In kaynak(k).Items
                hedef(k).Items.Add(item)
            Next
            ' If the screen's list has no selection, the designer's list ends up with none either.
            hedef(k).SelectedItem = kaynak(k).SelectedItem
        Next
    End Sub

    ''' <summary>
    ''' This handler and RefreshNumeric_ValueChanged both feed the same RefreshTimeSeç field on the
    ''' screen.
    ''' </summary>
    Private Sub RefreshScriptNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshScriptNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        ' Returns at once while the screen's RefreshBlok is set, so a ValueChanged raised while
        ' that flag is up pushes nothing back into the screen. This handler raises the flag and
        ' does not lower it.
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        ' The Decimal value is converted to text implicitly, e.g. 500 becomes "500".
        AktifEkran.RefreshTimeSeç.Text = RefreshScriptNumeric.Value
        ' The synthesized Enter key makes the screen's KeyDown handler apply the text as if the
        ' user had typed it and confirmed.
        AktifEkran.RefreshTimeSeç_KeyDown(AktifEkran.RefreshTimeSeç, ex)

    End Sub

    ''' <summary>
    ''' Same path as the refresh-script numeric, writing to the same RefreshTimeSeç field and taking
    ''' the same RefreshBlok guard.
    ''' </summary>
    Private Sub RefreshNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.RefreshTimeSeç.Text = RefreshNumeric.Value
        AktifEkran.RefreshTimeSeç_KeyDown(AktifEkran.RefreshTimeSeç, ex)
    End Sub

    ''' <summary>
    ''' Pushes the start X position through the screen's own text box and KeyDown handler, guarded
    ''' by RefreshBlok.
    ''' </summary>
    Private Sub ScreenLocXNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenLocXNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.StartLocationXSeç.Text = ScreenLocXNumeric.Value
        AktifEkran.StartLocationXSec_KeyDown(AktifEkran.StartLocationXSeç, ex)
    End Sub

    ''' <summary>
    ''' Same guarded path as the X coordinate, applied to the start Y position.
    ''' </summary>
    Private Sub ScreenLocYNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenLocYNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.StartLocationYSeç.Text = ScreenLocYNumeric.Value
        AktifEkran.StartLocationYSec_KeyDown(AktifEkran.StartLocationXSeç, ex)
    End Sub

    ''' <summary>
    ''' MouseClick is used here, and the colour already shown in the text box is copied to the
    ''' screen's colour control before its Click handler runs. There is no RefreshBlok check on this
    ''' path.
    ''' </summary>
    Private Sub BackColorTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackColorTextBox.MouseClick
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        ' The screen's Click handler reads the colour from its own control, so the copy must come
        ' first.
        AktifEkran.ScreenBackColorSeç.BackColor = BackColorTextBox.BackColor
        AktifEkran.ScreenBackColorSec_Click(AktifEkran.ScreenBackColorSeç, ex)
    End Sub

    ''' <summary>
    ''' Setting the background image is left entirely to the screen's handler; the KeyEventArgs only
    ''' fills the EventArgs parameter.
    ''' </summary>
    Private Sub BackImageSetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackImageSetButton.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.ScreenBackGroundSec_Click(AktifEkran.ScreenBackGroundSeç, ex)
    End Sub

    ''' <summary>
    ''' Clearing the background image is handled the same way, by the screen's own Click handler.
    ''' </summary>
    Private Sub BackImageClrButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackImageClrButton.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.ClearImageScreen_Click(AktifEkran.ClearImageScreen, ex)
    End Sub

    ''' <summary>
    ''' Copies the chosen layout item straight into the screen's own layout list.
    ''' </summary>
    Private Sub BackImageLayoutComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackImageLayoutComboBox.DropDownClosed
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.ScrBackImgLyAç.SelectedItem = BackImageLayoutComboBox.SelectedItem
    End Sub

    ''' <summary>
    ''' The style is copied as an item, so it must be one of the entries in the screen's style list.
    ''' </summary>
    Private Sub ScreenStyleComboBox_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenStyleComboBox.DropDownClosed
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.ScreenStyleSeç.SelectedItem = ScreenStyleComboBox.SelectedItem
    End Sub

    ''' <summary>
    ''' MouseClick is raised only by the user, not when Checked is set from code.
    ''' </summary>
    Private Sub TopMostCheckBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopMostCheckBox.MouseClick
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        ' Checked.ToString gives "True" or "False", and that string is selected in the screen's
        ' top-most list.
        AktifEkran.ScreenTopMostSeç.SelectedItem = TopMostCheckBox.Checked.ToString
    End Sub

    ''' <summary>
    ''' Like the other numerics, this writes the value as text, e.g. 80 becomes "80", and then fires
    ''' the screen's KeyDown with Enter.
    ''' </summary>
    Private Sub OpacityNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpacityNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.Opacity_Seç.Text = OpacityNumeric.Value
        AktifEkran.Opacity_Seç_KeyDown(AktifEkran.Opacity_Seç, ex)
    End Sub

    ''' <summary>
    ''' The width goes through the screen's text box and KeyDown handler, behind the RefreshBlok
    ''' guard.
    ''' </summary>
    Private Sub SizeWidthNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeWidthNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.ScreenWidthSeç.Text = SizeWidthNumeric.Value
        AktifEkran.ScreenWidthSec_KeyDown(AktifEkran.ScreenWidthSeç, ex)
    End Sub

    ''' <summary>
    ''' The height takes the same path as the width.
    ''' </summary>
    Private Sub SizeHightNumeric_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeHightNumeric.ValueChanged
        On Error Resume Next
        If ActiveMdiChild Is Nothing Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        If AktifEkran.RefreshBlok Then Exit Sub
        AktifEkran.RefreshBlok = True
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.ScreenHeightSeç.Text = SizeHightNumeric.Value
        AktifEkran.ScreenHeightSec_KeyDown(AktifEkran.ScreenHeightSeç, ex)
    End Sub

    ''' <summary>
    ''' The z-order buttons just forward to the screen's handlers for its own commands.
    ''' </summary>
    Private Sub BringToFrontButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BringToFrontButton.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.BringToFrontSec_Click(AktifEkran.BringToFrontSeç, ex)
    End Sub

    Private Sub BringToFrontOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BringToFrontOne.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.BringToFrontOneLevelSec_Click(AktifEkran.BringToFrontOneLevelSeç, ex)
    End Sub

    Private Sub SendToBackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendToBackButton.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.SentToBackSec_Click(AktifEkran.SentToBackSeç, ex)
    End Sub

    Private Sub SendToBackOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendToBackOne.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.KeyEventArgs(Keys.Enter)
        AktifEkran.SentToBackOneLevelSec_Click(AktifEkran.SentToBackOneLevelSeç, ex)
    End Sub

    ''' <summary>
    ''' A left-button mouse-down at (0,0) with zero clicks is built here, so the screen runs its
    ''' mouse-down logic as if clicked at its origin.
    ''' </summary>
    Private Sub ScreenProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenProperties.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim ex As New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0)
        AktifEkran.Screen_MouseDownFunc(ex)
        ' Button2 is clicked from code only while its Tag reads ">".
        If Button2.Tag = ">" Then Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' Writes the help text for the chosen tab. A HelpLanguages value of 2 picks the Turkish text
    ''' and any other value picks English. Each case fills that tab's own text box, so the case
    ''' numbers must follow the tab order; other indexes leave every box unchanged.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                If AnaSayfa.HelpLanguages = 2 Then TextBox3.Text = "Screen'in üst kısmında gözüken ismi buradan değiştirebilirsiniz." Else TextBox3.Text = "Name of the screen is determined here."
            Case 1
                If AnaSayfa.HelpLanguages = 2 Then TextBox4.Text = "Screen'in başlık çubuğunda yer alacak ikonu buradan değiştirebilirsiniz." Else TextBox4.Text = "Icon which will be located in Screen's title bar."
            Case 2
                If AnaSayfa.HelpLanguages = 2 Then TextBox12.Text = "Screen'in stilinin belirlendiği özellikleri barındırır. Fixed ile başlayanlar screen'in boyutunun değiştirilemediği seçeneklerdir." Else TextBox12.Text = "Contains settings about screen style. Options which starts with Fixed does not allow resizing."
            Case 3
                If AnaSayfa.HelpLanguages = 2 Then TextBox11.Text = "Screen'in transparanlığını belirler." Else TextBox11.Text = "Determines screen opacity between 1 and 100."
            Case 4
                If AnaSayfa.HelpLanguages = 2 Then TextBox8.Text = "Screen'in boyutunun belirlendiği özelliktir. Screen'in boyutu ayrıca mouse ile sınırlarından tutup sürükleyerekte ayarlanabilir." Else TextBox8.Text = "Determines Screen's size. Screen can be resized by dragging from the borders also."
            Case 5
                If AnaSayfa.HelpLanguages = 2 Then TextBox7.Text = "Screen'in açılıştaki pozisyonunun belirlendiği özelliktir." Else TextBox7.Text = "Determines screen opening location."
            Case 6
                If AnaSayfa.HelpLanguages = 2 Then TextBox9.Text = "Screen'in arkaplan rengi, resmi ve resmin yerleşiminin belirlendiği özelliktir." Else TextBox9.Text = "Determines screen's background color, picture and picture position."
            Case 7
                If AnaSayfa.HelpLanguages = 2 Then TextBox2.Text = "Screen'deki grafik ve datagrid güncellemesi ile screen refresh script in çalışma periyodunun milisaniye türünden belirlendiği özelliktir." Else TextBox2.Text = "The property for determining a period for chart update, datagrid update and running screen refresh script in milisecond."
            Case 8
                If AnaSayfa.HelpLanguages = 2 Then TextBox5.Text = "Hangi screen'in açık olduğunu anlamak için screen e verilen numarayı barındıran özelliktir. DralaLio Control Panelinde, General Setup sekmesi altında Screen Tag isminde bir özellik barındırır. Her screen acılışında Screen Number, burada belirlenen screen tagına yazılarak hangi ekranın açık olduğunun anlaşılması sağlanabilir." Else TextBox5.Text = "The property for determining active screen. When screen opened, this number written to Screen Tag which specified in General Setup tab in Control Panel of DralaLio. Active screen can be determined by this way."
            Case 9
                If AnaSayfa.HelpLanguages = 2 Then
                    TextBox6.Text = "3 ayrı olay için function belirlenebilir. 1- Screen Loading Script: Screen ilk açıldığında çalışan 2- Screen Refresh Script: Screen refresh olduğunda çalışan. 3- Screen Closing Script: Screen kapandığında çalışan. Bu scriptler Script Writer bölümünde oluşturulur."
                Else
                    TextBox6.Text = "Functions can be associated with 3 events: 1- Screen Loading Script 2- Screen Refresh Script 3- Screen Closing Script Scripts created in Script Writer section."
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Toggles the properties panel according to Button3's Tag. With "&gt;" (open), the close
    ''' animation is started before ScreenDesignerBottom is set, because ObjectPropertiesVisible
    ''' does nothing while that flag is True. With any other Tag, including Nothing, the flag is
    ''' cleared, properties are loaded and the panel is opened.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        If Button3.Tag Is Nothing Then
        ElseIf Button3.Tag = ">" Then
            ObjectPropertiesVisible()
            AnaSayfa.ScreenDesignerBottom = True
            Exit Sub
        End If
        AnaSayfa.ScreenDesignerBottom = False
        GetPropertyDetail()
        ObjectPropertiesVisible()
    End Sub

    ''' <summary>
    ''' Only starts Timer5; each tick reads Button3's Tag to choose between opening and closing.
    ''' </summary>
    Friend Sub ObjectPropertiesVisible()
        If AnaSayfa.ScreenDesignerBottom Then Exit Sub
        ' With Tag "<" (closed) and an empty tree, nothing is opened, so loading an object with no
        ' properties leaves the panel shut.
        If TreeView2.Nodes.Count = 0 And Button3.Tag = "<" Then Exit Sub
        Timer5.Enabled = True
        TreeView2.Scrollable = False
    End Sub

    ''' <summary>
    ''' Each tick moves the panel by 10 pixels. Opening from 0 takes 16 ticks to reach 160, and
    ''' closing from 160 takes 16 ticks to reach exactly 0.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        On Error Resume Next
        ' Skipping ticks while a mouse button is held pauses the slide during drags.
        If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then Exit Sub
        If Control.MouseButtons = Windows.Forms.MouseButtons.Right Then Exit Sub

        Dim dummypoint As New Point
        dummypoint.X = Button3.Location.X
        If Button3.Tag = ">" Then
            ' The height shrinks by 10 and the panel moves down by 10, so its bottom edge stays in
            ' place.
            Panel3.Height -= 10
            Dim dummyloc As Point = Panel3.Location
            dummyloc.Y += 10
            Panel3.Location = dummyloc
            ' Button3 moves down only while the height after the step is above 10. From 160 that
            ' is heights 150 to 20, 14 steps of 10 pixels, which matches the 140 pixels it rose
            ' while opening.
            If Panel3.Height > 10 Then
                dummypoint.Y = Button3.Location.Y + 10
                Button3.Location = dummypoint
            End If

            ' Entries have the form "title:Y". Each matching child that is still above its
            ' recorded Y moves down 10 per tick until it is back in place, and the inner loop
            ' stops at the first child it moves.
            If ClientOrgLoc.Count > 0 Then
                Dim dummy As String
                For Each dummy In ClientOrgLoc
                    Dim parcalas() As String = Split(dummy, ":")
                    Dim form As Screen
                    For Each form In MdiChildren
                        If parcalas(0) = form.Text.ToString Then
                            If form.Location.Y < parcalas(1) Then
                                Dim AktifEkran As Point = form.Location
                                AktifEkran.Y += 10
                                form.Location = AktifEkran
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If

            ' At height 0 the panel is closed: the recorded positions are dropped, so the next
            ' opening records fresh ones, and the Tag and image switch to the closed state.
            If Panel3.Height = 0 Then
                ClientOrgLoc.Clear()
                Button3.Tag = "<"
                Button3.Image = OkimageList.Images(2)
                Timer5.Enabled = False
            End If
        Else
            Panel3.Height += 10
            Dim dummyloc As Point = Panel3.Location
            dummyloc.Y -= 10
            Panel3.Location = dummyloc

            Dim AktifEkran As Screen = ActiveMdiChild
            ' Computes the selected object's bottom edge in designer coordinates: screen Y +
            ' toolstrip height + object Y + object height + the screen's title bar and border
            ' height. For example, 50 + 25 + 300 + 40 + 30 = 445; if Panel3's top is above 445,
            ' every child moves up 10 on this tick.
            If AktifEkran.Location.Y + ToolStrip1.Height + AktifEkran.obje.Location.Y + AktifEkran.obje.Height + (AktifEkran.Height - AktifEkran.ClientRectangle.Height) > Panel3.Location.Y Then
                ' Positions are recorded only once, on the first shift, so later, already-shifted
                ' positions do not overwrite the originals used when closing.
                If ClientOrgLoc.Count = 0 Then
                    Dim frm As Screen
                    For Each frm In MdiChildren
                        ClientOrgLoc.Add(frm.Text.ToString & ":" & frm.Location.Y.ToString)
                    Next
                End If
                Dim obj As Screen
                For Each obj In MdiChildren
                    Dim loc As Point = obj.Location
                    loc.Y -= 10
                    obj.Location = loc
                Next
            End If

            ' Button3 rises only once the height passes 20, from 30 up to 160, which is 14 steps
            ' of 10.
            If Panel3.Height > 20 Then
                dummypoint.Y = Button3.Location.Y - 10
                Button3.Location = dummypoint
            End If
            ' The slide stops at 160 or more; the Tag becomes ">" and the image switches to the
            ' open state.
            If Panel3.Height >= 160 Then
                Button3.Tag = ">"
                Button3.Image = OkimageList.Images(3)
                Timer5.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each new selection reloads the editor for that property.
    ''' </summary>
    Private Sub TreeView2_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView2.AfterSelect
        GetPropertyDetail()
    End Sub

    ''' <summary>
    ''' BlokValueChange stays True while an editor is being loaded and is cleared on both the normal
    ''' exit and the error exit. With an empty tree or no selected node, the screen is asked to
    ''' repopulate the properties and a first node is chosen. If no node ends up selected, the next
    ''' access fails and control jumps to hata.
    ''' </summary>
    Public Sub GetPropertyDetail()
        On Error GoTo hata
        BlokValueChange = True
        Dim obje As Screen = ActiveMdiChild
        If TreeView2.Nodes.Count = 0 Then
            obje.Obje_Property_Getir()
        Else
            If TreeView2.Nodes.Item(0) Is Nothing Then
                obje.Obje_Property_Getir()
                TreeView2.SelectedNode = TreeView2Copy.Nodes.Item(0)
            Else
                If TreeView2.SelectedNode Is Nothing Then
                    obje.Obje_Property_Getir()
                    TreeView2.SelectedNode = TreeView2Copy.Nodes.Item(0)
                End If
            End If
        End If
        ' Only top-level nodes are reset, and then the selected one is highlighted.
        For i As Integer = 0 To TreeView2.Nodes.Count - 1
            TreeView2.Nodes.Item(i).BackColor = TreeView2.BackColor
        Next
        TreeView2.SelectedNode.BackColor = SystemColors.ActiveBorder
        ' Every editor group box is hidden first, so only the one the loader shows stays visible.
        HepsiniGizle()
        LastPropertyName = TreeView2.SelectedNode.Text

        ' Dispatches on the node text, which must match these strings exactly. "Value" and "Style"
        ' also look at the object's name prefix: a "Symbol" or "Cutaway" object gets the symbol
        ' editor, a "Chart" object gets the chart editor, and anything else gets the general
        ' editor. Any unknown text clears the tree.
        Select Case TreeView2.SelectedNode.Text
            Case "Text"
                TextGetir(obje)
            Case "Fore Color"
                ForeGetir(obje)
            Case "Back Color"
                BackGetir(obje)
            Case "Image"
                ImageGetir(obje)
            Case "Animation"
                AnimationGetir(obje)
            Case "Enable"
                EnableGetir(obje)
            Case "Layout"
                LayoutGetir(obje)
            Case "Function"
                FunctionGetir(obje)
            Case "Value"
                If obje.obje.Name.ToString.StartsWith("Symbol") Or obje.obje.Name.ToString.StartsWith("Cutaway") Then
                    SymValueGetir(obje)
                ElseIf obje.obje.Name.ToString.StartsWith("Chart") Then
                    ChartValueGetir(obje)
                Else
                    ValueGetir(obje)
                End If
            Case "Style"
                If obje.obje.Name.ToString.StartsWith("Chart") Then
                    ChartStyleGetir(obje)
                Else
                    StyleGetir(obje)
                End If
            Case "Quick Replace"
                TagUsageGetir(obje)
            Case Else
                HepsiniSil()
        End Select
        BlokValueChange = False
        Exit Sub
' Any error while loading clears the tree and hides all editors, leaving the designer with no
' property shown.
hata:
        HepsiniSil()
        BlokValueChange = False
    End Sub

    ''' <summary>
    ''' Clears the property tree. If the panel is open with Tag "&gt;" and ScreenDesignerBottom is
    ''' not set, ObjectPropertiesVisible then sees the empty tree and starts the close animation.
    ''' </summary>
    Friend Sub HepsiniSil()
        On Error Resume Next
        TreeView2.Nodes.Clear()
        If Panel3.Height > 0 Then ObjectPropertiesVisible()
        HepsiniGizle()
    End Sub

    ''' <summary>
    ''' Every property editor group box must be listed here, or it could stay visible alongside
    ''' another editor.
    ''' </summary>
    Public Sub HepsiniGizle()
        On Error Resume Next
        TextGroupBox.Visible = False
        ForeGroupBox.Visible = False
        BackGroupBox.Visible = False
        ImageGroupBox.Visible = False
        AnimationGroupBox.Visible = False
        EnableGroupBox.Visible = False
        SizeGroupBox.Visible = False
        FunctionGroupBox.Visible = False
        SymValGroupBox.Visible = False
        ChartValGroupBox.Visible = False
        ValueGroupBox.Visible = False
        ChartStyleGroupBox.Visible = False
        StyleGroupBox.Visible = False
        TagUsageGroupBox.Visible = False
    End Sub

End Class
