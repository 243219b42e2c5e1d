Imports System.Net
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.ComponentModel
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on a BackgroundWorker thread, and e.Argument carries four items in order: the source
    ''' connection string, the destination connection string, the grid whose first column lists
    ''' table names, and the bulk copy timeout in seconds.
    ''' </summary>
    Private Sub Clone_BackWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        On Error GoTo Hata1
        Dim RedundantList As New ArrayList
        Dim connectingString As String = e.Argument(0)
        Dim remoteSqlName As String = e.Argument(1)
        Dim DataGridView2 As DataGridView = e.Argument(2)
        Dim TimeOutValue As Integer = e.Argument(3)

        Dim SqlConn_remote As SqlClient.SqlConnection
        Dim SqlConn_local As SqlClient.SqlConnection
        SqlConn_remote = New SqlConnection
        SqlConn_remote.ConnectionString = connectingString
        SqlConn_local = New SqlConnection
        SqlConn_local.ConnectionString = remoteSqlName
        ' Both connections stay open for the whole table loop and are closed either at the end or
        ' in the error handler.
        SqlConn_local.Open()
        SqlConn_remote.Open()


        For i As Integer = 0 To DataGridView2.RowCount - 1
            ' SqlTableName is class-level state so ProgressChanged can show the current table, and
            ' ReportProgress(0) only signals that it changed.
            SqlTableName = DataGridView2.Rows(i).Cells(0).Value
            sender.ReportProgress(0)
            Dim TruncateCMD As String
            ' Each destination table is emptied before copying, so a rerun replaces rows rather
            ' than appending them; the table name goes into the SQL text exactly as it appears in
            ' the grid.
            TruncateCMD = "TRUNCATE TABLE " & SqlTableName

            Dim Komut As New SqlClient.SqlCommand(TruncateCMD, SqlConn_local)
            Komut.ExecuteNonQuery()
            Dim CommandCopy As String
            ' SqlBulkCopy is given no column mappings, so it matches source and destination
            ' columns by ordinal and both tables need the same layout.
            CommandCopy = "SELECT * FROM " & SqlTableName
            Komut = New SqlClient.SqlCommand(CommandCopy, SqlConn_remote)
            Dim DR As SqlClient.SqlDataReader
            DR = Komut.ExecuteReader

            ' An empty source table skips the bulk copy, so the destination table is left
            ' truncated and empty.
            If DR.HasRows Then
                Using sqlbulk As New SqlBulkCopy(SqlConn_local)
                    ' Rows are committed in batches of 10000, so a table of 25000 rows goes in
                    ' three batches.
                    sqlbulk.BatchSize = 10000
                    sqlbulk.BulkCopyTimeout = TimeOutValue
                    sqlbulk.DestinationTableName = SqlTableName
                    sqlbulk.WriteToServer(DR)
                End Using

            End If
            ' The reader is closed before the next ExecuteReader on the same source connection,
            ' since a connection allows only one open reader by default.
            DR.Close()
        Next
        SqlConn_local.Close()
        SqlConn_remote.Close()
        Cursor.Current = Cursors.Default
        Exit Sub
' Any failure stops the whole loop, so tables already copied keep their new data and the current
' table may be left truncated.
Hata1:
        Cursor.Current = Cursors.Default
        MessageBox.Show(Err.Description, "DralaLio cannot get the data from the remote database")
        ' Resume Next lets both Close calls run even if a connection was never opened.
        On Error Resume Next
        SqlConn_local.Close()
        SqlConn_remote.Close()
    End Sub

    Private Sub Clone_BackWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' Reads the SqlTableName that the worker set just before calling ReportProgress.
        prog_form.Controls(0).Text = "Please wait while clone database from remote. Table Name: " & SqlTableName
    End Sub
    ''' <summary>
    ''' prog_form is hidden and closed whether the clone finished or failed.
    ''' </summary>
    Private Sub Clone_BackWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        prog_form.Visible = False
        prog_form.Close()
    End Sub
    ' The writes clients sent to the DralaLio tag server (DralaLioProcessClass): tag name, index and
    ' value, applied to the tags here, as RedAlTimer applies the redundant partner's.
    Private Sub Al_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Al_Timer.Tick
        On Error Resume Next
        If Tag_Creator.Connected = False Then Exit Sub
        ' The four WriteReceived lists are parallel queues, and each pass takes item 0 from every
        ' list, so they must always be filled together.
        Do While WriteReceived_TNM.Count > 0
            Dim i As Integer = WriteReceived_Index(0)
            ' The write is applied only if the tag at that index still has the sent name, so a
            ' write whose index now points to a different tag is discarded.
            If Tag_Creator.TagTableTagName(i) = WriteReceived_TNM(0) Then RuntimeScreen.val_gir(i, CStr(WriteReceived_Value(0)), CStr(WriteReceived_IP(0)))
            WriteReceived_TNM.RemoveAt(0) : WriteReceived_Index.RemoveAt(0) : WriteReceived_Value.RemoveAt(0) : WriteReceived_IP.RemoveAt(0)
        Loop
    End Sub
    ''' <summary>
    ''' Drains three queues: tag writes first, then user events and alarm acknowledgements, the
    ''' latter two only while the runtime screen is open.
    ''' </summary>
    Private Sub RedAlTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedAlTimer.Tick
        On Error Resume Next
        Dim ival As Integer
        If Tag_Creator.Connected = False Then Exit Sub
        Dim looprange As Integer = RedundantWrite.Count()
        Dim splitexit() As String
        If looprange > 0 Then
            For ival = 0 To looprange - 1
                ' Each entry is a row index and a value joined by Chr(2); for example, "5" &
                ' Chr(2) & "12" targets grid row 5 with value 12.
                splitexit = Split(RedundantWrite(ival), Chr(2))
                If splitexit(0) < Tag_Creator.DataGridView1.RowCount Then
                    ' A value is written only if it differs from column 3 of that row, so an
                    ' unchanged value causes no write.
                    If Tag_Creator.DataGridView1.Rows(splitexit(0)).Cells(3).Value <> splitexit(1) Then
                        RuntimeScreen.val_gir(CInt(splitexit(0)), splitexit(1), "Redundant")
                    End If
                End If
            Next
            ' Only the looprange entries counted at the start are removed from the front, so
            ' entries appended meanwhile stay for the next tick.
            For ival = 0 To looprange - 1
                RedundantWrite.RemoveAt(0)
            Next
            RedundantWrite.TrimToSize()
        End If
        ' While the runtime screen is closed, queued events and alarms stay queued until it opens.
        If AnaSayfa.RuntimeAcik = False Then
            Exit Sub
        End If
        looprange = RedundantEvent.Count()
        If looprange > 0 Then
            For ival = 0 To looprange - 1
                RuntimeScreen.UserEventFromRedundant(RedundantEvent(ival))
            Next
            For ival = 0 To looprange - 1
                RedundantEvent.RemoveAt(0)
            Next
            RedundantEvent.TrimToSize()
        End If
        looprange = RedundantAlarm.Count()
        If looprange > 0 Then
            For ival = 0 To looprange - 1
                RuntimeScreen.AlarmAckFromRedundant(RedundantAlarm(ival))
            Next
            For ival = 0 To looprange - 1
                RedundantAlarm.RemoveAt(0)
            Next
            RedundantAlarm.TrimToSize()
        End If

    End Sub
    ''' <summary>
    ''' Mails the text of TextBox4 together with the external IP and the current time over SMTP on
    ''' port 587 with SSL, and does nothing when TextBox4 is empty.
    ''' </summary>
    Friend Sub DongleMail(ByVal SerialNo As String)
        Dim GonderimSonucu As Object
        Dim Mail_Parametre As MailMessage
        Dim Gonder As SmtpClient
        Dim MailAdres As NetworkCredential
        On Error GoTo hata1
        If TextBox4.Text = "" Then
            Exit Sub
        End If
        Dim TempStrs001 As String = AnaSayfa.calcul_coz("epohmfAgvmufl/dpn/us")
        Dim Gonderen As String = "dongle@vendor.example"
        Dim Sifre As String
        Sifre = AnaSayfa.calcul_coz("TbmjiA2:82")
        Dim Alici As String = "dongle@vendor.example"
        ' The subject is the last 16 characters of TextBox4, so a text shorter than 16 characters
        ' raises an error and the handler exits without sending.
        Dim Konu As String = Mid(TextBox4.Text, TextBox4.Text.Length - 15, 16)
        Dim Ileti As Object = TextBox4.Text & vbCrLf & GetExternalIP() & vbCrLf & Now.ToString
        Dim TempStr As String = AnaSayfa.calcul_coz("nbjm/gvmufl/dpn/us")

        Mail_Parametre = New MailMessage(Gonderen, Alici, Konu, Ileti)
        MailAdres = New NetworkCredential("dongle@vendor.example", Sifre)
        Gonder = New SmtpClient(TempStr, 587)
        Mail_Parametre.IsBodyHtml = True
        Mail_Parametre.Priority = MailPriority.Normal
        Gonder.EnableSsl = True
        Gonder.UseDefaultCredentials = True
        Gonder.Credentials = MailAdres
        GonderimSonucu = Mail_Parametre
        ' SendAsync returns at once, so LastSendedSerialNo is recorded without waiting for the
        ' send result.
        Gonder.SendAsync(Mail_Parametre, GonderimSonucu)
        AnaSayfa.LastSendedSerialNo = SerialNo
' Any error jumps here and exits silently, leaving LastSendedSerialNo unchanged.
hata1:
    End Sub
    ''' <summary>
    ''' Returns the body text of the web request; if the request fails, Resume Next leaves ipadress
    ''' as Nothing and the mail gets an empty line instead.
    ''' </summary>
    Public Function GetExternalIP()
        On Error Resume Next
        Dim web As WebClient = New WebClient()
        Dim ipadress As String = web.DownloadString("http://www.vendor.example/GetIP.php")
        Return ipadress
    End Function
End Class
