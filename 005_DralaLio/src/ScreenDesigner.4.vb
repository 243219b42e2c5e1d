' Hosts the designer's screen windows as MDI children and drives them from the toolbar. Each open
' screen is a Screen form tied to a row of AnaSayfa.DataGridView1, where column 1 holds the screen
' name; OpenCombo lists those names. Opening, Save As and delete keep three things in step: that
' grid, OpenCombo and the open children. Edit and alignment buttons act on ActiveMdiChild, cast to
' Screen, and forward to its methods. Chr and Asc map between one byte and one character using
' Encoding.Default, reached through UTF8Encoding, so the system default encoding is used rather
' than UTF-8.
Partial Public Class ScreenDesigner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigning i to a Byte throws an overflow error for values outside 0 to 255, and the result
    ''' is a one-character string.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim b(0) As Byte
        b(0) = i
        Return System.Text.UTF8Encoding.Default.GetString(b, 0, 1)
    End Function
    ''' <summary>
    ''' Returns only the first encoded byte, so a character that encodes to several bytes yields
    ''' just its lead byte.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim b() As Byte = System.Text.UTF8Encoding.Default.GetBytes(c)
        Return b(0)
    End Function
    Private Sub ScreenDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Collapses Panel3 to zero height but keeps its bottom edge fixed. For example, Y=100 and
        ' Height=200 become Y=300 and Height=0, and Button3 then goes to Y=278, 22 pixels above
        ' that edge.
        Dim p As Point = Panel3.Location
        p.Y = p.Y + Panel3.Height
        Panel3.Height = 0
        Panel3.Location = p

        Dim p2 As New Point
        p2.X = Button3.Location.X
        p2.Y = p.Y - 22
        Button3.Location = p2
        Button3.Tag = "<"
        Button3.Image = OkimageList.Images(2)


        ' The nodes are cloned because a TreeNode cannot sit in two trees at once, and the
        ' originals stay in AnaSayfa.UserObjectTreeNode.
        For Each node As TreeNode In AnaSayfa.UserObjectTreeNode
            Dim clonedNode As TreeNode = node.Clone
            TreeView1.Nodes(10).Nodes.Add(clonedNode)

        Next
        TreeView1.ExpandAll()
        ZoomCombo.SelectedIndex = 4
        FindComboBox.Text = "Find Scada Object"

        ' Lists every known screen name, taken from column 1 of the main grid.
        For i = 0 To AnaSayfa.DataGridView1.RowCount - 1
            OpenCombo.Items.Add(AnaSayfa.DataGridView1.Rows(i).Cells(1).Value)
        Next
        ' Clicking these buttons restores the side-panel state saved in AnaSayfa.
        If AnaSayfa.ScreenDesignerLeft = True Then
            Button2.PerformClick()
        End If
        If AnaSayfa.ScreenDesignerRight = True Then
            Button1.PerformClick()
        End If
    End Sub
    Private Sub NewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewButton.Click
        ' An empty project file name means the project has never been saved, so no screen row can
        ' be created yet.
        If AnaSayfa.OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Exit Sub
        End If


        ' Without a database connection, opens the control panel on its second tab instead of
        ' creating a screen.
        If AnaSayfa.SQL_Connection() = False Then
            ControlPanel.TabControl1.SelectedIndex = 1
            AnaSayfa.ControlPanelToolStripMenuItem.PerformClick()
        Else
            AnaSayfa.NewScreen("")
            Dim ff As New Screen

            ' Binds the form to the last grid row, which relies on NewScreen having just appended
            ' it.
            ff.screen_satır_no = AnaSayfa.DataGridView1.RowCount - 1
            AnaSayfa.kayıt_profil = True
            ff.MdiParent = Me
            ff.Show()
            ff.Location = New Point(0, 0)
            ff.BringToFront()
            OpenCombo.Items.Add(ff.Text)
            OpenCombo.SelectedItem = ff.Text
        End If

    End Sub
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        On Error Resume Next
        'Closing Activated MDI child form
        If MdiChildren.Count = 0 Then Exit Sub
        ' Closes the active child, and On Error Resume Next suppresses any error from the cast or
        ' the close.
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.Close()

    End Sub
    Private Sub CloseAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllButton.Click
        On Error Resume Next
        Dim f As Form

        ' MdiChildren returns an array, so closing forms during the loop does not disturb the
        ' enumeration.
        For Each f In Me.MdiChildren
            'Closing all MDI child forms from MDI parent form
            f.Close()
        Next
    End Sub
    Private Sub OpenCombo_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCombo.DropDownClosed
        Dim i As Integer
        Dim ff As Form
        ' If the chosen screen is already open, it is brought to the front and no second copy is
        ' opened.
        For Each ff In Me.MdiChildren
            If ff.Text = OpenCombo.Text Then
                ff.BringToFront()
                Exit Sub
            End If
        Next
        ' On a match, i keeps the matching row index, which the code after the label uses as the
        ' new form's row.
        For i = 0 To AnaSayfa.DataGridView1.RowCount - 1
            If AnaSayfa.DataGridView1.Rows(i).Cells(1).Value = OpenCombo.SelectedItem Then
                GoTo bas
            End If
        Next
        ' Stays silent when nothing is selected (SelectedIndex -1) and shows the message only for
        ' a selected name with no row.
        If Not OpenCombo.SelectedIndex < 0 Then MsgBox("Screen Cannot found!")
        Exit Sub
bas:
        ' Screen here is the default instance of the Screen form, so a name already shown there is
        ' not opened again as a child.
        If Screen.Text = OpenCombo.Text Then MsgBox("This screen open in single screen designer.") : Exit Sub
        ' Desktop redraw stays locked until LockWindowUpdate(0), so every path after this line
        ' must reach that call; where user32 is missing the lock is skipped and the screen opens.
        On Error Resume Next
        LockWindowUpdate(GetDesktopWindow())
        Dim ff1 As New Screen
        ff1.screen_satır_no = i
        AnaSayfa.kayıt_profil = True
        ff1.MdiParent = Me
        ff1.Show()
        ff1.Location = New Point(0, 0)
        ff1.BringToFront()
        LockWindowUpdate(0)
    End Sub
    Private Sub SaveAsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsButton.Click
        If MdiChildren.Count = 0 Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim screen0 As Integer = AktifEkran.screen_satır_no

        ' Save As appends a new row and copies columns 2 to 15 into it, 14 cells in all. Column 1
        ' is not copied, so the row keeps the name NewScreen gave it, and column 9 is set to the
        ' row's own index.
        AnaSayfa.NewScreen("")
        Dim screen1 As Integer = AnaSayfa.DataGridView1.RowCount - 1
        Dim i As Integer = 2
        Do
            AnaSayfa.DataGridView1.Rows(screen1).Cells(i).Value = AnaSayfa.DataGridView1.Rows(screen0).Cells(i).Value
            i += 1
        Loop Until i > 15
        AnaSayfa.DataGridView1(0, screen1).Style.BackColor = AnaSayfa.DataGridView1(0, screen0).Style.BackColor
        AnaSayfa.DataGridView1.Rows(screen1).Cells(8).Tag = AnaSayfa.DataGridView1.Rows(screen0).Cells(8).Tag
        AnaSayfa.DataGridView1.Rows(screen1).Cells(9).Value = screen1
        AktifEkran.SaveAsFromMdiForm = True
        ' Repoints the active window at the new row and takes its name, so from here on the window
        ' edits the copy.
        AktifEkran.screen_satır_no = AnaSayfa.DataGridView1.RowCount - 1
        AktifEkran.Text = AnaSayfa.DataGridView1.Rows(AktifEkran.screen_satır_no).Cells(1).Value

        ' The first six characters of each object's column 0 pick its kind. Its settings in column
        ' 1 are replaced by what ayar_kopyala returns, so the copy does not share them with the
        ' source screen. For example, "Cutaway..." matches "Cutawa" and is passed the prefix
        ' "Cutaway_".
        For i = 0 To AktifEkran.DataGridView1.RowCount - 1
            Select Case Mid(CType(AktifEkran.DataGridView1.Rows(i).Cells(0).Value, String), 1, 6)
                Case "AlarmV"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String), "AlarmView_")
                Case "Recipe"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String), "RecipeView_")
                Case "Gauge_"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String), "Gauge_")
                Case "Chart_"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String), "Chart_")
                Case "Symbol"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String), "SymbolFactory_")
                Case "Cutawa"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String), "Cutaway_")
                Case "Active"
                    AktifEkran.DataGridView1.Rows(i).Cells(1).Value = AnaSayfa.ayar_kopyala_activex(CType(AktifEkran.DataGridView1.Rows(i).Cells(1).Value, String))

            End Select
        Next
        ' The save runs while SaveAsFromMdiForm is True, and the flag is cleared right afterwards.
        AktifEkran.Kaydet_Screen()
        AktifEkran.SaveAsFromMdiForm = False
        OpenCombo.Items.Add(AktifEkran.Text)
        OpenCombo.SelectedItem = AktifEkran.Text
        ScreenNameTextBox.Text = AktifEkran.Text
        AktifEkran.ScreenNameSeç.Text = AktifEkran.Text
        ControlPanel.doldur(True)
    End Sub
    Private Sub ScreenDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenDeleteButton.Click
        On Error Resume Next
        If MdiChildren.Count = 0 Then Exit Sub
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.SaveAsFromMdiForm = True
        ' The name is captured first so that the item removed from OpenCombo is the one passed to
        ' the cross-reference check.
        Dim kor As String = OpenCombo.Text
        AnaSayfa.screen_crossreferance(kor)
        ' The window closes and the name leaves the list only when DeleteScreen returns True.
        If AnaSayfa.DeleteScreen(OpenCombo.Text) = True Then
            AktifEkran.Close()
            OpenCombo.Items.Remove(kor)
        End If
        If MdiChildren.Count = 0 Then Exit Sub
        OpenCombo.SelectedItem = ActiveMdiChild.Text
    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Do

            ' Case 0 shows the language dialog and then loops, re-reading HelpLanguages whatever
            ' the dialog result, so the dialog reappears for as long as the value stays 0.
            Select Case AnaSayfa.HelpLanguages
                Case 0
                    If Languages_.ShowDialog = Windows.Forms.DialogResult.OK Then
                    End If
                Case 1
                    Help.ShowHelp(Me, "DralaLio_En_Help.chm", "ScreenDesigner_En.html")
                    Exit Do
                Case 2
                    Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "ScreenDesigner.html")
                    Exit Do
                Case Else
                    Exit Do
            End Select
        Loop
    End Sub

    Private Sub CutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutButton.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        ' LeftButton's enabled state chooses between single-object and group handling. Cutting
        ' copies before it deletes, so the object still exists when it is copied.
        If Not LeftButton.Enabled Then
            AktifEkran.CopyObje()
            AktifEkran.DeleteObject_Click_sil()
        Else
            AktifEkran.CopyGroup(False)
            AktifEkran.DeleteToolStripMenuItem_Click()
        End If
    End Sub

    Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        If Not LeftButton.Enabled Then
            AktifEkran.CopyObje()
        Else
            AktifEkran.CopyGroup(False)
        End If
    End Sub

    Private Sub PasteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteButton.Click
        On Error Resume Next
        Dim AktifEkran As Screen = ActiveMdiChild
        Dim kymtxt As String
        ' When the clipboard lacks this format, GetData returns Nothing and ToString raises an
        ' error. On Error Resume Next skips that error, kymtxt stays Nothing, and the object paste
        ' is skipped.
        kymtxt = Clipboard.GetData("DralaLio_Obje").ToString
        If Not IsNothing(kymtxt) Then
            If kymtxt.StartsWith("objekopyala") Then
                ' Object data is never pasted while a ToolStrip_ object is selected, and that case
                ' also exits before the toolstrip-item check below.
                If Not AktifEkran.obje.Name.ToString.StartsWith("ToolStrip_") Then
                    AktifEkran.Paste(False)
                Else
                    Exit Sub
                End If
            End If
        End If
        Dim kymtxt2 As String = CType(Clipboard.GetData("toolstripitemkopyala"), String)
        If Not IsNothing(kymtxt2) Then
            If kymtxt2.StartsWith("toolstripitemkopyala") Then
                ' Toolstrip items are pasted only while the selected object is a ToolStrip_
                ' object.
                If AktifEkran.obje.Name.ToString.StartsWith("ToolStrip_") Then
                    AktifEkran.Ts_Paste()
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        ' Asks for confirmation on both the single-object path and the group path, and deletes
        ' nothing unless the answer is Yes.
        If Not LeftButton.Enabled Then
            If Not MsgBox("Are you sure you want to delete object ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Exit Sub
            AktifEkran.DeleteObject_Click_sil()
        Else
            If Not MsgBox("Are you sure you want to delete object ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Exit Sub
            AktifEkran.DeleteToolStripMenuItem_Click()
        End If
    End Sub

    Private Sub LeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftButton.Click
        ' The alignment and spacing buttons each forward to the matching method on the active
        ' Screen.
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.LeftClick()
    End Sub

    Private Sub RightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightButton.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.RightClick()
    End Sub

    Private Sub TopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopButton.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.TopClick()
    End Sub

    Private Sub BottomButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomButton.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.BottomClick()
    End Sub

    Private Sub SpaceObjectHorizontalEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpaceObjectHorizontalEqual.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.SpaceObjectHorizontalEqualClick()
    End Sub

    Private Sub SpaceObjectVerticalEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpaceObjectVerticalEqual.Click
        Dim AktifEkran As Screen = ActiveMdiChild
        AktifEkran.SpaceObjectVerticalEqualClick()
    End Sub

End Class
