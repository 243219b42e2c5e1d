' Screen and editor management for the main MDI form. Menu handlers open the tag, script, alarm
' and control-panel child forms, mostly after checking that the project has a file name and, for
' some, that SQL_Connection succeeds. Screens are rows of DataGridView1, with column 0 holding a
' generated key and column 1 the display name. NewScreen adds rows, and DeleteScreen removes a row
' along with the DataGridView2 and TSDatagrid rows that share its key. The shared screen_sec_blok
' flag is raised whenever code edits the OpenScreenSeç combo, so its selection handler stays
' quiet. cymetecRev turns "¤" into Chr(2) in project files, and Chr(2) is the separator
' screen_crossreferance splits action strings on.
Imports DralaLio.ProjectClass
Imports System.IO
Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns three decimal byte values joined by dots, with red taken from the highest hex pair
    ''' of the six-digit form. Values above &amp;HFFFFFF give more than six hex digits, and only the
    ''' first six are read: &amp;H1FF8000 reads "1F", "F8" and "00" and gives "31.248.0".
    ''' </summary>
    Function ConvertToRbg(ByVal value As Integer)
        Dim sB As String 'Blue
        Dim sG As String 'Green
        Dim sR As String 'Red
        Dim sHexColor As String

        ' Hex drops leading zeros, so it is padded to six digits before the pairs are read from the
        ' left. For example &HFF8000 gives "FF8000" and returns "255.128.0", while &H8000 gives
        ' "008000" and returns "0.128.0".
        sHexColor = Hex(value).PadLeft(6, "0"c)
        sHexColor = Replace(sHexColor, "#", "")
        ' Val on an "&H"-prefixed pair yields its decimal value, which is stored in the String
        ' variable and joined below.
        sR = Val("&H" & Mid(sHexColor, 1, 2))
        sG = Val("&H" & Mid(sHexColor, 3, 2))
        sB = Val("&H" & Mid(sHexColor, 5, 2))

        Return sR & "." & sG & "." & sB

    End Function

    ''' <summary>
    ''' Rewrites, in place, the files directly in project_folder (not subfolders) whose names end in
    ''' one of the three-letter endings below, turning every "¤" into Chr(2). Files without any "¤"
    ''' are left untouched.
    ''' </summary>
    Sub cymetecRev(ByVal project_folder As String)

        Dim A As New ArrayList
        A.Add("syf")
        A.Add("tso")
        A.Add("hbr")
        A.Add("ctr")
        A.Add("net")
        A.Add("msg")
        A.Add("ctg")
        A.Add("rcp")
        A.Add("dat")
        A.Add("ptm")
        A.Add("rpt")
        A.Add("pob")
        A.Add("brd")
        A.Add("alr")
        A.Add("xml")
        A.Add("qfc")
        A.Add("sfl")

        For Each q As String In IO.Directory.GetFiles(project_folder)
            Dim uzanti As String

            ' Mid is one-based, so starting at Length - 2 takes the last three characters: "a.syf"
            ' has length 5, and Mid from 3 gives "syf". No dot is checked, so a name ending
            ' "datasyf" also matches.
            uzanti = Mid(q.ToLower, q.Length - 2, 3)
            If A.IndexOf(uzanti) = -1 Then
                Continue For
            End If


            FileOpen(1, q, OpenMode.Input)
            Dim cache As New ArrayList
            Dim cntr As Boolean = False
            While Not EOF(1)
                Dim line As String = LineInput(1).ToString
                ' InStr returns 0 when the character is absent, and comparing with Nothing
                ' compares with 0. So cntr becomes True on any line containing "¤", using text
                ' comparison.
                If InStr(line, "¤", CompareMethod.Text) <> Nothing Then cntr = True
                cache.Add(line)
            End While
            ' The whole file is held in cache, and file number 1 is closed before the same number
            ' is reopened for writing.
            FileClose(1)
            If cntr = True Then
                ' Deleting first and then opening in Output mode recreates the file; PrintLine
                ' writes each cached line back with a line ending.
                IO.File.Delete(q)
                FileOpen(1, q, OpenMode.Output)
                For i As Integer = 0 To cache.Count - 1
                    Dim yazilacak As String = ""
                    For ii As Integer = 1 To cache(i).ToString.Length
                        If Mid(cache(i).ToString, ii, 1) = "¤" Then
                            yazilacak = yazilacak + Chr(2)
                        Else
                            yazilacak = yazilacak + Mid(cache(i).ToString, ii, 1)
                        End If
                    Next
                    PrintLine(1, yazilacak)
                Next
                FileClose(1)
            End If

        Next

    End Sub

    Private Sub TagCreatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagCreatorToolStripMenuItem.Click
        last_mode_runtime = False
        ' No editor opens until OpenFileDialog1 holds a file name, as the message asks for a saved
        ' project.
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Return
        End If
        ' Without a database connection, the Control Panel is opened on its tab index 1 instead,
        ' by clicking its menu item.
        If SQL_Connection() = False Then
            ControlPanel.TabControl1.SelectedIndex = 1
            ControlPanelToolStripMenuItem.PerformClick()
            Return
        End If
        Cursor.Current = Cursors.AppStarting

        Connection_Off.Visible = True
        Connection_Off.Enabled = True
        Connection_On.Enabled = True

        ' Tag_Creator is the default form instance, so OPC_Grid_getir and grid_ac_kp run on the
        ' same window on every click.
        Tag_Creator.OPC_Grid_getir()
        kayıt_profil = True
        Tag_Creator.MdiParent = Me
        Tag_Creator.Show()
        ' A default Point is (0,0), which puts the child at the top-left of the MDI client area;
        ' the other openers use the same pattern.
        Dim LtInMdi As System.Drawing.Point
        Tag_Creator.Location = LtInMdi
        Tag_Creator.BringToFront()
        Tag_Creator.grid_ac_kp(True)
        Cursor.Current = Cursors.Default()
    End Sub

    Private Sub ScriptWriterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriptWriterToolStripMenuItem.Click
        last_mode_runtime = False
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Return
        End If
        Cursor.Current = Cursors.AppStarting
        kayıt_profil = True
        ' Unlike the other editors, a new ScriptWriter is created on each click, so several can be
        ' open at once; ScriptWriterClose works through them.
        Dim sw As New ScriptWriter
        sw.MdiParent = Me
        sw.StartTip = 0
        sw.Show()
        Dim LtInMdi As System.Drawing.Point
        sw.Location = LtInMdi
        sw.BringToFront()
        Cursor.Current = Cursors.Default()

    End Sub

    ''' <summary>
    ''' Closes MDI children named "ScriptWriter" in turn and returns False at the first one still
    ''' visible after Close, meaning its close did not complete. Returns True when none stays
    ''' visible; the untyped result holds a Boolean.
    ''' </summary>
    Friend Function ScriptWriterClose()
        For Each f In MdiChildren
            If f.Name = "ScriptWriter" Then
                f.Close()
                If f.Visible = True Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function


    Private Sub AlarmsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlarmsToolStripMenuItem.Click
        last_mode_runtime = False
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Return
        End If
        Cursor.Current = Cursors.AppStarting

        kayıt_profil = True


        ' The tag list is refreshed through its button before the form is shown.
        Alarm.RefreshTagList.PerformClick()
        Alarm.MdiParent = Me
        Alarm.Show()
        Dim LtInMdi As System.Drawing.Point
        Alarm.Location = LtInMdi
        Alarm.BringToFront()
        Cursor.Current = Cursors.Default()
    End Sub

    Private Sub ControlPanelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlPanelToolStripMenuItem.Click
        last_mode_runtime = False

        ' When olsunac is True, the saved-project check is skipped. No SQL check is made here.
        If olsunac = False Then
            If OpenFileDialog1.FileName = "" Then
                MsgBox("First of all Project Saved!")
                Return
            End If
        End If

        Cursor.Current = Cursors.AppStarting
        ' Its tables and fields are loaded before the form is shown.
        ControlPanel.sql_table_getir(False)
        ControlPanel.doldur(True)
        kayıt_profil = True

        ControlPanel.MdiParent = Me
        ' A failure in Show is only reported; the form is still made visible and positioned
        ' afterwards.
        Try
            ControlPanel.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ControlPanel.Visible = True
        Dim LtInMdi As System.Drawing.Point
        ControlPanel.Location = LtInMdi
        ControlPanel.BringToFront()
        Cursor.Current = Cursors.Default()
    End Sub


    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' ShowDialog blocks until the Login form closes.
        Login.ShowDialog()
    End Sub

    Private Sub NewScreenSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewScreenSec.Click
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Return
        End If
        If SQL_Connection() = False Then
            ControlPanel.TabControl1.SelectedIndex = 1
            ControlPanelToolStripMenuItem.PerformClick()
            Return
        End If
        ' The designer is closed before the new row is added, then shown for that row.
        If Screen.Visible = True Then

            Screen.Close()
        End If
        NewScreen("")
        ' NewScreen appends its row last, so RowCount - 1 is the new screen's row index handed to
        ' the designer.
        Screen.screen_satır_no = DataGridView1.RowCount - 1
        Screen.Show()
    End Sub

    ''' <summary>
    ''' Appends a screen row with the first free key of Screen_1, Screen_2 and so on, copying
    ''' defaults from the Screen form's current size, position, back colour and border style. A
    ''' non-empty name becomes the display name in column 1; otherwise the key is used.
    ''' </summary>
    Friend Sub NewScreen(ByVal name As String)
        Dim tmp As Integer
        Dim prefix As String = "Screen_"
' tmp starts at 0 and is not reset by the jump, so each hit on an existing key tries the next
' number and rescans all rows. With Screen_1 and Screen_3 present, tmp 1 hits, tmp 2 is free, and
' the result is "Screen_2".
PortControl:
        tmp = tmp + 1
        Dim newName As String = prefix & tmp
        Dim i As Integer = 0
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(0).Value = newName Then GoTo PortControl
        Next

        DataGridView1.Rows.Add()
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = newName
        If name = "" Then
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = newName
        Else
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = name
        End If
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = Screen.Height
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = Screen.Width
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = Screen.Location.X
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = Screen.Location.Y
        ' The back colour is kept as the style of the key cell, not as a cell value.
        DataGridView1.Item(0, DataGridView1.RowCount - 1).Style.BackColor = Screen.BackColor
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = Screen.FormBorderStyle
        ' Column 9 gets the new row's own index.
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = (DataGridView1.RowCount - 1)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = ImageLayout.Tile
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(11).Value = "NotSet"
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(12).Value = "NotSet"
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(13).Value = "NotSet"
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(14).Value = 1000
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(15).Value = 100
        kayıt_profil = True
        ' ControlPanel.doldur(True) runs after each change to the screen grid here, as in
        ' DeleteScreen.
        ControlPanel.doldur(True)
    End Sub


    ''' <summary>
    ''' Deletes the screen shown as name (column 1) after a confirmation: its row, its objects
    ''' (DataGridView2) and tool-strip items (TSDatagrid), both keyed by the screen's column 0.
    ''' </summary>
    Friend Function DeleteScreen(ByVal name As String) As Boolean
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(1).Value = name Then Exit For
        Next
        ' When no name matches, the For loop ends with i one past the last index (i = 3 with three
        ' rows), so nothing is deleted.
        If i > DataGridView1.RowCount - 1 Then Return False
        If MsgBox("Are you sure delete " & name & " screen?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Return False
        Dim anahtar As String = DataGridView1.Rows(i).Cells(0).Value
        ' Both child grids are walked from the last row down, so RemoveAt does not shift rows that
        ' are still to be checked.
        For j As Integer = DataGridView2.RowCount - 1 To 0 Step -1
            If DataGridView2.Rows(j).Cells(0).Value = anahtar Then DataGridView2.Rows.RemoveAt(j)
        Next
        For j As Integer = TSDatagrid.RowCount - 1 To 0 Step -1
            If TSDatagrid.Rows(j).Cells(0).Value = anahtar Then TSDatagrid.Rows.RemoveAt(j)
        Next
        DataGridView1.Rows.RemoveAt(i)
        ' The combo is edited under screen_sec_blok, so removing the item and clearing the text do
        ' not run OpenScreenSeç_SelectedIndexChanged.
        screen_sec_blok = True
        OpenScreenSeç.Items.Remove(name)
        OpenScreenSeç.Text = ""
        screen_sec_blok = False
        kayıt_profil = True
        ControlPanel.doldur(True)
        Return True
    End Function

    Private Sub DeleteScreenSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteScreenSeç.Click
        ' The designer is closed first, and the result of DeleteScreen is ignored, so a declined
        ' or unknown name still leaves the designer closed.
        If Screen.Visible = True Then Screen.Close()
        DeleteScreen(OpenScreenSeç.Text)
    End Sub

    Private Sub OpenScreenSeç_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenScreenSeç.SelectedIndexChanged
        ' Returns while the combo is being filled or edited by code.
        If screen_sec_blok = True Then Return
        If OpenFileDialog1.FileName = "" Then
            MsgBox("First of all Project Saved!")
            Return
        End If
        If SQL_Connection() = False Then
            ControlPanel.TabControl1.SelectedIndex = 1
            ControlPanelToolStripMenuItem.PerformClick()
            Return
        End If
        If Screen.Visible = True Then Screen.Close()
        ' Copy, cut, delete and open are enabled only once a screen is picked; opening the
        ' drop-down disables them again.
        CopyScreenSeç.Enabled = True
        CutScreenSeç.Enabled = True
        DeleteScreenSeç.Enabled = True
        OpenScreenAç.Enabled = True
        screen_crossreferance(OpenScreenSeç.SelectedItem)
    End Sub


    Private Sub OpenScreenAç_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenScreenAç.Click
        last_mode_runtime = False
        If screen_sec_blok = True Then Return
        ' With On Error Resume Next, any error in this handler is skipped and the next statement
        ' runs.
        On Error Resume Next
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            ' The jump leaves i at the matching row, which becomes the row the designer opens.
            If DataGridView1.Rows(i).Cells(1).Value = OpenScreenSeç.Text Then GoTo ekle
        Next
        ' With no list item selected, the handler returns silently; only a selected name missing
        ' from the grid shows the message.
        If OpenScreenSeç.SelectedIndex < 0 Then Return
        MsgBox("Screen Cannot found!")
        Exit Sub
ekle:
        ' The screen is shown only when ScreenDesigner.ThisScreenIsOpen returns True for this
        ' name.
        If ScreenDesigner.ThisScreenIsOpen(OpenScreenSeç.Text) = True Then
            Screen.screen_satır_no = i
            kayıt_profil = True
            Screen.Show()
        Else
            MsgBox("This screen open in multiple screen designer.")
        End If
    End Sub

    Private Sub MultipleScreenDesignerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultipleScreenDesignerToolStripMenuItem.Click
        On Error Resume Next
        last_mode_runtime = False
        If screen_sec_blok = True Then Return
        If ScreenDesigner.Visible = True Then
            ScreenDesigner.BringToFront()
        Else
            ' BlokValueChange is True only while this first Show runs and is cleared right after;
            ' an already visible designer is just brought forward.
            ScreenDesigner.BlokValueChange = True
            ScreenDesigner.Show()
            ScreenDesigner.BlokValueChange = False
        End If
    End Sub


    Private Sub ToolStripDropDownButton2_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton2.DropDownOpening
        ' Rebuilds the screen list from column 1 each time the drop-down opens, under
        ' screen_sec_blok so adding items does not open a screen.
        screen_sec_blok = True
        OpenScreenSeç.Items.Clear()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            OpenScreenSeç.Items.Add(DataGridView1.Rows(i).Cells(1).Value)
        Next
        screen_sec_blok = False
        CopyScreenSeç.Enabled = False
        CutScreenSeç.Enabled = False
        DeleteScreenSeç.Enabled = False
        OpenScreenAç.Enabled = False
        ' The cross-reference list holds a placeholder until a screen is picked.
        ScreenCrossReferance.Items.Clear()
        ScreenCrossReferance.Text = ""
        ScreenCrossReferance.Items.Add("Screen Not Selected.")
    End Sub

    Private Sub ToolStripDropDownButton2_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton2.EnabledChanged
        ' The five editor menu items follow the screen drop-down's enabled state.
        TagCreatorToolStripMenuItem.Enabled = ToolStripDropDownButton2.Enabled
        ScriptWriterToolStripMenuItem.Enabled = ToolStripDropDownButton2.Enabled
        AlarmsToolStripMenuItem.Enabled = ToolStripDropDownButton2.Enabled
        ControlPanelToolStripMenuItem.Enabled = ToolStripDropDownButton2.Enabled
        MultipleScreenDesignerToolStripMenuItem.Enabled = ToolStripDropDownButton2.Enabled
    End Sub

    ''' <summary>
    ''' Fills ScreenCrossReferance with the places that refer to ScreenName: the Control Panel
    ''' start-up combo, the web server grid, and OpenScreen actions in the object, tool-strip,
    ''' schedule and alarm grids.
    ''' </summary>
    Friend Sub screen_crossreferance(ByVal ScreenName As String)
        ScreenCrossReferance.Items.Clear()
        ScreenCrossReferance.Text = ""
        ' This local Screen hides the Screen form inside the method, so Screen here is the name
        ' string.
        Dim Screen As String = ScreenName
        Dim i, j As Integer
        Dim SubScreenItem As String
        If ControlPanel.ComboBox7.SelectedItem = Screen Then ScreenCrossReferance.Items.Add("Control Panel / Start Up Screen")
        For i = 0 To ControlPanel.DataGridView9.RowCount - 1
            If Screen = ControlPanel.DataGridView9.Rows(i).Cells(0).Value Then ScreenCrossReferance.Items.Add("Control Panel / Web Server")
        Next
        Dim b() As String, c() As String

        For i = 0 To DataGridView2.RowCount - 1
            ' Each action piece is split on "/" into a command and a target. The loop ends at
            ' Length - 2, so the piece after the last Chr(2) is never checked:
            ' "OpenScreen/Screen_2\Dialog" & Chr(2) splits into that entry plus an empty piece,
            ' and only index 0 is examined.
            b = Split(DataGridView2.Rows(i).Cells(20).Value, Chr(2))
            For j = 0 To b.Length - 2
                c = Split(b(j), "/")
                If c(0) = "OpenScreen" Then
                    ' A target matches the plain name or the name with "\NewWindow", "\Dialog" or
                    ' "\Existing" appended; any other suffix is not counted.
                    If c(1) = Screen Or c(1) = Screen & "\NewWindow" Or c(1) = Screen & "\Dialog" Or c(1) = Screen & "\Existing" Then
                        ' Object entries are labelled with their screen key from column 0 and with
                        ' column 1.
                        SubScreenItem = DataGridView2.Rows(i).Cells(0).Value & " / " & DataGridView2.Rows(i).Cells(1).Value
                        ScreenCrossReferance.Items.Add(SubScreenItem)
                    End If
                End If
            Next
        Next

        For i = 0 To TSDatagrid.RowCount - 1
            ' Tool-strip rows keep their actions in column 29 and are labelled from columns 0, 20
            ' and 1.
            b = Split(TSDatagrid.Rows(i).Cells(29).Value, Chr(2))
            For j = 0 To b.Length - 2
                c = Split(b(j), "/")
                If c(0) = "OpenScreen" Then
                    If c(1) = Screen Or c(1) = Screen & "\NewWindow" Or c(1) = Screen & "\Dialog" Or c(1) = Screen & "\Existing" Then
                        SubScreenItem = TSDatagrid.Rows(i).Cells(0).Value & " / " & TSDatagrid.Rows(i).Cells(20).Value & " / " & TSDatagrid.Rows(i).Cells(1).Value
                        ScreenCrossReferance.Items.Add(SubScreenItem)
                    End If
                End If
            Next
        Next

        ' The last schedule row is not scanned, and actions are read from the Tag of column 4
        ' rather than its value. Labels use the zero-based row index.
        For i = 0 To ControlPanel.ScheduleGrid.RowCount - 2
            If ControlPanel.ScheduleGrid.Rows(i).Cells(4).Tag <> "" Then
                b = Split(ControlPanel.ScheduleGrid.Rows(i).Cells(4).Tag, Chr(2))
                For j = 0 To b.Length - 2
                    c = Split(b(j), "/")
                    If c(0) = "OpenScreen" Then
                        If c(1) = Screen Or c(1) = Screen & "\NewWindow" Or c(1) = Screen & "\Dialog" Or c(1) = Screen & "\Existing" Then
                            SubScreenItem = "Schedule / " & "Line " & i
                            ScreenCrossReferance.Items.Add(SubScreenItem)
                        End If
                    End If
                Next

            End If

        Next

        ' Alarm rows are checked in columns 10 and 12 with the same label, so a row that refers to
        ' the screen in both is listed twice.
        For i = 0 To Alarm.AlarmGrid.RowCount - 1
            If Alarm.AlarmGrid.Rows(i).Cells(10).Value <> "" Then
                b = Split(Alarm.AlarmGrid.Rows(i).Cells(10).Value, Chr(2))
                For j = 0 To b.Length - 2
                    c = Split(b(j), "/")
                    If c(0) = "OpenScreen" Then
                        If c(1) = Screen Or c(1) = Screen & "\NewWindow" Or c(1) = Screen & "\Dialog" Or c(1) = Screen & "\Existing" Then
                            SubScreenItem = "Alarm / Line " & i
                            ScreenCrossReferance.Items.Add(SubScreenItem)
                        End If
                    End If
                Next
            End If

            If Alarm.AlarmGrid.Rows(i).Cells(12).Value <> "" Then
                b = Split(Alarm.AlarmGrid.Rows(i).Cells(12).Value, Chr(2))
                For j = 0 To b.Length - 2
                    c = Split(b(j), "/")
                    If c(0) = "OpenScreen" Then
                        If c(1) = Screen Or c(1) = Screen & "\NewWindow" Or c(1) = Screen & "\Dialog" Or c(1) = Screen & "\Existing" Then
                            SubScreenItem = "Alarm / Line " & i
                            ScreenCrossReferance.Items.Add(SubScreenItem)
                        End If
                    End If
                Next
            End If

        Next


    End Sub



End Class
