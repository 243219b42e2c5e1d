' Navigates between runtime screens and starts database-backed reports. ScreenBulAc reads a
' "screen\mode" command and handles the special names first. It then finds the screen in
' AnaSayfa.DataGridView1 and either focuses or opens a separate RuntimeScreen_Client window, or
' reloads this form in place. CreateReport looks up a report row in ControlPanel.ReportDatagrid
' and passes the work to the screen that owns it, opening that screen when needed. It then binds
' the target grid and chart and runs the query on a BackgroundWorker. RemoteScreen_Arr and
' RemoteScreenName_Arr are used as parallel lists, and RaporCnt lets navigation warn before
' running reports are discarded.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports DralaLio.RuntimeScreen
Imports DralaLio.Tag_Creator
Imports System.Threading
Imports System.Windows.Forms
Imports System.Collections
Imports Dundas.Charting.WinControl
Imports System.IO.Ports
Imports Fenvovo.ClientAce.OpcDaClient
Imports dbAutoTrack.PDFWriter
Imports System.io

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar

    ''' <summary>
    ''' Target of the "Previous Screen" command; an empty value or "RuntimeScreen_Client" makes that
    ''' command do nothing.
    ''' </summary>
    Dim Return_Screen_Name As String



    ''' <summary>
    ''' Target grids and charts for each report, appended together by CreateReport so one index
    ''' addresses the same report in both lists; that index is handed to the worker.
    ''' </summary>
    Friend rapor_datagrid As ArrayList
    Friend rapor_chart As ArrayList
    ''' <summary>
    ''' Number of report workers started by this form; a nonzero value makes ScreenBulAc ask before
    ''' leaving the screen, and a Yes answer resets it to zero.
    ''' </summary>
    Friend RaporCnt As Integer
    ''' <summary>
    ''' Set on a screen that CreateReport opened only to build a report requested from another
    ''' screen.
    ''' </summary>
    Friend ReportAfterClose As Boolean

    ''' <summary>
    ''' Only element 1 of the argument is read, as "name" or "name\mode"; for example
    ''' "Alarms\Dialog" gives screen name "Alarms" and mode "Dialog".
    ''' </summary>
    Sub ScreenBulAc(ByVal str_sp2 As String())

        Dim str_sp() As String = Split(str_sp2(1), "\")
        Dim screen_name As String = str_sp(0)
        Dim indexxx_1 As Integer
        Dim indexxx_2 As Integer
        Dim indexxx_3 As Integer
        If screen_name = "ShutDown" Then
            RuntimeScreen.SHDown() ' Bilgisayarı kapatma
            Exit Sub
        ElseIf screen_name = "Previous Screen" Then
            ' Going back needs a recorded name other than this class name; otherwise the command
            ' is ignored.
            If Return_Screen_Name <> "" Then
                If Return_Screen_Name <> "RuntimeScreen_Client" Then
                    screen_name = Return_Screen_Name
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
        If screen_name = "Exit Screen" Then
            Me.Close()
            Exit Sub
        ElseIf screen_name = "Login" Then
            If Login.ShowDialog = DialogResult.OK Then
                RuntimeScreen.StandartTagValYaz()
            End If
            Exit Sub

        End If


        ' Column 1 of each AnaSayfa row holds a screen name; the first match wins, and no match
        ' ends in the not-found message.
        For st As Integer = 0 To AnaSayfa.DataGridView1.RowCount - 1
            If screen_name = AnaSayfa.DataGridView1.Rows(st).Cells(1).Value Then
                RuntimeScreen.remote_screen_satır_no = st
                ' No mode, an empty mode or any mode other than NewWindow and Dialog falls through
                ' to reloading this form in place.
                If str_sp.Length < 2 Then

                ElseIf str_sp(1) = "" Then

                ElseIf str_sp(1) = "NewWindow" Or str_sp(1) = "Dialog" Then
                    ' The name index also picks the form in RemoteScreen_Arr, so an already open
                    ' screen is brought forward and restored instead of opened again.
                    indexxx_1 = RemoteScreenName_Arr.IndexOf(AnaSayfa.DataGridView1.Rows(st).Cells(1).Value)
                    If indexxx_1 > -1 Then
                        If RemoteScreen_Arr(indexxx_1).IsMdiChild = False Then
                            indexxx_2 = RemoteScreenName_Arr.IndexOf(AnaSayfa.DataGridView1.Rows(st).Cells(1).Value)
                            RemoteScreen_Arr(indexxx_2).BringToFront()
                            RemoteScreen_Arr(indexxx_2).WindowState = FormWindowState.Normal
                        ElseIf RemoteScreen_Arr(indexxx_1).ParentForm.Name = WebMainForm.Name Then
                            indexxx_2 = RemoteScreenName_Arr.IndexOf(AnaSayfa.DataGridView1.Rows(st).Cells(1).Value, indexxx_1 + 1)
                            If indexxx_2 > -1 And indexxx_2 < RemoteScreen_Arr.Count Then
                                RemoteScreen_Arr(indexxx_2).BringToFront()
                                RemoteScreen_Arr(indexxx_2).WindowState = FormWindowState.Normal
                            Else
                                GoTo yeni_screen
                            End If
                        Else
                            indexxx_3 = RemoteScreenName_Arr.IndexOf(AnaSayfa.DataGridView1.Rows(st).Cells(1).Value)
                            RemoteScreen_Arr(indexxx_3).BringToFront()
                            RemoteScreen_Arr(indexxx_3).WindowState = FormWindowState.Normal
                        End If
                    Else

yeni_screen:  ' If Screen is new
                        ' Screen numbers are the list count plus 9; for example, with 2 screens
                        ' registered the new one gets 11.
                        RuntimeScreen.remote_screen_no = RemoteScreen_Arr.Count + 9
                        Dim sc As New RuntimeScreen_Client

                        ' Unless CheckBox1 forces maximized windows, the size comes from columns 3
                        ' (height) and 4 (width) of the screen row.
                        If ControlPanel.CheckBox1.Checked = False Then
                            sc.WindowState = FormWindowState.Normal
                            sc.Height = AnaSayfa.DataGridView1.Rows(st).Cells(3).Value
                            sc.Width = AnaSayfa.DataGridView1.Rows(st).Cells(4).Value
                        Else
                            sc.WindowState = FormWindowState.Normal
                            sc.WindowState = FormWindowState.Maximized
                        End If
                        If str_sp(1) = "Dialog" Then
                            sc.Tag = "Dialog"
                            ' ShowDialog blocks until the dialog closes, so the Exit Sub below
                            ' runs only afterwards.
                            sc.ShowDialog()
                        Else
                            sc.Show()
                        End If

                    End If

                    Exit Sub
                End If
                ' Reloading would drop reports still being built; No keeps the current screen,
                ' while Yes discards the pending grid and chart lists and hides the progress bar.
                If RaporCnt > 0 Then
                    If MsgBox("Please while wait report creating! Are you want to terminate?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        Exit Sub
                    Else
                        RaporCnt = 0
                        rapor_chart.Clear()
                        rapor_chart.TrimToSize()
                        rapor_datagrid.Clear()
                        rapor_datagrid.TrimToSize()
                        ToolStripProgressBar1.Visible = False
                    End If
                End If

                upblok = True


                ' sayfa_kapat runs while screen_satır_no still refers to the old row; sayfa_ac
                ' then loads the newly selected row into this same form.
                sayfa_kapat()
                screen_satır_no = st
                ' Removes this form's own entries at its number minus 9, matching the +9 offset
                ' used when screen numbers are assigned, so both lists stay aligned.
                RemoteScreen_Arr.RemoveAt(me_remote_screen_no - 9)
                RemoteScreenName_Arr.RemoveAt(me_remote_screen_no - 9)
                RemoteScreen_Arr.TrimToSize()
                RemoteScreenName_Arr.TrimToSize()
                sayfa_ac(False)
                Return
            End If
        Next
        MsgBox("Screen Cannot Found!")
    End Sub


    ''' <summary>
    ''' Records the outcome of an asynchronous operation in AnaSayfa.SmsOrEmailFault: cancellation
    ''' or an error sets it, success clears it.
    ''' </summary>
    Sub SmtpClient_OnCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If e.Cancelled = True Then
            AnaSayfa.SmsOrEmailFault = True
        ElseIf e.Error IsNot Nothing Then
            AnaSayfa.SmsOrEmailFault = True
        Else

            AnaSayfa.SmsOrEmailFault = False
        End If

    End Sub

    ''' <summary>
    ''' Builds the named report on the screen that owns it; a report for another screen is forwarded
    ''' to that screen's form, which runs this same method.
    ''' </summary>
    Friend Sub CreateReport(reportname As String) ' Open by history page

        ' Any runtime error jumps to Err_, which resets the cursor and shows the error text.
        On Error GoTo Err_


        Dim gridFound As Boolean
        Dim finddigrf As Boolean
        Dim raporsatırno As Integer

        For raporsatırno = 0 To ControlPanel.ReportDatagrid.RowCount - 1
            If ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(0).Value = reportname Then
                Exit For
            End If
        Next

        ' A full loop without a match leaves the counter at RowCount; 3 rows and no match leave 3,
        ' which exceeds 2, and an empty grid gives 0 > -1, so both exit.
        If raporsatırno > ControlPanel.ReportDatagrid.RowCount - 1 Then
            Exit Sub
        End If


        ' Column 11 names the owning screen, compared with this form's Text.
        If ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(11).Value <> Me.Text Then

            Dim _me_remote_screen_no As Integer = 0
            _me_remote_screen_no = RemoteScreenName_Arr.IndexOf(ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(11).Value, _me_remote_screen_no)
            If _me_remote_screen_no > -1 Then
                Dim Form_Remote As RuntimeScreen_Client = RemoteScreen_Arr.Item(_me_remote_screen_no)
                Form_Remote.CreateReport(reportname)

                Exit Sub
            Else
                Dim cntstr(1) As String
                cntstr(0) = ""
                ' Reuses the NewWindow path of ScreenBulAc, which ignores element 0.
                cntstr(1) = ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(11).Value & "\NewWindow"
                Dim cntBefore As Integer = RemoteScreen_Arr.Count
                ScreenBulAc(cntstr)
                ' A new screen counts as registered only if RemoteScreen_Arr grew; otherwise the
                ' last entry is not assumed to be it and nothing is forwarded.
                If RemoteScreen_Arr.Count <= cntBefore Then
                    Exit Sub
                End If
                Dim Form_Rem As RuntimeScreen_Client = RemoteScreen_Arr.Item(RemoteScreen_Arr.Count - 1)
                Form_Rem.ReportAfterClose = True
                Form_Rem.CreateReport(reportname)
                Exit Sub
            End If


        End If

        ' A new grid is added even when column 14 names no control, so rapor_datagrid and
        ' rapor_chart grow together and keep a shared index.
        Dim wdgc As DataGridView = New DataGridView

        If ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(14).Value <> "" Then
            ' Controls.Find also searches child containers; the name is checked again before the
            ' found grid's rows are cleared for new results.
            Dim sıra As Object = Controls.Find(ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(14).Value, True)

            For Each wf As Object In sıra
                If wf.Name = ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(14).Value Then
                    wf.Rows.Clear()
                    wdgc = wf
                    gridFound = True
                    Exit For
                End If
            Next
        End If

        rapor_datagrid.Add(wdgc)

        Dim wchart As Chart = New Chart

        If ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(15).Value <> "" Then
            Dim sıra As Object = Controls.Find(ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(15).Value, True)

            For Each wf As Object In sıra
                If wf.Name = ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(15).Value Then
                    wchart = wf
                    finddigrf = True
                    ' Sets the DissableGrfIndex entry that obje_satır_bul_2 returns for the
                    ' chart's name.
                    DissableGrfIndex(obje_satır_bul_2(wf.Name)) = True
                    Exit For
                End If
            Next

        End If

        rapor_chart.Add(wchart)


        ' With neither a grid nor a chart on this screen there is nothing to fill, so no worker is
        ' started.
        If gridFound = False And finddigrf = False Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' The worker gets this list as its only argument, so items are read by position. The order
        ' is: chart flag, grid flag, row, report table, account, grids, tag table name, connection
        ' string, query, text, grid name, chart name, both list indexes, screen text. Keep the
        ' order fixed.
        Dim wtinfoArray As New ArrayList


        wtinfoArray.Add(finddigrf)
        wtinfoArray.Add(gridFound)
        wtinfoArray.Add(raporsatırno)
        wtinfoArray.Add(ControlPanel.ReportDatagrid)
        wtinfoArray.Add(AnaSayfa.account_name)
        wtinfoArray.Add(Me.DataGridView1)
        wtinfoArray.Add(Tag_Creator.DataGridView1)
        wtinfoArray.Add(Tag_Creator.TagTableTagName)
        ' Connection string built from columns 1 to 4 of the report row (server, user, password,
        ' database) plus the timeout from ControlPanel.SQLTimout.
        Dim sqlconnstr As String = "Server=" & ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(1).Value & ";uid=" & ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(2).Value & ";pwd=" & ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(3).Value & ";database=" & ControlPanel.ReportDatagrid.Rows(raporsatırno).Cells(4).Value & ";Connection Timeout=" & ControlPanel.SQLTimout.Value
        wtinfoArray.Add(sqlconnstr)

        wtinfoArray.Add(ConvertString(raporsatırno))

        wtinfoArray.Add(ControlPanel.TextBox4.Text)
        If gridFound = True Then
            wtinfoArray.Add(rapor_datagrid(rapor_datagrid.Count - 1).Name)
        Else
            wtinfoArray.Add("")
        End If

        If finddigrf = True Then
            wtinfoArray.Add(rapor_chart(rapor_chart.Count - 1).Name)
        Else
            wtinfoArray.Add("")
        End If

        ' Both indexes are Count - 1, the entries just added for this report.
        wtinfoArray.Add(rapor_datagrid.Count - 1)
        wtinfoArray.Add(rapor_chart.Count - 1)
        wtinfoArray.Add(Me.Text)


        ' Each report gets its own worker, so several can run at once.
        Dim bww As BackgroundWorker = New BackgroundWorker

        bww.WorkerSupportsCancellation = True

        AddHandler bww.DoWork, AddressOf RaporBackWorker_DoWork
        AddHandler bww.RunWorkerCompleted, AddressOf RaporBackWorker_RunWorkerCompleted

        bww.RunWorkerAsync(wtinfoArray)

        ToolStripProgressBar1.Visible = True
        ' Raised only after the worker has started; ScreenBulAc reads it before navigating away.
        RaporCnt += 1


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
Err_:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        MsgBox(Err.Description)

    End Sub

End Class
