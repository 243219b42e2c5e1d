Imports System.ComponentModel

''' <summary>
''' The main runtime window. It is a RuntimeScreen_Client (the same screen code) that AnaSayfa
''' shows first; it also holds what every runtime window shares: the list of open screens, the
''' event log, the queued SQL inserts, the alarm colours and the web settings.
''' </summary>
Public Class RuntimeScreen
    Inherits RuntimeScreen_Client

    ' Open runtime windows and their screen names, at the same index. Index + 9 is the window's
    ' RefreshList column in Tag_Creator.DataGridView1.
    Friend Shared RemoteScreen_Arr As New ArrayList
    Friend Shared RemoteScreenName_Arr As New ArrayList
    ' Set before a client window is created: its RefreshList column and its AnaSayfa row.
    Friend remote_screen_no As Integer
    Friend remote_screen_satır_no As Integer

    Friend ScreenObjectClickName As New ArrayList
    Friend ScreenObjectClickDt As New ArrayList
    Friend SmsList(1, 999) As String
    Friend SmsCnt As Integer
    Friend SQLSendQuery As New ArrayList
    Friend WithEvents SQLBackWork As New BackgroundWorker
    Friend SQL_Connection_Script As String
    Friend ObjectNameOfActiveScreen As New ArrayList
    Friend ObjectOfActiveScreen As New ArrayList

    Friend AlarmHelpText() As String
    Friend AlarmFColor() As Color
    Friend AlarmBColor() As Color
    Friend AckFColor() As Color
    Friend AckBColor() As Color
    Friend NormalFColor() As Color
    Friend NormalBColor() As Color

    ' Read by the web server's threads (WebProcessClass), so shared by every instance.
    Friend Shared HomePage As String = ""
    Friend Shared WebUser As New ArrayList
    Friend Shared WebPassword As New ArrayList
    Friend Shared PasswordProtection As Boolean
    Friend Shared GetScreenForWeb As String = ""
    Friend WebUserInfo As String = ""
    Friend WebNaviBut As String = ""
    Friend WithEvents WebScreenTimer As New Timer With {.Interval = 500, .Enabled = True}

    ''' <summary>
    ''' The main window is the first entry of RemoteScreen_Arr, so its RefreshList column is 9; the
    ''' client's Load reads both numbers back before it opens the screen.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        RemoteScreen_Arr.Clear()
        RemoteScreenName_Arr.Clear()
        remote_screen_no = 9
        ' The tag grid has 8 columns; column 8 is the main window's slot before the refresh columns.
        If Tag_Creator.DataGridView1.ColumnCount < 9 Then
            Tag_Creator.DataGridView1.Columns.Add("RefreshList_1", "RefreshList_1")
            Tag_Creator.DataGridView1.Columns(8).Visible = False
        End If
        remote_screen_satır_no = screen_satır_no
        SQL_Connection_Script = "Server=" & ControlPanel.TextBox6.Text & ";uid=" & ControlPanel.TextBox8.Text &
            ";pwd=" & ControlPanel.TextBox7.Text & ";database=" & ControlPanel.ComboBox10.Text
        AlarmColorsYap()
        ' The web server's login checks the users and passwords of the Control Panel.
        WebUser.Clear()
        WebPassword.Clear()
        For Each r As DataGridViewRow In ControlPanel.DataGridView1.Rows
            If Not r.IsNewRow AndAlso CStr(r.Cells(0).Value) <> "" Then WebUser.Add(r.Cells(0).Value) : WebPassword.Add(CStr(r.Cells(1).Value))
        Next
        PasswordProtection = ControlPanel.CheckBox14.Checked
        ' The first screen of the web page list (DataGridView9) is the web server's home page.
        HomePage = If(ControlPanel.DataGridView9.RowCount > 0, CStr(ControlPanel.DataGridView9.Rows(0).Cells(0).Value), "")
        MyBase.OnLoad(e)
    End Sub

    ' Closing the main runtime window goes back to development, as AnaSayfa's Runtime button does.
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' The web screen timer is no component of the form: it would tick on after the window is gone.
        WebScreenTimer.Enabled = False
        If AnaSayfa.RuntimeAcik Then AnaSayfa.Runtime.PerformClick()
    End Sub

    ' Per alarm row of Alarm.AlarmGrid: the Alr./Ack./Norm. colour cells (16-18) and the help text (19).
    Private Sub AlarmColorsYap()
        On Error Resume Next
        Dim n As Integer = Alarm.AlarmGrid.RowCount
        ReDim AlarmHelpText(n - 1), AlarmFColor(n - 1), AlarmBColor(n - 1), AckFColor(n - 1), AckBColor(n - 1), NormalFColor(n - 1), NormalBColor(n - 1)
        For i As Integer = 0 To n - 1
            With Alarm.AlarmGrid.Rows(i)
                AlarmFColor(i) = .Cells(16).Style.ForeColor : AlarmBColor(i) = .Cells(16).Style.BackColor
                AckFColor(i) = .Cells(17).Style.ForeColor : AckBColor(i) = .Cells(17).Style.BackColor
                NormalFColor(i) = .Cells(18).Style.ForeColor : NormalBColor(i) = .Cells(18).Style.BackColor
                AlarmHelpText(i) = .Cells(19).Value
            End With
        Next
    End Sub

    ' The alarms (rows of Alarm.AlarmGrid, the row being the alarm's number) whose condition holds.
    Private AlarmAktif() As Boolean = {}
    Private BeepZamani As Date

    ' The main runtime window checks the alarms on each refresh of its screen.
    Private Sub AlarmTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        AlarmKontrol()
    End Sub

    ''' <summary>
    ''' Compares each alarm's tag (cell 0, or one bit of it: cell 2) with its compare value or tag
    ''' (cell 3) by its expression (cell 4), with the hysteresis (cell 7) while it holds, when its
    ''' enable compare (cell 5) allows. An alarm that starts to hold gets a row in AlarmTable, one
    ''' that stops gets its EndTime; each runs its Activated or Deactivated function list.
    ''' StTag_Alarm counts those that hold.
    ''' </summary>
    Friend Sub AlarmKontrol()
        If AnaSayfa.RuntimeAcik = False Then Exit Sub
        Dim n As Integer = Alarm.AlarmGrid.RowCount
        If AlarmAktif.Length <> n Then ReDim Preserve AlarmAktif(n - 1)
        Dim sayi As Integer = 0
        For i As Integer = 0 To n - 1
            Dim r As DataGridViewRow = Alarm.AlarmGrid.Rows(i)
            Dim deger As String = Tag_Creator.RWTagValue(CStr(r.Cells(0).Value))
            If deger Is Nothing Then Continue For
            Dim v As Double = Val(deger)
            If r.Cells(1).Value = "Boolean" Then v = (CLng(v) >> CInt(Val(r.Cells(2).Value))) And 1
            Dim sp As Double = If(IsNumeric(r.Cells(3).Value), Val(r.Cells(3).Value), Val(Tag_Creator.RWTagValue(CStr(r.Cells(3).Value))))
            Dim h As Double = If(AlarmAktif(i), Val(r.Cells(7).Value), 0)
            Dim tutar As Boolean
            Select Case CStr(r.Cells(4).Value)
                Case "=" : tutar = v = sp
                Case "<>" : tutar = v <> sp
                Case ">" : tutar = v > sp - h
                Case ">=" : tutar = v >= sp - h
                Case "<" : tutar = v < sp + h
                Case "<=" : tutar = v <= sp + h
                Case "Deviation" : tutar = Math.Abs(v - sp) > Val(r.Cells(7).Value)
            End Select
            If CStr(r.Cells(5).Value) <> "" Then
                Dim c() As String = Split(CStr(r.Cells(5).Tag), Chr(2))
                Dim kaynak As Double = Val(Tag_Creator.RWTagValue(CStr(r.Cells(5).Value)))
                Dim hedef As Double = If(c(0) = "Tag", Val(Tag_Creator.RWTagValue(c(1))), Val(c(1)))
                Dim izin() As Boolean = {kaynak = hedef, kaynak > hedef, kaynak >= hedef, kaynak < hedef, kaynak <= hedef, kaynak <> hedef}
                tutar = tutar And izin(CInt(c(2)))
            End If
            If tutar Then sayi += 1
            ' Beep On (cell 8): a beep a second while such an alarm holds.
            If tutar AndAlso CStr(r.Cells(8).Value) = "True" AndAlso Now >= BeepZamani Then BeepZamani = Now.AddSeconds(1) : My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
            If tutar = AlarmAktif(i) Then Continue For
            AlarmAktif(i) = tutar
            Try
                Using cn As New SqlClient.SqlConnection(SQL_Connection_Script)
                    cn.Open()
                    Dim co As New SqlClient.SqlCommand("UPDATE AlarmTable SET [EndTime]=@d WHERE [AlarmNo]=@n AND [EndTime] IS NULL", cn)
                    If tutar Then co.CommandText = "INSERT INTO AlarmTable([DateTime],[AlarmNo],[Message],[Value],[SetValue],[GroupNo],[PriorityNo]) VALUES(@d,@n,@m,@v,@s,@g,@p)"
                    co.Parameters.AddWithValue("@d", Now)
                    co.Parameters.AddWithValue("@n", i)
                    co.Parameters.AddWithValue("@m", CStr(r.Cells(6).Value))
                    ' The Displayed Value Tag and Displayed Set Tag (cells 20, 21), where set, give the values shown.
                    Dim dv As String = Tag_Creator.RWTagValue(CStr(r.Cells(20).Value))
                    Dim ds As String = Tag_Creator.RWTagValue(CStr(r.Cells(21).Value))
                    co.Parameters.AddWithValue("@v", If(dv Is Nothing, v, Val(dv)))
                    co.Parameters.AddWithValue("@s", If(ds Is Nothing, sp, Val(ds)))
                    co.Parameters.AddWithValue("@g", CInt(Val(r.Cells(13).Value)))
                    co.Parameters.AddWithValue("@p", CInt(Val(r.Cells(14).Value)))
                    co.ExecuteNonQuery()
                End Using
            Catch ex As Exception
            End Try
            ' The Activated (cell 10) or Deactivated (cell 12) function list, run as a screen object's.
            fare_up(Me, grup_tag(CStr(r.Cells(If(tutar, 10, 12)).Value), True, 0, 0, -1))
        Next
        AnaSayfa.StTag_Alarm = sayi
    End Sub

    ''' <summary>
    ''' Operator or script input for a tag: the value is checked against the tag's type, stored
    ''' (which refreshes the screens through val_geldi) and written to the PLC while connected.
    ''' </summary>
    Friend Shadows Sub val_gir(ByVal Tag_row As Integer, ByVal Val_ As String, ByVal DegistirenIp As String)
        On Error Resume Next
        If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(Tag_row).Cells(2).Value, Val_) Then
            Tag_Creator.ValueRead(Tag_row, Tag_Creator.Ret_Sayi)
            If Tag_Creator.Connected = True Then Tag_Creator.ValueWriteToPlc(Tag_row)
        End If
    End Sub

    ''' <summary>One row of EventTable: who did what on which screen object.</summary>
    Friend Sub UserEvent(ByVal Parent As String, ByVal Child As String, ByVal Info As String, ByVal Value As String)
        Dim user As String = If(WebUserInfo <> "", WebUserInfo, AnaSayfa.account_name)
        Try
            Using cn As New SqlClient.SqlConnection(SQL_Connection_Script)
                cn.Open()
                Dim co As New SqlClient.SqlCommand("INSERT INTO EventTable([DateTime],[User],[Parent],[Child],[Info],[Value]) VALUES(@d,@u,@p,@c,@i,@v)", cn)
                co.Parameters.AddWithValue("@d", Now)
                co.Parameters.AddWithValue("@u", If(user, ""))
                co.Parameters.AddWithValue("@p", If(Parent, ""))
                co.Parameters.AddWithValue("@c", If(Child, ""))
                co.Parameters.AddWithValue("@i", If(Info, ""))
                co.Parameters.AddWithValue("@v", If(Value, ""))
                co.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ' The redundant partner sends its events as "Parent¶Child¶Info¶Value" and its acknowledges
    ' as "AlarmNo" & Chr(2) & user (-1 = all).
    Friend Sub UserEventFromRedundant(ByVal EventStr As String)
        Dim p() As String = Split(EventStr & "¶¶¶", "¶")
        UserEvent(p(0), p(1), p(2), p(3))
    End Sub

    Friend Sub AlarmAckFromRedundant(ByVal AlarmStr As String)
        Dim p() As String = Split(AlarmStr, Chr(2))
        Alarm_Ack(Nothing, If(Val(p(0)) = -1, Nothing, New ArrayList From {p(0)}))
    End Sub

    ' Queued inserts (e.g. Tag_Creator's LastValue tables) run one by one off the UI thread.
    Private Sub SQLBackWork_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles SQLBackWork.DoWork
        Try
            Using cn As New SqlClient.SqlConnection(SQL_Connection_Script)
                cn.Open()
                Do While SQLSendQuery.Count > 0
                    Dim co As New SqlClient.SqlCommand(SQLSendQuery(0), cn)
                    SQLSendQuery.RemoveAt(0)
                    co.ExecuteNonQuery()
                Loop
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Converts a tag's value to the named .NET type for an ActiveX property or argument.</summary>
    Friend Function ArgObjeYap(ByVal index As Integer, ByVal TypeName As String) As Object
        Try
            Return Convert.ChangeType(Tag_Creator.TagTableTagValue(index), Type.GetType("System." & TypeName))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Writes the user and password-level system tags after a login or logoff.</summary>
    Friend Sub StandartTagValYaz()
        On Error Resume Next
        Dim i As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, "UserName")
        If i > -1 Then Tag_Creator.ValueRead(i, AnaSayfa.account_name)
        i = Array.IndexOf(Tag_Creator.TagTableTagName, "PasswordTag")
        If i > -1 Then Tag_Creator.ValueRead(i, AnaSayfa.password)
        For lvl As Integer = 1 To 10
            i = Array.IndexOf(Tag_Creator.TagTableTagName, "PasswordLevel" & lvl)
            If i > -1 Then Tag_Creator.ValueRead(i, If(AnaSayfa.password >= lvl, 1, 0))
        Next
    End Sub

    Friend Sub SoundCal(ByVal FileName As String)
        Try
            My.Computer.Audio.Play(FileName)
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub SHDown()
        Process.Start("shutdown", "-s -t 0")
    End Sub

    ''' <summary>
    ''' Opens the screen a web client asked for (GetScreenForWeb) as a web window inside
    ''' WebMainForm, on the thread of the open runtime window (the web server calls from its own).
    ''' </summary>
    Friend Shared Sub WebRefresh()
        For Each f As Form In Application.OpenForms
            If TypeOf f Is RuntimeScreen Then f.BeginInvoke(New MethodInvoker(AddressOf CType(f, RuntimeScreen).WebScreenOpen)) : Exit Sub
        Next
    End Sub

    Private Sub WebScreenOpen()
        Dim ad As String = GetScreenForWeb
        GetScreenForWeb = ""
        If ad = "" Or AnaSayfa.RuntimeAcik = False Then Exit Sub
        For st As Integer = 0 To AnaSayfa.DataGridView1.RowCount - 1
            If AnaSayfa.DataGridView1.Rows(st).Cells(1).Value = ad Then
                remote_screen_satır_no = st
                remote_screen_no = RemoteScreen_Arr.Count + 9
                Dim sc As New RuntimeScreen_Client
                sc.Tag = "Web"
                sc.MdiParent = WebMainForm
                WebMainForm.Show()
                sc.Show()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub WebScreenTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles WebScreenTimer.Tick
        If GetScreenForWeb <> "" Then WebScreenOpen()
    End Sub

    ' The SMS the Sms function queued in SmsList (recipient "number:…", text) go out one a tick,
    ' through the SMS sender script or the GSM modem of the Control Panel's SMS setup; one that
    ' fails raises SmsOrEmailFault.
    Friend WithEvents SmsTimer As New Timer With {.Interval = 1000, .Enabled = True}

    Private Sub SmsTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles SmsTimer.Tick
        If SmsCnt = 0 Then Exit Sub
        Dim numara As String = Split(SmsList(0, 0), ":")(0)
        Dim mesaj As String = SmsList(1, 0)
        For i As Integer = 1 To SmsCnt - 1
            SmsList(0, i - 1) = SmsList(0, i) : SmsList(1, i - 1) = SmsList(1, i)
        Next
        SmsCnt -= 1
        Dim gitti As Boolean
        If ControlPanel.GsmScriptRadio.Checked Then
            Try
                ' SmsSenderScript.vbs, compiled when the script editor saved it.
                Dim script As Object = Reflection.Assembly.Load(IO.File.ReadAllBytes(AnaSayfa.project_folder & "\SmsSenderScript.dll")).CreateInstance("DralaLio.MainClass")
                script.SmsPhone = numara
                script.SmsBody = mesaj
                script.Load()
                gitti = script.SmsResult
            Catch ex As Exception
            End Try
        Else
            gitti = ControlPanel.SmsGonder(numara, mesaj)
        End If
        If Not gitti Then AnaSayfa.SmsOrEmailFault = True
    End Sub

    Friend Sub PlcErrorList()
        MsgBox(Join(AnaSayfa.PlcErrorList(), vbCrLf), MsgBoxStyle.OkOnly, "PLC")
    End Sub

    Friend Sub ServerErrList()
        Dim i As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, "ServerConnectionFault")
        MsgBox("ServerConnectionFault = " & If(i > -1, Tag_Creator.TagTableTagValue(i), ""), MsgBoxStyle.OkOnly, "Server")
    End Sub
End Class
