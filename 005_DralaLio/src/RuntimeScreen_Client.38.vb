Imports System.ComponentModel

' Members the runtime pieces call and no piece held: object lookup and placement, tag
' registration, the view controls' handlers, web and report helpers.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Declare Function GetDesktopWindow Lib "user32" () As IntPtr
    Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As IntPtr) As Long

    Friend ChartZoom As New ChartZoom
    Friend ChartSeries As New ChartSeries
    Dim ChartSrvConnErr As New ArrayList
    Dim ChartSrvConnErrChartName As New ArrayList

    ''' <summary>Finds the screen object by name (also inside group boxes and tab pages) and makes it obje.</summary>
    Friend Function obje_sec(ByVal Name As String) As Boolean
        If Panelim Is Nothing Or Name = "" Then Return False
        Dim bulunan() As Control = Panelim.Controls.Find(Name, True)
        If bulunan.Length = 0 Then Return False
        obje = bulunan(0)
        Return True
    End Function

    ' Row of DataGridView1 that describes the object (the runtime's copy of the screen rows); it
    ' becomes obje_satır. A name not found gives RowCount, which the callers test for.
    Friend Function obje_satır_bul(ByVal Name As String) As Integer
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(0).Value = Name Then Exit For
        Next
        If i < DataGridView1.RowCount Then obje_satır = i
        Return i
    End Function

    Friend Function obje_satır_bul_2(ByVal Name As String) As Integer
        Return obje_satır_bul(Name)
    End Function

    ' Row of TSDatagrid for a tool-strip item; column 0 holds the item name (RowCount if none).
    Friend Function TS_obje_satır_bul(ByVal Name As String) As Integer
        Dim i As Integer
        For i = 0 To TSDatagrid.RowCount - 1
            If TSDatagrid.Rows(i).Cells(0).Value = Name Then Exit For
        Next
        Return i
    End Function

    ''' <summary>
    ''' Places the object built for row obje_satır: on the panel, or in the group box / tab page
    ''' named in cell 8. When that container is not built yet the row waits in AnaObjeYok for the
    ''' next pass of sayfa_ac.
    ''' </summary>
    Private Sub obje_add(ByVal Nesne As Control)
        Dim Ana As String = CStr(DataGridView1.Rows(obje_satır).Cells(8).Value)
        If Ana = "" Then
            Panelim.Controls.Add(Nesne)
        Else
            Dim bulunan() As Control = Panelim.Controls.Find(Ana, True)
            If bulunan.Length > 0 Then
                bulunan(0).Controls.Add(Nesne)
            Else
                AnaObjeYok(AnaObjeCnt) = obje_satır
                AnaObjeCnt += 1
            End If
        End If
        If Not ObjeNameList Is Nothing Then MyBase.Controls.SetChildIndex(Panelim, 0)
    End Sub

    ''' <summary>
    ''' Resolves a tag name to its row in Tag_Creator.DataGridView1 and registers
    ''' "objRow/tsRow/cell\" in this screen's RefreshList column, so val_geldi refreshes that cell
    ''' when the tag changes (not for ObjeCell -1). -1 when the tag does not exist.
    ''' </summary>
    Friend Function tag_satır_ilk(ByVal TagName As String, ByVal ObjeIndex As Integer, ByVal TsObjeIndex As Integer, ByVal ObjeCell As Integer) As Integer
        Dim a As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TagName)
        If a = -1 Then Return -1
        ' A function list's tags (grup_tag's ObjeCell -1) are only looked up: no cell shows them.
        If ObjeCell = -1 Then Return a
        With Tag_Creator.DataGridView1.Rows(a).Cells(me_remote_screen_no)
            .Value = .Value & (ObjeIndex & "/" & TsObjeIndex & "/" & ObjeCell & "\")
        End With
        Return a
    End Function

    ' Operator changes of value objects go to the tag bound in cell 20 and to the event log. A
    ' reversed scroll bar (cell 11 not 0) shows its tag as Maximum + Minimum - tag - LargeChange +
    ' 1, so it writes Maximum + Minimum - Value - LargeChange + 1, the tag that shows it where it is.
    Private Sub obje_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If ValueBlok Or obje_yap_blok Then Exit Sub
        Dim k As Integer = obje_satır_bul(sender.Name)
        If k >= DataGridView1.RowCount Then Exit Sub
        If DataGridView1.Rows(k).Cells(20).Value > -1 Then
            Dim deger As String = CStr(sender.Value)
            If TypeOf sender Is ScrollBar AndAlso DataGridView1.Rows(k).Cells(11).Value <> 0 Then deger = CStr(sender.Maximum + sender.Minimum - sender.Value - sender.LargeChange + 1)
            val_gir(DataGridView1.Rows(k).Cells(20).Value, deger, "")
            RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), deger)
        End If
    End Sub

    Private Sub Obje_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
        If e.Type = ScrollEventType.EndScroll Then obje_ValueChanged(sender, e)
    End Sub

    Private Sub obje_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If ValueBlok Or obje_yap_blok Then Exit Sub
        Dim k As Integer = obje_satır_bul(sender.Name)
        If k >= DataGridView1.RowCount Then Exit Sub
        If DataGridView1.Rows(k).Cells(20).Value > -1 Then
            val_gir(DataGridView1.Rows(k).Cells(20).Value, CStr(sender.SelectedIndex), "")
            RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), CStr(sender.SelectedIndex))
        End If
        If Not DataGridView1.Rows(k).Cells(19).Value Is Nothing Then UpDownSelect(sender, DataGridView1.Rows(k).Cells(19).Value, False)
    End Sub

    Private Sub obje_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If ValueBlok Or obje_yap_blok Then Exit Sub
        Dim k As Integer = obje_satır_bul(sender.Name)
        If k >= DataGridView1.RowCount Then Exit Sub
        If DataGridView1.Rows(k).Cells(20).Value > -1 Then
            val_gir(DataGridView1.Rows(k).Cells(20).Value, If(sender.Checked, "1", "0"), "")
            RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), If(sender.Checked, "1", "0"))
        End If
    End Sub

    ' Original place and size of each object, for the mouse-wheel zoom.
    Private Sub ZoomInfoStartUp(ByVal Nesne As Object)
        Dim z As New ZoomInfo
        z.Obje = Nesne
        z.Height = Nesne.Height
        z.Width = Nesne.Width
        z.Location = Nesne.Location
        z.Font = Nesne.Font.Size
        ZoomInfoArr.Add(z)
    End Sub

    ''' <summary>Zoom asked for by a script (ScadaScreen.Zoom): 1 = original size.</summary>
    Friend Sub ZoomWithCode(ByVal Oran As Single)
        On Error Resume Next
        For Each k As Control In Panelim.Controls
            k.Location = New Point(k.Location.X * Oran / zmOran, k.Location.Y * Oran / zmOran)
            k.Width = k.Width * Oran / zmOran
            k.Height = k.Height * Oran / zmOran
        Next
        zmOran = Oran
    End Sub

    ' A tab page of a TabControl: "name" (cell 9 holds the pages separated by Chr(2)).
    Private Sub tag_pages_yap(ByVal Tab As TabControl, ByVal Sayfa As String)
        Dim p As New TabPage(Sayfa)
        p.Name = Sayfa
        Tab.TabPages.Add(p)
    End Sub

    ''' <summary>
    ''' Cell 2 holds "ProgId&amp;Path&amp;TypeName" as ActiveXBrowser picked it (for a .NET
    ''' control: type full name, DLL, assembly). .NET controls are made by reflection; an
    ''' ActiveX/COM control fails here (no COM host) and the object is reported.
    ''' </summary>
    Private Function CreateActiveX() As Object
        Try
            Dim p() As String = Split(DataGridView1.Rows(obje_satır).Cells(2).Value, "&")
            If p.Length > 1 AndAlso IO.File.Exists(p(1)) Then
                Dim t As Type = Reflection.Assembly.LoadFrom(p(1)).GetType(p(0))
                If Not t Is Nothing Then Return Activator.CreateInstance(t)
            End If
            Return Activator.CreateInstance(Type.GetTypeFromProgID(p(0), True))
        Catch ex As Exception
            MsgBox(DataGridView1.Rows(obje_satır).Cells(0).Value & ": " & ex.Message)
            Return Nothing
        End Try
    End Function

    ' ---- View controls placed by obje_yap ----
    Friend Sub Alarm_Ack(ByVal sender As Object, ByVal AlrNo As ArrayList)
        Try
            Using cn As New SqlClient.SqlConnection(RuntimeScreen.SQL_Connection_Script)
                cn.Open()
                Dim nolar As New ArrayList
                If AlrNo Is Nothing Then nolar.Add(-1) Else nolar.AddRange(AlrNo)
                For Each no As Object In nolar
                    Dim co As New SqlClient.SqlCommand("UPDATE AlarmTable SET [Acknowledge]=@t, [AckUserName]=@u WHERE [Acknowledge] IS NULL" &
                                                       If(CInt(no) = -1, "", " AND [AlarmNo]=@n"), cn)
                    co.Parameters.AddWithValue("@t", Now)
                    co.Parameters.AddWithValue("@u", If(AnaSayfa.account_name, ""))
                    co.Parameters.AddWithValue("@n", CInt(no))
                    co.ExecuteNonQuery()
                    If ControlPanel.EnbRedCheckBox.Checked And Not sender Is Nothing Then Tag_Creator.RedValueYaz("Alarm", CInt(no), AnaSayfa.account_name)
                Next
            End Using
            RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Acknowledge", If(AlrNo Is Nothing, "All", Join(AlrNo.ToArray.Select(Function(x) CStr(x)).ToArray, ",")))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OpMsgForRedundant(ByVal sender As Object, ByVal Msg As String, ByVal AlarmNo As String, ByVal StartTime As Date)
        Tag_Creator.RedValueYaz("Event", 0, "AlarmView¶OperatorMessage¶" & AlarmNo & " " & StartTime & "¶" & Msg)
    End Sub

    ' Recipe view: loading writes each tag of the recipe; category and recipe are remembered per screen.
    Private Sub recipe_Loading(ByVal sender As Object, ByVal tag_name() As String, ByVal tag_value() As String)
        For i As Integer = 0 To tag_name.Length - 1
            Dim a As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, tag_name(i))
            If a > -1 Then val_gir(a, tag_value(i), "")
        Next
        RuntimeScreen.UserEvent(Me.Text, sender.Name, "Recipe Load", sender.Son_Kategori & "\" & sender.Son_Recete)
    End Sub

    Private Function ReceteSatir() As Integer
        For i As Integer = 0 To 1024
            If AnaSayfa.Recete_Array(i, 0) = "" Or AnaSayfa.Recete_Array(i, 0) = Me.Text Then
                AnaSayfa.Recete_Array(i, 0) = Me.Text
                Return i
            End If
        Next
        Return 1024
    End Function

    Private Sub recipe_Kategori(ByVal sender As Object, ByVal Kategori As String)
        AnaSayfa.Recete_Array(ReceteSatir, 1) = Kategori
    End Sub

    Private Sub recipe_Recipe(ByVal sender As Object, ByVal Recete As String)
        AnaSayfa.Recete_Array(ReceteSatir, 2) = Recete
    End Sub

    Private Sub recipe_save(ByVal sender As Object, ByVal Recete As String)
        RuntimeScreen.UserEvent(Me.Text, sender.Name, "Recipe Save", Recete)
    End Sub

    Private Sub recipe_delete(ByVal sender As Object, ByVal Recete As String)
        RuntimeScreen.UserEvent(Me.Text, sender.Name, "Recipe Delete", Recete)
    End Sub

    ' ---- Web page helpers (make_html, GetFormCoor) ----
    Private Function make_array() As String
        Return "var coor_x1 = new Array(); var coor_x2 = new Array(); var coor_y1 = new Array(); var coor_y2 = new Array(); " &
               "var coor_k = new Array(); var coor_title = new Array(); var coor_name = new Array();"
    End Function

    ''' <summary>
    ''' The clickable web objects as seven lists read by the page: x1, x2, y1, y2, kind
    ''' (1 = click, 2 = input), title and name.
    ''' </summary>
    Private Function Make_Control_List() As ArrayList
        Dim l As New ArrayList
        For i As Integer = 0 To 6
            l.Add(New ArrayList)
        Next
        For Each c As Control In Web_CtrObjList
            If c.Visible Then
                Dim p As Point = GetParentLocation(c)
                p.Offset(c.Location)
                l(0).Add(p.X) : l(1).Add(p.X + c.Width) : l(2).Add(p.Y) : l(3).Add(p.Y + c.Height)
                l(4).Add(If(TypeOf c Is TextBox Or TypeOf c Is NumericUpDown Or TypeOf c Is ScrollBar Or TypeOf c Is DateTimePicker, "2", "1"))
                l(5).Add(ToolTip1.GetToolTip(c))
                l(6).Add(c.Name)
            End If
        Next
        Return l
    End Function

    ''' <summary>The report's query (column 10) with the start/end compare tags replaced by their values.</summary>
    Private Function ConvertString(ByVal raporsatırno As Integer) As String
        Dim q As String = CStr(ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(10).Value)
        For Each c As Integer In New Integer() {6, 8}
            Dim t As String = CStr(ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(c).Value)
            Dim a As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, t)
            If a > -1 Then q = Replace(q, "'" & t & "'", "'" & Replace(Tag_Creator.TagTableTagValue(a), "'", "''") & "'")
        Next
        Return q
    End Function

    Private Sub PdfRaporBackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        ExcelRaporBackWorker_RunWorkerCompleted(sender, e)
    End Sub

    ''' <summary>
    ''' The web users allowed to see this screen: its row of ControlPanel.DataGridView9 lists them
    ''' (column 2, "a,b," or "All Users" = every user of ControlPanel.DataGridView1).
    ''' </summary>
    Private Sub WebKullanicilari()
        MyUsersListForWeb.Clear()
        For Each r As DataGridViewRow In ControlPanel.DataGridView9.Rows
            If Not r.IsNewRow AndAlso r.Cells(0).Value = Text Then
                Dim izinli() As String = Split(CStr(r.Cells(2).Value), ",")
                For Each u As DataGridViewRow In ControlPanel.DataGridView1.Rows
                    If Not u.IsNewRow AndAlso CStr(u.Cells(0).Value) <> "" AndAlso (r.Cells(2).Value = "All Users" Or Array.IndexOf(izinli, u.Cells(0).Value) > -1) Then MyUsersListForWeb.Add(u.Cells(0).Value)
                Next
            End If
        Next
    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        refresh_sub()
    End Sub
End Class
