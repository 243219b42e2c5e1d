' Runs the client side of a runtime screen form. Clicking empty space ends editing of the active
' object: its background colour is restored from grid styles according to its tag value, and focus
' moves to ffultekk. On load the form caches the shared forms, opens the page and may start the
' web timer. Tooltips are rebuilt from grid rows, tag timestamps and recorded click times.
' obje_MouseMove raises MouseMoved, and ToolTip1_Popup consumes it, so tooltip text is built once
' per move.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The popup uses this list's IndexOf result directly as a DataGridView1 row index, so list
    ''' positions must match grid rows.
    ''' </summary>
    Dim ObjeNameList As ArrayList
    Dim MouseMoved As Boolean
    Dim LastMovedObjectName As Object

    Friend WithEvents WebControlTimer As System.Windows.Forms.Timer


    ''' <summary>
    ''' Restores the active object's colour. If the row's tag link is -1 the colour is white.
    ''' Otherwise column 1's style is used when the linked tag's value is 0, and column 0's style
    ''' for any other value. Any error jumps straight to the cleanup at Bitis.
    ''' </summary>
    Sub Boş_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo Bitis
        If aktif_obje = "" Then GoTo Bitis
        Dim index As Integer
        Dim value_nosu As Integer
        ' ValueBlok stays True while the colour is restored and is reset at Bitis on every path.
        ValueBlok = True
        obje_sec(aktif_obje)

        ' A read-only object only loses its active status; its colour is left unchanged.
        If obje.ReadOnly = True Then aktif_obje = "" : GoTo Bitis
        ' Names starting with "TS" are looked up in TSDatagrid, which keeps its tag link in column
        ' 24. All other objects use DataGridView1, which keeps it in column 30.
        If obje.name.ToString.StartsWith("TS") Then
            index = TS_obje_satır_bul(obje.name)
            If TSDatagrid.Rows(index).Cells(24).Value <> -1 Then
                value_nosu = TSDatagrid.Rows(index).Cells(24).Value
                ' Val maps "0", "" and non-numeric text to 0, so these pick column 1's colour,
                ' while "1" picks column 0's.
                If Val(Tag_Creator.DataGridView1.Rows(value_nosu).Cells(3).Value) = 0 Then
                    obje.BackColor = TSDatagrid.Item(1, index).Style.BackColor
                Else
                    obje.BackColor = TSDatagrid.Item(0, index).Style.BackColor
                End If
            Else
                obje.BackColor = Color.White
            End If
            aktif_obje = "" : GoTo Bitis
        End If

        index = obje_satır_bul(obje.name)
        If DataGridView1.Rows(index).Cells(30).Value <> -1 Then
            value_nosu = DataGridView1.Rows(index).Cells(30).Value
            If Val(Tag_Creator.DataGridView1.Rows(value_nosu).Cells(3).Value) = 0 Then
                obje.BackColor = DataGridView1.Item(1, index).Style.BackColor
            Else
                obje.BackColor = DataGridView1.Item(0, index).Style.BackColor
            End If
        Else
            obje.BackColor = Color.White
        End If
        aktif_obje = ""
Bitis:
        ' Resume Next lets cleanup continue even if a step fails, so ValueBlok is never left True.
        On Error Resume Next
        ValueBlok = False
        ffultekk.Select()
        ffultekk.Text = ""
        obje = ffultekk
        ' A click on the panel stores its position in scrolled content coordinates. For example, a
        ' click at Y=40 with the vertical scroll at 200 stores 240. e is read late-bound for X and
        ' Y.
        If sender.GetType.ToString = "DralaLio.RuntimeScreen_Client+WheelessPanel" Then
            Dim xx As Object = e
            If Panelim.VerticalScroll.Visible = True Then OldMousePositions.Y = xx.Y + Panelim.VerticalScroll.Value Else OldMousePositions.Y = xx.Y
            If Panelim.HorizontalScroll.Visible = True Then OldMousePositions.X = xx.X + Panelim.HorizontalScroll.Value Else OldMousePositions.X = xx.X
        End If
    End Sub
    Private Sub RuntimeScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Tag is set to "" when unset, so the later "Web" comparisons never meet Nothing.
        If Me.Tag = Nothing Then Me.Tag = ""
        ' Cross-thread control checks are switched off only in Web mode.
        If Me.Tag = "Web" Then Control.CheckForIllegalCrossThreadCalls = False
        Tag_Creator = My.Forms.Tag_Creator
        RuntimeScreen = My.Forms.RuntimeScreen
        AnaSayfa = My.Forms.AnaSayfa
        ControlPanel = My.Forms.ControlPanel

        ' WebActive is the numeric box value times 100, so 5 gives 500.
        If Me.Tag = "Web" Then WebActive = ControlPanel.NumericUpDown13.Value * 100
        me_remote_screen_no = RuntimeScreen.remote_screen_no
        screen_satır_no = RuntimeScreen.remote_screen_satır_no

        My.Forms.PrintPanel.Controls.Clear()

        old_time = Now
        ToolStripStatusLabel6.Visible = False
        Me.Visible = True
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        sayfa_ac(True)


        If Me.Tag = "Web" And ControlPanel.CheckBox15.Checked = False Then
            ' The web timer starts only in Web mode and only while CheckBox15 is unchecked.
            WebControlTimer.Enabled = True
        End If

    End Sub

    Private Sub obje_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        MouseMoved = True
        ' The sender is kept for the popup's UpDownEdit case, where the associated control has no
        ' name of its own.
        LastMovedObjectName = sender
    End Sub

    Private Sub obje_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' obje_satır_bul is called with the sender's name unless the sender is already obje, and
        ' then mimg is redrawn at the new size.
        If obje.Name <> sender.Name Then obje_satır_bul(sender.Name)
        sender.mimg = Drawing_yap(sender.Width, sender.Height)
    End Sub

    ''' <summary>
    ''' The tooltip text is built from column 18, then tag timestamps, then click time. It is
    ''' rebuilt only when the mouse has moved since the last popup.
    ''' </summary>
    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs)
        If MouseMoved = True Then
            On Error Resume Next
            MouseMoved = False
            Dim st = e.AssociatedControl.Name
            If st <> "" Then
                Dim index As Integer
                index = ObjeNameList.IndexOf(st)
                If index > -1 Then
                    ' Chart tag names come from columns 20 and 23, split on Chr(2), and each is
                    ' resolved to its index in TagTableTagName. "LastValue" entries in column 23
                    ' are skipped. Unknown names give -1, which GetTimeStamp then skips.
                    If st.StartsWith("Chart_") Then
                        Dim trend_list As ArrayList
                        Dim seperator As String = Chr(2)
                        Dim spa = Split(DataGridView1.Rows(index).Cells(20).Value, seperator)
                        trend_list = New ArrayList
                        For printcount As Integer = 0 To spa.Length - 1
                            If spa(printcount) <> "" Then trend_list.Add(Array.IndexOf(Tag_Creator.TagTableTagName, (spa(printcount))))
                        Next

                        spa = Split(DataGridView1.Rows(index).Cells(23).Value, seperator)
                        For printcount As Integer = 0 To spa.Length - 1
                            If spa(printcount) <> "" And spa(printcount) <> "LastValue" Then trend_list.Add(Array.IndexOf(Tag_Creator.TagTableTagName, spa(printcount)))
                        Next
                        Dim new_string_array(trend_list.Count - 1) As String

                        For printcount As Integer = 0 To trend_list.Count - 1
                            new_string_array(printcount) = trend_list.Item(printcount)
                        Next

                        ToolTip1.SetToolTip(e.AssociatedControl, DataGridView1.Rows(index).Cells(18).Value.ToString & GetTimeStamp(new_string_array) & GetClickTime(st))
                    Else
                        ' Buttons, pictures and drawings show only the description and click time,
                        ' with no tag timestamps.
                        If st.StartsWith("Button_") Or st.StartsWith("Pictur") Or st.StartsWith("Drawin") Then
                            ToolTip1.SetToolTip(e.AssociatedControl, DataGridView1.Rows(index).Cells(18).Value.ToString & GetClickTime(st))
                        Else
                            ToolTip1.SetToolTip(e.AssociatedControl, DataGridView1.Rows(index).Cells(18).Value.ToString & GetTimeStamp((Split(DataGridView1.Rows(index).Cells(20).Value, Chr(2)))) & GetClickTime(st))
                        End If
                    End If

                End If
            Else
                ' A nameless UpDownEdit makes the tooltip go to the last moved object instead.
                If e.AssociatedControl.GetType.Name.ToString = "UpDownEdit" Then
                    Dim index2 As Integer
                    index2 = ObjeNameList.IndexOf(LastMovedObjectName.Name)
                    If index2 > -1 Then ToolTip1.SetToolTip(LastMovedObjectName, DataGridView1.Rows(index2).Cells(18).Value.ToString & GetTimeStamp((Split(DataGridView1.Rows(index2).Cells(20).Value, Chr(2)))))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds one line for each numeric entry that lies between 0 and the Tag_Creator row count minus
    ''' 1. The tag name is omitted only when the array has one entry. With {"3","x","7"} the length
    ''' is 3, so rows 3 and 7 both get name-prefixed lines. If no entry qualifies, the result stays
    ''' Nothing.
    ''' </summary>
    Public Function GetTimeStamp(ByVal str_sp() As String)
        For printcount As Integer = 0 To str_sp.Length - 1
            If IsNumeric(str_sp(printcount)) Then
                If str_sp(printcount) < Tag_Creator.DataGridView1.RowCount Then
                    If str_sp(printcount) > -1 Then
                        Dim tag_name = Tag_Creator.DataGridView1.Rows(str_sp(printcount)).Cells(1).Value.ToString
                        If str_sp.Length = 1 Then
                            GetTimeStamp = GetTimeStamp & vbCrLf & "Read:" & Tag_Creator.RWTagValue.TimeStampFromIndex(str_sp(printcount), tag_name) & " Change:" & Tag_Creator.TagTableTimeStamp(str_sp(printcount))
                        Else
                            GetTimeStamp = GetTimeStamp & vbCrLf & tag_name & " Read:" & Tag_Creator.RWTagValue.TimeStampFromIndex(str_sp(printcount), tag_name) & " Change:" & Tag_Creator.TagTableTimeStamp(str_sp(printcount))
                        End If
                    End If
                End If
            End If
        Next
    End Function
    Public Function GetClickTime(ByVal NesneAd As String)
        ' The key is the form Text plus "/" plus the object name, for example "Main/Button_1".
        ' ScreenObjectClickDt holds its time at the same index.
        Dim ix = RuntimeScreen.ScreenObjectClickName.IndexOf(Text & "/" & NesneAd)
        If ix > -1 Then
            Return Chr(13) & Chr(10) & "Click:" & RuntimeScreen.ScreenObjectClickDt.Item(ix)
        Else
            Return ""
        End If
    End Function
End Class
