' Backs the tag-creator form with three jobs: validating the OPC-to-tag mapping grid, writing
' logged tag values into SQL tables on a timer, and forwarding tag, event and alarm changes to a
' redundant partner over TCP. For logging, historical_doldur fills parallel arrays (row index,
' table name, last value) from DataGridView1. Cycle_Tick then calls historical_yaz with a mode,
' and historical_yaz queues INSERT statements on RuntimeScreen.SQLSendQuery. For redundancy,
' RedValueYaz appends Chr(2)-delimited messages to RedundantQuery. RedundantBackWork sends them,
' and its completion handler removes acknowledged entries, sends the next batch or retries. The
' two background jobs share RedundantQuery, RedTekrarCnt and RedanduntIpSira across calls.
Imports System.Net.Sockets.TcpClient
Imports System.Text
Imports Microsoft.Office.Interop

Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Revalidates every row after any single cell edit, so a rename can clear or raise errors on
    ''' other rows too. Errors are reset first, and later checks overwrite ErrorText, so only the
    ''' last failing check on a cell is shown.
    ''' </summary>
    Private Sub OPC_TO_WIN_Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles OPC_TO_WIN_Grid.CellEndEdit

        For i As Integer = 0 To OPC_TO_WIN_Grid.RowCount - 1
            OPC_TO_WIN_Grid.Rows(i).Cells(3).ErrorText = String.Empty
            OPC_TO_WIN_Grid.Rows(i).Cells(4).ErrorText = String.Empty
            OPC_TO_WIN_Grid.Rows(i).Cells(5).ErrorText = String.Empty

            ' A name that is blank or starts with a space is rejected.
            If OPC_TO_WIN_Grid.Rows(i).Cells(3).Value = "" Or Mid(OPC_TO_WIN_Grid.Rows(i).Cells(3).Value, 1, 1) = " " Then OPC_TO_WIN_Grid.Rows(i).Cells(3).ErrorText = "Tag Name Empty Not Possible!"
            If AnaSayfa.karekter(OPC_TO_WIN_Grid.Rows(i).Cells(3).Value) = False Then OPC_TO_WIN_Grid.Rows(i).Cells(3).ErrorText = "Illegal character!"
            If Standart_Tag(OPC_TO_WIN_Grid.Rows(i).Cells(3).Value) Then OPC_TO_WIN_Grid.Rows(i).Cells(3).ErrorText = "This Tag name not possible! Because DralaLio Standart Tag name."

            ' The comparison runs over all rows, so both rows of a duplicate pair get the error;
            ' the inner loop stops at the first match.
            For k As Integer = 0 To OPC_TO_WIN_Grid.RowCount - 1
                If k <> i Then
                    If OPC_TO_WIN_Grid.Rows(i).Cells(3).Value = OPC_TO_WIN_Grid.Rows(k).Cells(3).Value Then
                        OPC_TO_WIN_Grid.Rows(i).Cells(3).ErrorText = "Same Tag name detection!" : Exit For
                    End If
                End If
            Next k

            ' Only the text before the first apostrophe in column 1 identifies the OPC item. The
            ' "OPC / " prefix makes it comparable with column 0 of DataGridView1.
            Dim OpcTag() As String = Split(OPC_TO_WIN_Grid.Rows(i).Cells(1).Value, "'")
            Dim OpcTagName As String = "OPC / " & OpcTag(0)
            Dim TagTableRowNumber As Integer = -1
            ' The index found in TagTableTagName is used directly as a DataGridView1 row number,
            ' so that array must follow the main table's row order.
            TagTableRowNumber = Array.IndexOf(TagTableTagName, OPC_TO_WIN_Grid.Rows(i).Cells(3).Value)
            If TagTableRowNumber > -1 Then
                OpcTag = Split(CType(DataGridView1.Rows(TagTableRowNumber).Cells(0).Value, String), "'")
                ' A name already in the main table is accepted only when that row belongs to the
                ' same OPC item. For example, if row 5 reads "OPC / X'..." and this row maps item
                ' Y, the name is flagged.
                If OpcTag(0) <> OpcTagName Then OPC_TO_WIN_Grid.Rows(i).Cells(3).ErrorText = "Same Tag name detection!"
            End If

            ' An unset or empty type cell counts as no selection.
            If OPC_TO_WIN_Grid.Rows(i).Cells(4).Value = "" Then OPC_TO_WIN_Grid.Rows(i).Cells(4).ErrorText = "Value Type Cannot Selection!"

            ' A blank initial value defaults to 0; non-numeric text is left as it is for
            ' integer_kontrol to judge.
            If IsNumeric(OPC_TO_WIN_Grid.Rows(i).Cells(5).Value) = False Then
                If OPC_TO_WIN_Grid.Rows(i).Cells(5).Value = "" Then OPC_TO_WIN_Grid.Rows(i).Cells(5).Value = 0
            End If
            If integer_kontrol(OPC_TO_WIN_Grid.Rows(i).Cells(4).Value, OPC_TO_WIN_Grid.Rows(i).Cells(5).Value) = False Then
                OPC_TO_WIN_Grid.Rows(i).Cells(5).ErrorText = "Wrong Value"
            Else
                ' On success the cell takes Ret_Sayi instead of the typed text, so the stored
                ' value is whatever integer_kontrol left there.
                OPC_TO_WIN_Grid.Rows(i).Cells(5).Value = Ret_Sayi
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one INSERT per target table for the rows that match mode tip. It depends on
    ''' historical_doldur having filled historical_satır, historical_tableName and old_value with
    ''' matching indexes.
    ''' </summary>
    Friend Sub historical_yaz(ByVal tip As String)
        ' Nothing is written until historical_doldur has found at least one logged row.
        If historical_satır_cnt <= 0 Then Exit Sub
        ' One slot per table in AnaSayfa.LastValueTableName: ValueArray collects ",[col]" pieces
        ' and DateArray the matching ",'value'" pieces. Rows that share a table therefore end up
        ' in one statement.
        Dim ValueArray(AnaSayfa.LastValueTableName.Length - 1), DateArray(AnaSayfa.LastValueTableName.Length - 1) As String

        Dim Sql, Values, SaveDateTime As String
        Dim DateTimefload As DateTime, FloatValue As Single
        Dim Quote As Boolean

        Dim DelayTimeMillisecond As String

        ' With Resume Next, a failing statement (for example an unknown table name giving
        ' TableIndex -1) is skipped and the loop goes on.
        On Error Resume Next
        Dim TableIndex As Integer
        For i As Integer = 0 To historical_satır_cnt - 1
            ' The "Periodically" call serves both Periodically rows, which are always written, and
            ' Changes rows, which are written only when column 3 differs from the last value
            ' logged.
            If tip = "Periodically" Then
                If DataGridView1.Rows(historical_satır(i)).Cells(4).Value.ToString.StartsWith("Periodically") = True Then
                ElseIf DataGridView1.Rows(historical_satır(i)).Cells(4).Value.ToString.StartsWith("Changes") = True AndAlso old_value(i) <> DataGridView1.Rows(historical_satır(i)).Cells(3).Value Then
                    ' The new value is remembered only for Changes rows, so the next tick compares
                    ' against it.
                    old_value(i) = DataGridView1.Rows(historical_satır(i)).Cells(3).Value
                Else
                    Continue For
                End If
            ElseIf DataGridView1.Rows(historical_satır(i)).Cells(4).Value.ToString.StartsWith("Every Minute") And tip = "Every Minute" Then
            ElseIf DataGridView1.Rows(historical_satır(i)).Cells(4).Value.ToString.StartsWith("Every Hour") And tip = "Every Hour" Then
            ElseIf DataGridView1.Rows(historical_satır(i)).Cells(4).Value.ToString.StartsWith("Every Day") And tip = "Every Day" Then
            Else
                Continue For
            End If

            ' Marks that at least one row was selected; otherwise no statement is built.
            Quote = True
            TableIndex = Array.IndexOf(AnaSayfa.LastValueTableName, historical_tableName(i))

            ' Column names are bracketed, with "]" doubled; for example a]b becomes [a]]b].
            ValueArray(TableIndex) &= ",[" & CType(DataGridView1.Rows(historical_satır(i)).Cells(1).Value, String).Replace("]", "]]") & "]"
            Values = "" : FloatValue = 0 : DateTimefload = Nothing

            If (DataGridView1.Rows(historical_satır(i)).Cells(2).Value = "Floatpoint") Then
                FloatValue = DataGridView1.Rows(historical_satır(i)).Cells(3).Value
                ' NaN and both infinities are stored as 0, since they have no plain SQL numeric
                ' literal.
                If Single.IsNaN(FloatValue) Then FloatValue = 0
                If Single.IsNegativeInfinity(FloatValue) Then FloatValue = 0
                If Single.IsPositiveInfinity(FloatValue) Then FloatValue = 0
                ' en-US formatting keeps a dot as the decimal separator whatever the machine
                ' culture is.
                Values = FloatValue.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))
            Else
                If DataGridView1.Rows(historical_satır(i)).Cells(2).Value = "Date Time" Then
                    DateTimefload = DataGridView1.Rows(historical_satır(i)).Cells(3).Value
                    ' Years below 1000, such as an unset DateTime, are replaced by the current
                    ' time.
                    If DateTimefload.Year < 1000 Then DateTimefload = Now
                    Values = DateTimefload.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))
                Else
                    Values = DataGridView1.Rows(historical_satır(i)).Cells(3).Value.ToString
                End If
            End If
            ' Values are single-quoted, with embedded quotes doubled.
            DateArray(TableIndex) &= ",'" & Values.Replace("'", "''") & "'"
        Next
        If Quote = False Then Exit Sub

        Dim DateTmNow As DateTime = Now
        Values = DateTmNow.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))

        ' When the timer interval is not a whole number of seconds, the timestamp gets
        ' milliseconds so that rows stay distinct.
        If Cycle.Interval Mod 1000 <> 0 Then
            DateTmNow = Now
            Values = DateTmNow.ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))
            DelayTimeMillisecond = DateTmNow.Millisecond
            ' Pads to three digits: 7 becomes "007" and 45 becomes "045".
            If DelayTimeMillisecond < 10 Then
                DelayTimeMillisecond = "00" & DelayTimeMillisecond
            ElseIf DelayTimeMillisecond < 100 Then
                DelayTimeMillisecond = "0" & DelayTimeMillisecond
            End If

            If Values.EndsWith("AM") Or Values.EndsWith("PM") Then
                ' The en-US "G" text ends in " AM" or " PM", and the milliseconds go before it:
                ' "…10:15:30 PM" with 45 ms becomes "…10:15:30.045 PM".
                Values = Mid(Values, 1, Values.Length - 3) & "." & DelayTimeMillisecond & Mid(Values, Values.Length - 2, 3)
            ElseIf Values.EndsWith(CType(Now.Second, String)) Then
                ' Otherwise, when the text ends with the current second, the milliseconds are
                ' appended at the end.
                Values = Values & "." & DelayTimeMillisecond
            End If
        End If

        For TableIndex = 0 To ValueArray.Length - 1
            If ValueArray(TableIndex) <> "" Then
                ' Each table's counter in AnaSayfa.LastValue rises once per INSERT queued for it.
                AnaSayfa.LastValue(TableIndex) += 1
                SaveDateTime = " VALUES('" & Values & "'" & DateArray(TableIndex) & ")"
                ' Produces, for example, INSERT INTO T1([DateTime],[a],[b]) VALUES('ts','1','2');
                ' the leading commas in both arrays fit after the DateTime column.
                Sql = "INSERT INTO " & AnaSayfa.LastValueTableName(TableIndex) & "([DateTime]" & ValueArray(TableIndex) & ")" & SaveDateTime
                RuntimeScreen.SQLSendQuery.Add(Sql)
                ' Queries are only queued here; the SQL worker is started if idle and picks up
                ' anything already queued.
                If RuntimeScreen.SQLBackWork.IsBusy = False Then RuntimeScreen.SQLBackWork.RunWorkerAsync()
            End If
        Next TableIndex
    End Sub

    ''' <summary>
    ''' Drops every pending redundancy message and resets the retry counter.
    ''' </summary>
    Friend Sub RedArrayClear()
        RedundantQuery.Clear()
        RedundantQuery.TrimToSize()
        RedTekrarCnt = 0
    End Sub

    ''' <summary>
    ''' Builds a Chr(2)-delimited message, for example "Tag␂index␂tagname␂value␂", queues it and
    ''' starts a send if none is running.
    ''' </summary>
    Friend Sub RedValueYaz(ByVal Action As String, ByVal TagIndex As Integer, ByVal Value As String)
        Dim Query As String = ""
        If Action = "Tag" Then
            Query = Action & Chr(2) & TagIndex.ToString & Chr(2) & DataGridView1.Rows(TagIndex).Cells(1).Value.ToString & Chr(2) & Value & Chr(2)
        ElseIf Action = "Event" Then
            Query = Action & Chr(2) & Value & Chr(2)
        ElseIf Action = "Alarm" Then
            Query = Action & Chr(2) & TagIndex & Chr(2) & Value & Chr(2)
        End If

        ' The queue is capped at 65535 entries, and identical messages are queued only once.
        If RedundantQuery.Count < 65535 Then If RedundantQuery.IndexOf(Query) = -1 Then RedundantQuery.Add(Query)
        ' Only one send runs at a time. While one is busy, the message waits in RedundantQuery and
        ' the completion handler sends it in a later batch.
        If RedundantBackWork.IsBusy = False Then

            Dim lparams As New ArrayList
            lparams.Add(ControlPanel.RedPartIpTxtB.Text)
            lparams.Add(ControlPanel.RedPartPortNm.Text)
            lparams.Add(ControlPanel.RedPartTmOutNm.Text)
            lparams.Add(RedanduntIpSira)
            lparams.Add(ServerIpArray)
            lparams.Add(ServerIp2Array)
            lparams.Add(Query)
            ' A count of 0 makes the completion handler remove one entry from the head of the
            ' queue.
            lparams.Add(0)
            RedundantBackWork.RunWorkerAsync(lparams)

        End If
    End Sub

    ''' <summary>
    ''' Sends Query to the partner and reports [status, address flag, count]. Status is 1 when the
    ''' reply is exactly "OK", 0 for any other reply, and 2 when both addresses fail.
    ''' </summary>
    Private Sub RedundantBackWork_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles RedundantBackWork.DoWork
        Dim Mark As Boolean
        Dim OutArray As New ArrayList
        Dim Sonuc As Integer = 0, IpAdress As String, Port As Integer, RedundanduntIpSira As Boolean, ServerIpArray() As String, ServerIp2Array() As String
        Dim SendServer As String, Query As String, QueryCount As String

        On Error GoTo L2

        SendServer = ""

        IpAdress = e.Argument(0)
        Port = e.Argument(1)
        SendServer = IpAdress & ":" & Port

        Dim Timeout As Integer = e.Argument(2)

        RedundanduntIpSira = e.Argument(3)
        ServerIpArray = e.Argument(4)
        ServerIp2Array = e.Argument(5)
        Query = e.Argument(6)
        QueryCount = e.Argument(7)


        ' When the flag is set, the primary "ip:port" is looked up in ServerIpArray and the
        ' matching ServerIp2Array entry is used instead.
        If RedundanduntIpSira Then
            Dim SIndex As Integer = Array.IndexOf(ServerIpArray, SendServer)
            If SIndex > -1 Then
                SendServer = ServerIp2Array(SIndex)
                Dim SplitData() As String = Split(SendServer, ":")
                If SplitData.Length > 1 Then
                    IpAdress = SplitData(0)
                    Port = SplitData(1)
                End If
            End If
        End If

L0:
        Dim red_client As New System.Net.Sockets.TcpClient
        Dim ar As IAsyncResult = red_client.BeginConnect(IpAdress, Port, Nothing, Nothing)
        Dim wait As Boolean = ar.AsyncWaitHandle.WaitOne(Timeout, True)
        ' A connect timeout leaves this If and falls through to L2, the failover path.
        If wait = False Then
        Else
            If red_client.Connected = False Then GoTo L2
            red_client.ReceiveTimeout = Timeout
            red_client.SendTimeout = Timeout

            Dim stream As System.Net.Sockets.NetworkStream = red_client.GetStream()
            stream.ReadTimeout = Timeout
            stream.WriteTimeout = Timeout

            Dim fbyte(red_client.ReceiveBufferSize - 1) As Byte
            Dim Alınan As New System.Text.StringBuilder
            ' The message is prefixed with "Redundant"␂ and encoded with the system default code
            ' page.
            Dim sendb() As Byte = System.Text.Encoding.Default.GetBytes("Redundant" & Chr(2) & Query)
            stream.Write(sendb, 0, sendb.Length)
            Dim backcnt As Integer = 0
            ' Reads until the stream reports no more pending data; the 1 ms sleep gives the rest
            ' of a reply time to arrive.
            Do
                backcnt = stream.Read(fbyte, 0, fbyte.Length)
                System.Threading.Thread.Sleep(1)
                Alınan.AppendFormat("{0}", System.Text.Encoding.Default.GetString(fbyte, 0, backcnt))
            Loop While stream.DataAvailable = True
            If Alınan.ToString = "OK" Then Sonuc = 1

            stream.Close()
            red_client.Close()

            ' The count is passed back unchanged so the completion handler knows how many queued
            ' entries this send covered.
            OutArray.Add(Sonuc)
            OutArray.Add(RedundanduntIpSira)
            OutArray.Add(QueryCount)
            e.Result = OutArray

            If RedundantBackWork.CancellationPending = True Then
                e.Cancel = True
            End If

            Exit Sub

        End If

' Failure path. Mark allows one switch to the other address, so a failing pair is tried at most
' twice per run.
L2:

        On Error Resume Next
        If red_client IsNot Nothing Then red_client.Close()
        If Mark = False And SendServer <> "" Then
            Mark = True
            If RedundanduntIpSira Then
                Dim SIndex As Integer = Array.IndexOf(ServerIp2Array, SendServer)
                If SIndex > -1 Then
                    SendServer = ServerIpArray(SIndex)
                    RedundanduntIpSira = False
                    Dim SplitData() As String = Split(SendServer, ":")

                    If SplitData.Length > 1 Then
                        IpAdress = SplitData(0)
                        Port = SplitData(1)
                        GoTo L0
                    End If
                End If
            Else
                Dim SIndex As Integer = Array.IndexOf(ServerIpArray, SendServer)
                If SIndex > -1 Then
                    SendServer = ServerIp2Array(SIndex)
                    RedundanduntIpSira = True
                    Dim SplitData() As String = Split(SendServer, ":")
                    If SplitData.Length > 1 Then
                        IpAdress = SplitData(0)
                        Port = SplitData(1)
                        GoTo L0
                    End If
                End If
            End If
        End If

        ' Status 2 means neither address answered, and the flag still reflects the last address
        ' tried.
        Sonuc = 2
        OutArray.Add(Sonuc)
        OutArray.Add(RedundanduntIpSira)
        OutArray.Add(QueryCount)
        e.Result = OutArray

        If RedundantBackWork.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It removes acknowledged messages, sends the next batch, or retries
    ''' after a failure.
    ''' </summary>
    Private Sub RedundantBackWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles RedundantBackWork.RunWorkerCompleted
        On Error Resume Next
        If e.Cancelled = True Then Exit Sub
        Dim Sonuc As Integer = e.Result(0)

        ' The address flag is kept so the next send starts from whichever address was used last.
        RedanduntIpSira = e.Result(1)

        If Sonuc = 1 Then
            AnaSayfa.RedConnFault = False
            RedTekrarCnt = 0
            If RedundantQuery.Count > 0 Then
                Dim I As Integer
                ' Removes count+1 entries from the head. A count of 4 removes five, matching the
                ' five messages sent.
                For I = 0 To e.Result(2)
                    RedundantQuery.RemoveAt(0)
                Next
                RedundantQuery.TrimToSize()
                If RedundantQuery.Count > 0 Then
                    Dim lparams As New ArrayList
                    lparams.Add(ControlPanel.RedPartIpTxtB.Text)
                    lparams.Add(ControlPanel.RedPartPortNm.Text)
                    lparams.Add(ControlPanel.RedPartTmOutNm.Text)
                    lparams.Add(RedanduntIpSira)
                    lparams.Add(ServerIpArray)
                    lparams.Add(ServerIp2Array)
                    Dim TmpQue As String = RedundantQuery(0)
                    For I = 1 To RedundantQuery.Count - 1
                        If I > 1000 Then Exit For
                        TmpQue &= RedundantQuery(I)
                    Next
                    lparams.Add(TmpQue)
                    lparams.Add(I - 1)
                    RedundantBackWork.RunWorkerAsync(lparams)
                End If
            End If
        Else
            ' Both status 0 (any reply other than "OK") and status 2 count as a failure.
            AnaSayfa.RedConnFault = True
            ' Resends the current head batch, up to seven times in a row; a success resets the
            ' counter.
            If RedTekrarCnt < 7 Then
                RedTekrarCnt += 1
                If RedundantQuery.Count > 0 Then
                    Dim lparams As New ArrayList
                    lparams.Add(ControlPanel.RedPartIpTxtB.Text)
                    lparams.Add(ControlPanel.RedPartPortNm.Text)
                    lparams.Add(ControlPanel.RedPartTmOutNm.Text)
                    lparams.Add(RedanduntIpSira)
                    lparams.Add(ServerIpArray)
                    lparams.Add(ServerIp2Array)
                    Dim I As Integer
                    Dim TmpQue As String = RedundantQuery(0)
                    For I = 1 To RedundantQuery.Count - 1
                        If I > 1000 Then Exit For
                        TmpQue &= RedundantQuery(I)
                    Next
                    lparams.Add(TmpQue)
                    lparams.Add(I - 1)
                    RedundantBackWork.RunWorkerAsync(lparams)
                End If
            Else
                ' After seven failed attempts, all pending messages are discarded.
                RedArrayClear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the next free default name. With Tag_3, Tag_12 and Tag_x it gives Tag_13; with no
    ''' Tag_ names it gives Tag_1.
    ''' </summary>
    Public Function tag_name_bul(ByVal TagName As ArrayList) As Object
        On Error Resume Next
        Dim say As Integer
        Dim suanki_tag_num As String
        Dim max_tag_num As Integer
        For say = 0 To TagName.Count - 1
            If TagName(say) <> "" Then
                If TagName(say).ToString.StartsWith("Tag_") Then
                    If TagName(say).ToString.Length > 4 Then
                        ' Takes everything after "Tag_"; only numeric suffixes take part in the
                        ' maximum.
                        suanki_tag_num = Mid(TagName(say), 5, TagName(say).ToString.Length - 4)
                        If IsNumeric(suanki_tag_num) Then If suanki_tag_num > max_tag_num Then max_tag_num = suanki_tag_num
                    End If
                End If
            End If
        Next
        tag_name_bul = "Tag_" + CType(max_tag_num + 1, String)
    End Function

    ''' <summary>
    ''' Maps a .NET type name to the label shown in the grid; unknown names give "". The labels must
    ''' match exactly the strings other code tests, such as "Floatpoint" and "Date Time" in
    ''' historical_yaz.
    ''' </summary>
    Public Function value_typ_conv(ByVal inp As String) As Object
        Select Case inp
            Case "System.Boolean"
                Return "Boolean"
            Case "System.Byte"
                Return "Usigned int8"
            Case "System.SByte"
                Return "Signed int8"
            Case "System.UInt16"
                Return "Usigned int16"
            Case "System.Int16"
                Return "Signed int16"
            Case "System.UInt32"
                Return "Usigned int32"
            Case "System.Int32"
                Return "Signed int32"
            Case "System.Single"
                Return "Floatpoint"
            Case "System.String"
                Return "String"
            Case "System.DateTime"
                Return "Date Time"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Inverse of value_typ_conv, returning "" for an unknown label.
    ''' </summary>
    Public Function typ_value_conv(ByVal inp As String) As Object
        Select Case inp
            Case "Boolean"
                Return "System.Boolean"
            Case "Usigned int8"
                Return "System.Byte"
            Case "Signed int8"
                Return "System.SByte"
            Case "Usigned int16"
                Return "System.UInt16"
            Case "Signed int16"
                Return "System.Int16"
            Case "Usigned int32"
                Return "System.UInt32"
            Case "Signed int32"
                Return "System.Int32"
            Case "Floatpoint"
                Return "System.Single"
            Case "String"
                Return "System.String"
            Case "Date Time"
                Return "System.DateTime"
            Case Else
                Return ""
        End Select

    End Function


    ''' <summary>
    ''' Collects the rows whose column 4 asks for logging ("Periodically,Table1", "Changes,Table1",
    ''' "Every Minute,Table1", …) with their tables, for historical_yaz.
    ''' </summary>
    Private Sub historical_doldur()
        ' All arrays and mode flags are rebuilt from scratch, so removed rows stop being logged.
        historical_satır_cnt = 0
        ReDim historical_satır(-1)
        ReDim historical_tableName(-1)
        ReDim old_value(-1)
        periodic_var = False : every_min_var = False : every_hour_var = False : every_day_var = False
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Column 4 holds "mode,table". Entries without a table part, and trigger modes, are
            ' not logged here.
            Dim h() As String = Split(CStr(DataGridView1.Rows(i).Cells(4).Value), ",")
            If h.Length < 2 Or h(0).StartsWith("Trig") Then Continue For
            ReDim Preserve historical_satır(historical_satır_cnt)
            ReDim Preserve historical_tableName(historical_satır_cnt)
            ReDim Preserve old_value(historical_satır_cnt)
            historical_satır(historical_satır_cnt) = i
            historical_tableName(historical_satır_cnt) = h(1)
            ' Chr(2) is a seed that real values are unlikely to equal, so the first Changes check
            ' writes the current value.
            old_value(historical_satır_cnt) = Chr(2)
            historical_satır_cnt += 1
            ' Changes rows share the Periodically flag, because historical_yaz("Periodically")
            ' handles both.
            If h(0) = "Periodically" Or h(0) = "Changes" Then periodic_var = True
            If h(0) = "Every Minute" Then every_min_var = True
            If h(0) = "Every Hour" Then every_hour_var = True
            If h(0) = "Every Day" Then every_day_var = True
        Next
    End Sub

    ''' <summary>
    ''' Logging clock of the runtime: Periodically and Changes rows each tick (ControlPanel's
    ''' recording period), the others when the minute, hour or day turns.
    ''' </summary>
    Private Sub Cycle_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cycle.Tick
        If periodic_var Then historical_yaz("Periodically")
        ' Checking hour and date as well catches a turn where the minute number happens to repeat,
        ' for example ticks one hour apart. cycle_son moves only when something turned.
        If Now.Minute <> cycle_son.Minute Or Now.Hour <> cycle_son.Hour Or Now.Date <> cycle_son.Date Then
            If every_min_var Then historical_yaz("Every Minute")
            ' An hour or day call needs its own unit to have changed, not just the minute.
            If every_hour_var And Now.Hour <> cycle_son.Hour Then historical_yaz("Every Hour")
            If every_day_var And Now.Date <> cycle_son.Date Then historical_yaz("Every Day")
            cycle_son = Now
        End If
    End Sub
    ''' <summary>
    ''' Starts at form creation, so the first minute, hour or day turn is measured from then.
    ''' </summary>
    Private cycle_son As DateTime = Now

End Class
