' Builds and opens a runtime client screen from three sources: its settings row in
' AnaSayfa.DataGridView1, and its object and time-series rows in AnaSayfa.DataGridView2 and
' AnaSayfa.TSDatagrid. sayfa_ac first applies the window settings. It then copies this screen's
' contiguous row blocks into the form's own TSDatagrid and DataGridView1, resolving references
' through tag_satır_ilk and grup_tag, and builds the objects row by row with retry passes.
' CompareTagRegister appends refresh entries to the hidden column that sayfa_ac inserts in
' Tag_Creator.DataGridView1 at index me_remote_screen_no, so it must run after that insert. The
' refresh timer is enabled only at the end, on both the normal and the error path.
Imports Microsoft.Win32
Imports System.Data.OleDb


Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to 0 each time sayfa_ac opens the screen.
    ''' </summary>
    Dim refresh_alr_time As Integer
    ''' <summary>
    ''' Row indexes of DataGridView1 that the retry passes in sayfa_ac read back; resized to the
    ''' object row count before the first pass, and only its first AnaObjeCnt entries are read.
    ''' </summary>
    Dim AnaObjeYok() As Integer
    ''' <summary>
    ''' Number of valid entries in AnaObjeYok; each retry pass takes it as the length of its list,
    ''' then sets it to 0 before reprocessing.
    ''' </summary>
    Dim AnaObjeCnt As Integer
    ''' <summary>
    ''' Controls that sayfa_ac brings to the front, in list order, after all objects are built.
    ''' </summary>
    Dim invisibleObje As Collections.ArrayList
    ''' <summary>
    ''' Hidden button labelled ZOOM, created on the panel in sayfa_ac.
    ''' </summary>
    Dim OlcekButon As System.Windows.Forms.Button
    ''' <summary>
    ''' Its Width is set to -1 at the end of sayfa_ac on both the normal and the error path.
    ''' </summary>
    Dim PanelimOrgSize As Size
    Dim zmOran As Single

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Opens this screen at runtime. ilk only decides whether ToolStripStatusLabel7 may be shown;
    ''' every other step runs the same way. Errors raised before On Error GoTo L7 are not caught
    ''' here.
    ''' </summary>
    Private Sub sayfa_ac(ByVal ilk As Boolean)

        ilk_acilis = False
        RaporCnt = 0
        rapor_chart.Clear()
        rapor_chart.TrimToSize()
        rapor_datagrid.Clear()
        rapor_datagrid.TrimToSize()
        ToolStripProgressBar1.Visible = False
        ToolStripStatusLabel5.Visible = False

        ' From here on, any error jumps to L7, which shows the panel and starts the timer without
        ' running the remaining setup steps.
        On Error GoTo L7
        Me.BringToFront()

        ' The Tag of cell 8 holds the TopMost flag as the text True, while the Value of the same
        ' cell picks the border style further down.
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Tag = "True" Then
            TopMost = True
        Else
            TopMost = False
        End If

        ToolTip1 = New System.Windows.Forms.ToolTip
        AddHandler ToolTip1.Popup, AddressOf ToolTip1_Popup

        refresh_alr_time = 0
        ' Removing a column that does not exist yet raises an error, which is ignored so the fresh
        ' column can be inserted either way.
        On Error Resume Next
        Tag_Creator.DataGridView1.Columns.Remove(Tag_Creator.DataGridView1.Columns(me_remote_screen_no))
        On Error GoTo L7

        ' Hidden column at index me_remote_screen_no that CompareTagRegister fills; its name
        ' carries me_remote_screen_no minus 7, so index 9 gives RefreshList_2.
        Dim temp_textboxcolumn As New DataGridViewTextBoxColumn()
        With temp_textboxcolumn
            .HeaderText = "RefreshList_" & (me_remote_screen_no - 7)
            .Name = "RefreshList_" & (me_remote_screen_no - 7)
        End With
        Tag_Creator.DataGridView1.Columns.Insert(me_remote_screen_no, temp_textboxcolumn)
        Tag_Creator.DataGridView1.Columns(me_remote_screen_no).Visible = False
        Me.RefreshTimer.Interval = 50

        ' The design-time title is kept in Return_Screen_Name before being replaced by the screen
        ' name from cell 1, which all later row lookups match against.
        Return_Screen_Name = MyBase.Text
        MyBase.Text = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(1).Value
        WebKullanicilari()
        ' Registers the form and its name in RuntimeScreen's parallel lists; the new list entry
        ' gets this form's Tag.
        RuntimeScreen.RemoteScreenName_Arr.Add(MyBase.Text)
        RuntimeScreen.RemoteScreen_Arr.Add(Me)
        RuntimeScreen.RemoteScreen_Arr(RuntimeScreen.RemoteScreen_Arr.Count - 1).Tag = Me.Tag

        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(2).Value <> "" Then

            Dim IconFile As String = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(2).Value
            Dim objIcon As System.Drawing.Icon = New System.Drawing.Icon(IconFile)
            Me.Icon = objIcon

        End If

        Dim Startup As Point

        ' The Tag read here is from the RemoteScreen_Arr entry at index me_remote_screen_no minus
        ' 9; a Web entry starts at 0,0, any other at the stored X and Y from cells 5 and 6.
        If RuntimeScreen.RemoteScreen_Arr(me_remote_screen_no - 9).Tag <> "Web" Then

            Startup.X = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(5).Value
            Startup.Y = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(6).Value

        Else
            Startup.X = 0
            Startup.Y = 0
        End If

        MyBase.Location = Startup

        ' AutoScroll stays off while objects are built and is switched on only at the end.
        Panelim = New WheelessPanel
        With Panelim
            .Dock = DockStyle.Fill
            .BringToFront()
            .Visible = True
            .AutoScroll = False
            AddHandler .MouseDown, AddressOf Boş_Click
            AddHandler .MouseMove, AddressOf Panelim_MouseMove
            OlcekButon = New System.Windows.Forms.Button
            OlcekButon.Text = "ZOOM"
            OlcekButon.Visible = False
            Panelim.Controls.Add(OlcekButon)

        End With
        MyBase.Controls.Add(Panelim)

        If Panelim.BackColor.ToArgb <> AnaSayfa.DataGridView1.Item(0, screen_satır_no).Style.BackColor.ToArgb Then
            Panelim.BackColor = AnaSayfa.DataGridView1.Item(0, screen_satır_no).Style.BackColor
        End If

        ' Cell 10 picks the background layout: 0 None, 1 Tile, 2 Center, 3 Stretch, 4 Zoom; any
        ' other value leaves the panel default.
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(10).Value = 0 Then
            Panelim.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(10).Value = 1 Then
            Panelim.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Tile
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(10).Value = 2 Then
            Panelim.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(10).Value = 3 Then
            Panelim.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(10).Value = 4 Then
            Panelim.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        End If

        ' Cell 8 picks the border: 0 None, 1 FixedSingle, 2 Fixed3D, 3 FixedDialog, 4 Sizable, 5
        ' FixedToolWindow, 6 SizableToolWindow.
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 0 Then
            Me.FormBorderStyle = FormBorderStyle.None
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 1 Then
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 2 Then
            Me.FormBorderStyle = FormBorderStyle.Fixed3D
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 3 Then
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 4 Then
            Me.FormBorderStyle = FormBorderStyle.Sizable
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 5 Then
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        End If
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(8).Value = 6 Then
            Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        End If

        ' Cell 15 is a percentage, so 80 gives an opacity of 0.8.
        Me.Opacity = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(15).Value / 100

        ' Unchecked, the stored height (cell 3) and width (cell 4) are used. Checked, a non-Web
        ' screen is set to Normal first and then maximized, while a Web screen keeps the stored
        ' size.
        If ControlPanel.CheckBox1.Checked = False Then
            Me.WindowState = FormWindowState.Normal
            Me.Height = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(3).Value
            Me.Width = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(4).Value

        Else

            If Me.Tag <> "Web" Then
                WindowState = FormWindowState.Normal
                Me.WindowState = FormWindowState.Maximized
            Else
                WindowState = FormWindowState.Normal
                Me.Height = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(3).Value
                Me.Width = AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(4).Value
            End If

        End If

        Dim k, j, a, ara As Integer

        ' Finds the first object row of this screen in DataGridView2; if none matches, a ends at
        ' RowCount and the inner search below finds nothing.
        For a = 0 To AnaSayfa.DataGridView2.RowCount - 1
            If AnaSayfa.DataGridView2.Rows(a).Cells(0).Value = MyBase.Text Then
                Exit For
            End If
        Next

        ' Rows of one screen are taken to be contiguous: the first match is found here and the
        ' copy stops at the first row of another screen. If no row matches, the time-series copy
        ' is skipped.
        For j = 0 To AnaSayfa.TSDatagrid.RowCount - 1
            If AnaSayfa.TSDatagrid.Rows(j).Cells(0).Value = MyBase.Text Then
                GoTo gotaslani
            End If
        Next
        GoTo secondsection

gotaslani:

        For k = j To AnaSayfa.TSDatagrid.RowCount - 1
            If AnaSayfa.TSDatagrid.Rows(k).Cells(0).Value <> MyBase.Text Then Exit For
            TSDatagrid.Rows.Add()
            Dim td As Integer = TSDatagrid.RowCount - 1
            Dim ts As Integer

            ' Source columns sit one to the right of local ones because source column 0 holds the
            ' screen name, so source 1..20 become local 0..19.
            For ts = 0 To 19
                TSDatagrid.Rows(td).Cells(ts).Value = AnaSayfa.TSDatagrid.Rows(k).Cells(ts + 1).Value
            Next

            ' For columns 20 to 27, NotSet becomes -1. Otherwise the code looks up the object row
            ' whose column 1 equals this row's column 19. It passes that row's index in
            ' AnaSayfa.DataGridView2, or -1 if there is none, to tag_satır_ilk, along with the
            ' row's offset k minus j inside this screen's block.
            For ts = 20 To 27
                If AnaSayfa.TSDatagrid.Rows(k).Cells(ts + 1).Value = "NotSet" Then
                    TSDatagrid.Rows(td).Cells(ts).Value = -1
                Else
                    For ara = a To AnaSayfa.DataGridView2.RowCount - 1
                        If AnaSayfa.DataGridView2.Rows(ara).Cells(0).Value = MyBase.Text Then
                            If AnaSayfa.DataGridView2.Rows(ara).Cells(1).Value = TSDatagrid.Rows(td).Cells(19).Value Then
                                GoTo ikincisatırdanbaslasın
                            End If
                        End If
                    Next
                    ara = -1
ikincisatırdanbaslasın:
                    TSDatagrid.Rows(td).Cells(ts).Value = tag_satır_ilk(AnaSayfa.TSDatagrid.Rows(k).Cells(ts + 1).Value, ara, k - j, ts)
                End If
            Next

            ' Column 28 goes through grup_tag in its True form with no row or cell position.
            TSDatagrid.Rows(td).Cells(28).Value = grup_tag(AnaSayfa.TSDatagrid.Rows(k).Cells(29).Value, True, 0, 0, -1)

            ' Font and colours of the first two source data columns carry over to local columns 0
            ' and 1.
            TSDatagrid.Item(0, td).Style.Font = AnaSayfa.TSDatagrid.Item(1, k).Style.Font
            TSDatagrid.Item(0, td).Style.ForeColor = AnaSayfa.TSDatagrid.Item(1, k).Style.ForeColor
            TSDatagrid.Item(1, td).Style.ForeColor = AnaSayfa.TSDatagrid.Item(2, k).Style.ForeColor
            TSDatagrid.Item(0, td).Style.BackColor = AnaSayfa.TSDatagrid.Item(1, k).Style.BackColor
            TSDatagrid.Item(1, td).Style.BackColor = AnaSayfa.TSDatagrid.Item(2, k).Style.BackColor
        Next

secondsection:
        ' Finds the first object row of this screen; if there is none, object building is skipped
        ' and the code goes straight to the final setup.
        For k = 0 To AnaSayfa.DataGridView2.RowCount - 1
            If AnaSayfa.DataGridView2.Rows(k).Cells(0).Value = MyBase.Text Then GoTo gotaslani2
        Next
        GoTo outaslani

gotaslani2:

        For j = k To AnaSayfa.DataGridView2.RowCount - 1
            If AnaSayfa.DataGridView2.Rows(j).Cells(0).Value <> MyBase.Text Then Exit For
            DataGridView1.Rows.Add()
            Dim dc As Integer = DataGridView1.RowCount - 1
            Dim ts As Integer
            ' Source columns 1..19 become local 0..18; column 19 then goes through grup_tag in its
            ' True form.
            For ts = 0 To 18
                DataGridView1.Rows(dc).Cells(ts).Value = AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value
            Next
            DataGridView1.Rows(dc).Cells(19).Value = grup_tag(AnaSayfa.DataGridView2.Rows(j).Cells(20).Value, True, 0, 0, -1)

            ' Columns 20 to 30 hold references. Most go through tag_satır_ilk with the local row
            ' dc, or become -1 when NotSet. Group references go through grup_tag instead: column
            ' 28 for Chart_ rows, column 20 for Gauge_, Symbol and Cutawa rows, and column 23 for
            ' DataGr rows. Chart_ columns 20 and 23 are copied unchanged.
            For ts = 20 To 30
                If AnaSayfa.DataGridView2.Rows(j).Cells(1).Value.ToString.StartsWith("Chart_") Then
                    If ts = 23 Or ts = 20 Then
                        'Bunlar index değerleri o nedenle değiştirmeden yolluyor. Çünkü bunlar kayıt amacı ile kullanılıyor.
                        DataGridView1.Rows(dc).Cells(ts).Value = AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value
                    Else
                        If ts = 28 Then
                            DataGridView1.Rows(dc).Cells(ts).Value = grup_tag(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value, False, dc, -1, ts)
                        Else
                            If AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value <> "NotSet" Then
                                DataGridView1.Rows(dc).Cells(ts).Value = tag_satır_ilk(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value, dc, -1, ts)
                            Else
                                DataGridView1.Rows(dc).Cells(ts).Value = -1
                            End If
                        End If
                    End If
                Else
                    If AnaSayfa.DataGridView2.Rows(j).Cells(1).Value.ToString.StartsWith("Gauge_") And ts = 20 Then
                        DataGridView1.Rows(dc).Cells(ts).Value = grup_tag(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value, False, dc, -1, ts)
                    Else
                        If AnaSayfa.DataGridView2.Rows(j).Cells(1).Value.ToString.StartsWith("Symbol") And ts = 20 Then
                            DataGridView1.Rows(dc).Cells(ts).Value = grup_tag(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value, False, dc, -1, ts)
                        Else
                            If AnaSayfa.DataGridView2.Rows(j).Cells(1).Value.ToString.StartsWith("Cutawa") And ts = 20 Then
                                DataGridView1.Rows(dc).Cells(ts).Value = grup_tag(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value, False, dc, -1, ts)
                            Else
                                If AnaSayfa.DataGridView2.Rows(j).Cells(1).Value.ToString.StartsWith("DataGr") And ts = 23 Then
                                    DataGridView1.Rows(dc).Cells(ts).Value = grup_tag(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value, False, dc, -1, ts)
                                Else

                                    If AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value <> "NotSet" Then
                                        DataGridView1.Rows(dc).Cells(ts).Value = tag_satır_ilk(AnaSayfa.DataGridView2.Rows(j).Cells(ts + 1).Value,
                                                                                                 dc, -1, ts)
                                    Else
                                        DataGridView1.Rows(dc).Cells(ts).Value = -1
                                    End If

                                End If
                            End If

                        End If


                    End If
                End If
            Next

            ' Each non-empty source Tag in columns 22, 23, 29, 30 and 31 moves one column left.
            ' CompareTagRegister then receives 100 plus the local column, so column 21 gives 121.
            ' Each call must come before the next row is added, since it reads the last row.
            If AnaSayfa.DataGridView2.Rows(j).Cells(22).Tag <> "" Then

                DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(21).Tag = AnaSayfa.DataGridView2.Rows(j).Cells(22).Tag
                CompareTagRegister(121)

            End If

            If AnaSayfa.DataGridView2.Rows(j).Cells(23).Tag <> "" Then

                DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(22).Tag = AnaSayfa.DataGridView2.Rows(j).Cells(23).Tag
                CompareTagRegister(122)

            End If

            If AnaSayfa.DataGridView2.Rows(j).Cells(29).Tag <> "" Then

                DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(28).Tag = AnaSayfa.DataGridView2.Rows(j).Cells(29).Tag
                CompareTagRegister(128)

            End If

            If AnaSayfa.DataGridView2.Rows(j).Cells(30).Tag <> "" Then

                DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(29).Tag = AnaSayfa.DataGridView2.Rows(j).Cells(30).Tag
                CompareTagRegister(129)

            End If

            If AnaSayfa.DataGridView2.Rows(j).Cells(31).Tag <> "" Then

                DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(30).Tag = AnaSayfa.DataGridView2.Rows(j).Cells(31).Tag
                CompareTagRegister(130)

            End If

            DataGridView1.Item(0, DataGridView1.RowCount - 1).Style.Font = AnaSayfa.DataGridView2.Item(1, j).Style.Font
            DataGridView1.Item(0, DataGridView1.RowCount - 1).Style.ForeColor = AnaSayfa.DataGridView2.Item(1, j).Style.ForeColor
            DataGridView1.Item(1, DataGridView1.RowCount - 1).Style.ForeColor = AnaSayfa.DataGridView2.Item(2, j).Style.ForeColor
            DataGridView1.Item(0, DataGridView1.RowCount - 1).Style.BackColor = AnaSayfa.DataGridView2.Item(1, j).Style.BackColor
            DataGridView1.Item(1, DataGridView1.RowCount - 1).Style.BackColor = AnaSayfa.DataGridView2.Item(2, j).Style.BackColor
        Next

        ' Both arrays get one slot per object row of this screen.
        ReDim DissableGrfIndex(0 To DataGridView1.RowCount - 1)

        ReDim AnaObjeYok(0 To DataGridView1.RowCount - 1)

        ' First pass: each row index is placed in obje_satır for obje_yap. TabPag rows are not
        ' passed to it, and a False result shows the object name followed by Wrong Object!.
        For j = 0 To DataGridView1.RowCount - 1
            obje_satır = j
            If DataGridView1.Rows(obje_satır).Cells(0).Value.ToString.StartsWith("TabPag") Then
            ElseIf obje_yap = False Then
                Dim ObjeNameTemp As String = DataGridView1.Rows(obje_satır).Cells(0).Value & " Wrong Object!"
                Panelim.Visible = True
                MsgBox(ObjeNameTemp)
            End If
        Next

        ' Up to 11 retry passes run over the rows listed in AnaObjeYok. Each pass reads the count
        ' left by the previous one and resets AnaObjeCnt to 0, so only rows recorded again during
        ' this pass are retried next. Passes 1 to 10 stop early once a pass leaves the count at 0;
        ' after pass 11 the loop ends whatever is left.
        For k = 1 To 11
            Dim LastCount As Integer = AnaObjeCnt
            AnaObjeCnt = 0
            For j = 0 To LastCount - 1
                obje_satır = AnaObjeYok(j)
                If DataGridView1.Rows(obje_satır).Cells(0).Value.ToString.StartsWith("TabPag") Then
                ElseIf obje_yap = False Then
                    Dim ObjeNameTemp As String = DataGridView1.Rows(obje_satır).Cells(0).Value & " Wrong Object!"
                    Panelim.Visible = True
                    MsgBox(ObjeNameTemp)
                End If
            Next

            If k < 11 Then
                If AnaObjeCnt <= 0 Then
                    Exit For
                End If
            End If
        Next k

' Reached after building, or directly when the screen has no object rows.
outaslani:
        AnaSayfa.ScreenName = MyBase.Text
        ' ToolStripStatusLabel7 is only shown on the first opening and only if EnbRedCheckBox is
        ' checked; nothing here hides it.
        If ilk Then
            If ControlPanel.EnbRedCheckBox.Checked = True Then
                ToolStripStatusLabel7.Visible = True
            End If
        End If
        ' refresh_sub_ilk runs after all objects exist and before RuntimeAçık is set.
        refresh_sub_ilk()
        RuntimeAçık = True


        ' Cell 11 holds a script that runs once when the screen opens, unless it is NotSet.
        If AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(11).Value <> "NotSet" Then
            script_run(AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(11).Value)
        End If

        ToolStripStatusLabel3.Text = "User Name: " & AnaSayfa.account_name

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Raised after every object is built, so these controls end up above the others, with
        ' later list entries in front of earlier ones.
        For j = 0 To invisibleObje.Count - 1
            invisibleObje.Item(j).BringToFront()
        Next

        Panelim.Visible = True
        Panelim.AutoScroll = True
        StatusStrip1.SendToBack()
        PanelimOrgSize.Width = -1 'Obje ayarlamasında gerekli.
        zmOran = 1

        ' The 50 ms refresh timer starts only once all setup is done.
        RefreshTimer.Enabled = True

        Exit Sub

' Error path: it shows whatever was built, reports the error text and still starts the refresh
' timer. AutoScroll and RuntimeAçık are not set here.
L7:     Panelim.Visible = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        PanelimOrgSize.Width = -1 'Obje ayarlamasında gerekli.
        StatusStrip1.SendToBack()

        MsgBox(Err.Description)
        zmOran = 1

        RefreshTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Adds one refresh entry for the last row of DataGridView1. ObjeCell minus 100 gives the local
    ''' column, so 128 gives column 28. It returns early unless that cell's Tag starts with Tag and
    ''' Chr(2) and its value is not -1. The second Chr(2)-separated part is looked up in
    ''' Tag_Creator.TagTableTagName. If found, text such as 4/-1/128\ for row 4 is appended to that
    ''' tag's row in the column sayfa_ac inserted at me_remote_screen_no, so one tag can collect
    ''' entries from many objects.
    ''' </summary>
    Private Sub CompareTagRegister(ByVal ObjeCell As Integer)
        On Error Resume Next
        If DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(ObjeCell - 100).Tag.ToString.StartsWith("Tag" & Chr(2)) = False Then Exit Sub
        If DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(ObjeCell - 100).Value = -1 Then Exit Sub

        Dim TagTemp() As String = Split(DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(ObjeCell - 100).Tag, Chr(2))
        Dim A As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TagTemp(1))
        If A = -1 Then Exit Sub
        With Tag_Creator.DataGridView1.Rows(A).Cells(me_remote_screen_no)
            .Value = .Value & (CStr(DataGridView1.RowCount - 1) & "/-1/" & ObjeCell & "\")
        End With


    End Sub

End Class
