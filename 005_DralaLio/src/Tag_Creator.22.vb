Imports System.Resources
Imports Neodynamic.SDK.Barcode
Imports Fenvovo.ClientAce.OpcDaClient
Imports RtuServer
Imports PpiServer
Imports MpiServer
Imports Profinet
Imports HostLink
Imports Mewtocol
Imports RtuSlave


Partial Public Class Tag_Creator
    Inherits System.Windows.Forms.Form


#Region "Mewtocol"
    ''' <summary>
    ''' Every station gets both flags cleared, with no license or tag list check.
    ''' </summary>
    Friend Sub MewtocolDisconnect()
        Dim cont As Control
        Dim xcont As Object
        For Each cont In SplitContainer10.Panel2.Controls
            xcont = cont
            xcont.AutoStart_ = False
            xcont.Connect_ = False
        Next
    End Sub


    Function MewtocolConnec(ByVal connect As Boolean)
        Dim cont As Control
        Dim xcont As Object
        Dim sayac As Integer
        Dim i, indx As Integer
        Try
            ' A starter license returns before any station or node colour is touched.
            If AnaSayfa.Basic = False Then
                MsgBox("You have a starter license! You can not using Plc driver.")
                Return False
            End If

            ' Clears failure marks from an earlier run before stations reconnect.
            For i = 0 To TreeView8.Nodes.Count - 1
                TreeView8.Nodes(i).BackColor = Color.White
            Next

            ' A single station whose TagListErr_ is False aborts the whole call before any station
            ' is connected.
            For Each cont In SplitContainer10.Panel2.Controls        'önce processview ı kontrol et
                xcont = cont
                sayac = sayac + 1
                If xcont.TagListErr_ = False Then
                    Return False
                End If
            Next

            sayac = 0
            For Each cont In SplitContainer10.Panel2.Controls         ' her istasyon akisini al
                xcont = cont
                Dim arry As Array = xcont.TagList_
                ' TagList_ is read as a two-dimensional array whose second dimension is the tag
                ' count, so Length / 7 is the number of tags. For example, Length 70 gives tags 0
                ' to 9. Row 4 holds the tag name matched against TagTableTagName.
                Dim indexArray(CInt((arry.Length / 7) - 1)) As Integer
                For j As Integer = 0 To CInt((arry.Length / 7) - 1)
                    indx = -1
                    indx = Array.IndexOf(TagTableTagName, arry(4, j))
                    indexArray(j) = indx
                Next
                ' MainTagIndex maps a station tag position to its grid row. ReadValue and the
                ' value_yaz writers depend on this mapping.
                xcont.MainTagIndex = indexArray
                sayac = sayac + 1

                ' AutoStart_ and Connect_ are always set to the same flag.
                xcont.AutoStart_ = connect
                xcont.Connect_ = connect
            Next
        Catch ex As Exception
            ' Stations handled before an exception keep their new Connect_ state; only the return
            ' value reports the failure.
            Return False
        End Try

        Return True
    End Function

    Private Sub Mewtocol1_Connected_(ByVal sender As Object, ByVal status As Boolean)
        On Error GoTo err1
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        ' Nodes are matched by text against the sender's name. Connected clears the mark to White,
        ' while TimeOut and GenericErr set it to Salmon.
        For i As Integer = 0 To TreeView8.Nodes.Count - 1
            If TreeView8.Nodes(i).Text = sender.name Then
                TreeView8.Nodes(i).BackColor = Color.White
            End If
        Next

err1:
    End Sub

    Private Sub Mewtocol1_TimeOut_(ByVal sender As Object, ByVal StationName As String)
        On Error GoTo err1
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        For i As Integer = 0 To TreeView8.Nodes.Count - 1
            If TreeView8.Nodes(i).Text = sender.name Then
                TreeView8.Nodes(i).BackColor = Color.Salmon
            End If
        Next

err1:
    End Sub

    Private Sub Mewtocol1_GenericErr_(ByVal sender As Object, ByVal Message As String)
        On Error GoTo err1
        If AnaSayfa.RuntimeAcik = True Then Exit Sub

        For i As Integer = 0 To TreeView8.Nodes.Count - 1
            If TreeView8.Nodes(i).Text = sender.name Then
                TreeView8.Nodes(i).BackColor = Color.Salmon
                ' GenericErr colours only the first matching node; the other handlers colour every
                ' match.
                Exit For
            End If
        Next
err1:
    End Sub

    Private Sub Mewtocol1_ReadValue_(ByVal sender As Object, ByVal TagId As UInt32, ByVal Value As String)
        If Connected = False Then Exit Sub
        ' TagId is the station tag position; MainTagIndex turns it into the grid row.
        ValueRead(sender.MainTagIndex(TagId), Value)
    End Sub
#End Region


    Friend Sub ValueRead(ByVal index As Integer, ByVal value As String)
        On Error Resume Next
        If index < 0 Or index > (DataGridView1.RowCount - 1) Then Exit Sub
        ' Booleans become "1"/"0" before the comparison, so a driver reporting "True" matches a
        ' cell already holding 1.
        If value = "True" Then value = 1
        If value = "False" Then value = 0
        ' An unchanged value returns here, so OldGoodValue and every downstream write happen only
        ' on a change.
        If DataGridView1.Rows(index).Cells(3).Value = value Then Exit Sub

        OldGoodValue = DataGridView1.Rows(index).Cells(3).Value
        DataGridView1.Rows(index).Cells(3).Value = value
        ' TagTableTagValue is kept parallel to the grid rows by index.
        TagTableTagValue(index) = value
        If ControlPanel.EnbRedCheckBox.Checked Then RedValueYaz("Tag", index, value)

        ' The grid and table are updated even while disconnected; only forwarding to servers,
        ' runtime and scaling needs Connected.
        If Connected = False Then Exit Sub

        ' below code is bind according to tag write to plc check box
        If DataGridView1.Rows(index).Cells(6).Value <> "" Then
            ' A non-empty column 6 means the tag is bound to one or more TCP servers.
            TcpWriteValue(index, "")  ' ise yaz
        End If

        ' In runtime mode the bit and scale handling below is skipped.
        If AnaSayfa.RuntimeAcik = True Then
            RuntimeScreen.val_geldi(index)
            BitInTag_val_yaz(index)
            Exit Sub
        End If
        If DataGridView1.Rows(index).Cells(0).Value.ToString.StartsWith("Bit") Then
            BitInTag_Bit_Yaz(index)
        Else
            BitInTag_val_yaz(index)

            If DataGridView1.Rows(index).Cells(0).Value.ToString.StartsWith("Internal\Scale") Then
                scaled_value_yaz(index)
            ElseIf DataGridView1.Rows(index).Cells(1).Tag = "ScaleMainTag" Then
                scale_Value_yaz(index)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike ValueRead, there is no range or unchanged check here, and the value is also pushed
    ''' back to the device through ValueWriteToPlc.
    ''' </summary>
    Friend Sub ValueReadFromTcp(ByVal index As Integer, ByVal value As String)
        '----- This is executed if the value is petch via history-reading frm tcpserver---- 
        On Error Resume Next
        OldGoodValue = DataGridView1.Rows(index).Cells(3).Value
        DataGridView1.Rows(index).Cells(3).Value = value
        TagTableTagValue(index) = value
        If ControlPanel.EnbRedCheckBox.Checked Then RedValueYaz("Tag", index, value)

        If Connected = False Then Exit Sub

        If DataGridView1.Rows(index).Cells(0).Value.ToString.StartsWith("Bit") Then
            BitInTag_Bit_Yaz(index)
        Else
            'one thing which is different in this method: It uses old good write values. Not the datagrid-values     
            'so, no need to decide, whether you shall write new or old good-value-from-datagrid to the plc or table 
            ValueWriteToPlc(index)   'write the old good value to the plc or table

            BitInTag_val_yaz(index)   'it is just a correction of any f*ckup (old stable code)
            'below code do the indirect read. That is if the cell starts with internal\sacle then it scales value
            If DataGridView1.Rows(index).Cells(0).Value.ToString.StartsWith("Internal\Scale") Then
                scaled_value_yaz(index)
            ElseIf DataGridView1.Rows(index).Cells(1).Tag = "ScaleMainTag" Then
                scale_Value_yaz(index)
            End If
        End If
        '-----end of tcp-history-write----
    End Sub

    ''' <summary>
    ''' The first write for a row that reaches its station caches the station control in
    ''' Cells(0).Tag. Later writes skip the prefix dispatch and go straight to Value_.
    ''' </summary>
    Friend Sub ValueWriteToPlc(ByVal index As Integer)
        'Occurs when tcp-server connects as 'write' after tcp-client requested a 'write'
        Dim tagname As String
        Dim indx As Integer
        If DataGridView1.Rows(index).Cells(0).Tag Is Nothing Then
            ' Dispatch uses only the first five characters of column 0, so case labels such as
            ' "OPC /" must match exactly, including the space and slash.
            tagname = Mid(DataGridView1.Rows(index).Cells(0).Value.ToString, 1, 5)
            Select Case tagname
                Case "Inter"
                    'Internal tag we don't need to write anything now, because we changed the value already before the read-event started
                Case "OPC /"  'When startswitch is a OPC-Tag  -- dont remove this note
                    opc_value_yaz(index)
                Case "Rtu N"  'When startswitch is a Rtu-Tag
                    rtu_value_yaz(index)
                Case "Profi"  'When startswitch is a Profinet-Tag
                    profinet_value_yaz(index)
                Case "Hostl"  'When startswitch is a Hostlink-Tag
                    hostlink_value_yaz(index)
                Case "Mewto"  'When startswitch is a Mewtocol-Tag
                    mewtocol_value_yaz(index)
                Case "Ppi N"  'When startswitch is a Siemens-Ppi-Tag
                    ppi_value_yaz(index)
                Case "Mpi N"  'When startswitch is a Siemens-S7-300/400-Tag
                    mpi_value_yaz(index)
                Case "Rtu S"  'When startswitch is a Rtu-Slave
                    rtu_slv_value_yaz(index)
            End Select
        Else
            ' -1 means this row is not in the cached station's tag list, and nothing is written.
            indx = Array.IndexOf(DataGridView1.Rows(index).Cells(0).Tag.MainTagIndex, index)
            If indx > -1 Then
                DataGridView1.Rows(index).Cells(0).Tag.Value_(indx) = DataGridView1.Rows(index).Cells(3).Value
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each driver's station controls live in their own panel: PPI in SplitContainer1, RTU in 6,
    ''' MPI in 5, Profinet in 8, Hostlink in 9, Mewtocol in 10 and RTU slave in 7. The control is
    ''' found by the full column-0 text as its name.
    ''' </summary>
    Friend Sub ppi_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer1.Panel2.Controls(gname)
        ' araindex is the row's position in the station tag list; -1 means the row belongs to no
        ' tag of that station.
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub

    Friend Sub rtu_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer6.Panel2.Controls(gname)
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub

    Friend Sub mpi_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer5.Panel2.Controls(gname)
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub

    Friend Sub profinet_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer8.Panel2.Controls(gname)
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub

    Friend Sub hostlink_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer9.Panel2.Controls(gname)
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub

    Friend Sub mewtocol_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer10.Panel2.Controls(gname)
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub

    Friend Sub rtu_slv_value_yaz(ByVal index As Integer)
        On Error Resume Next
        Dim araindex As Integer
        Dim gcont As Object
        Dim gname As String = DataGridView1.Rows(index).Cells(0).Value.ToString
        gcont = SplitContainer7.Panel2.Controls(gname)
        araindex = Array.IndexOf(gcont.MainTagIndex, index)
        If araindex > -1 Then
            gcont.Value_(araindex) = DataGridView1.Rows(index).Cells(3).Value
            DataGridView1.Rows(index).Cells(0).Tag = gcont
        End If
    End Sub


    Friend Sub opc_value_yaz(ByVal index As Integer)
        On Error GoTo err1
        Dim indx As Integer
        ' OpcTagNameList, OpcWriteItem and OpcWriteServer are parallel arrays indexed by the
        ' column-1 name. Rows without a write item are skipped, and the WriteItem result is not
        ' acted on.
        indx = Array.IndexOf(OpcTagNameList, DataGridView1.Rows(index).Cells(1).Value)
        If indx > -1 Then
            If Not IsNothing(OpcWriteItem(indx)) Then
                Dim value = DataGridView1.Rows(index).Cells(3).Value.ToString
                If Not OpcWriteServer(indx).WriteItem(OpcWriteItem(indx), value) Then
                End If
            End If
        End If
err1:
    End Sub

    ''' <summary>
    ''' Column 6 holds server entries separated by "\", each starting with "server/". The last piece
    ''' after the final "\" is never read, so "SrvA/5\SrvB/7\" splits into {"SrvA/5","SrvB/7",""}
    ''' and yields SrvA and SrvB.
    ''' </summary>
    Private Sub ServerTagTest()
        On Error Resume Next ' gecici
        TreeView1.Nodes.Clear()
        DisableServer.Clear()
        DisableServer.TrimToSize()
        TcpIp_Query.Clear()
        TcpIp_Query.TrimToSize()
        TcpIpTagIndex.Clear()
        TcpIpTagIndex.TrimToSize()
        Dim id, j As Integer
        Dim serverNames As ArrayList = New ArrayList
        For id = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(id).Cells(6).Value <> "" Then  'placek yaz( template index olarak yaz(gercek index))
                Dim serverEntries() As String = Split(DataGridView1.Rows(id).Cells(6).Value, "\")
                For j = 0 To serverEntries.Length - 2
                    Dim entryParts() As String = Split(serverEntries(j), "/")
                    ' Server names are kept distinct in first-seen order. A name's position here
                    ' is the server id used by TcpComError, TcpRestartServer, TcpReadBlock,
                    ' TcpIpTagIndex and TcpIp_Query.
                    If serverNames.IndexOf(entryParts(0)) = -1 Then
                        serverNames.Add(entryParts(0))
                    End If
                Next
            End If
        Next
        ' TcpIp_Query(0) holds the server names and TcpIp_Query(1) holds one string per server,
        ' starting empty. Both lists stay parallel by server id.
        TcpIp_Query.Add(New ArrayList)
        TcpIp_Query.Add(New ArrayList)
        ' With no servers, ReDim to -1 gives empty arrays, so the Length check below exits before
        ' any worker or dialog starts.
        ReDim TcpComError(serverNames.Count - 1)
        ReDim TcpRestartServer(serverNames.Count - 1)
        ReDim TcpReadBlock(serverNames.Count - 1)
        For id = 0 To serverNames.Count - 1
            TcpIp_Query(0).Add(serverNames(id))
            TcpIp_Query(1).Add("")
            TcpIpTagIndex.Add(New ArrayList)
            TcpReadBlock(id) = False
            TcpComError(id) = 0
            TcpRestartServer(id) = 0
        Next


        SrvSenkCallList.Clear()
        SrvSenkCallList.TrimToSize()
        If TcpComError.Length = 0 Then Exit Sub

        For id = 0 To TcpComError.Length - 1
            SrvSenkCallList.Add(TcpIp_Query(0)(id))
            TcpComError(id) = 0
            Dim SendTask As ArrayList = New ArrayList
            ' CreateBackWorkServer reads this list by position, so the item order 0 to 6 must not
            ' change.
            SendTask.Add(id)   '0
            SendTask.Add(ControlPanel.NumericUpDown6.Value)  '1
            ' Chr(2) is appended to the request text as sent.
            SendTask.Add("Tag List" & Chr(2))                '2
            SendTask.Add("TagList")                         '3
            SendTask.Add(-1)                                 '4
            SendTask.Add(False)                              '5
            SendTask.Add(ControlPanel.NumericUpDown19.Value) '6
            CreateBackWorkServer(SendTask)
        Next
        ' Polling: reads and writes take turns, so each is sent once per poll time (NumericUpDown7).
        TcpTimer.Interval = ControlPanel.NumericUpDown7.Value / 2
        TcpTimer.Enabled = True

        ControlPanel.ProgFormYap("Please wait while! Server connection and tag configuration verify.")
        ' ShowDialog blocks until the progress form closes; its result is ignored.
        If ControlPanel.prog_form.ShowDialog() = Windows.Forms.DialogResult.OK Then
        End If
    End Sub


    ''' <summary>
    ''' Connects the tags to their sources: checks the tag table, marks the sources of scaled tags,
    ''' collects the historical tags, asks the servers this program is a client of for their tags,
    ''' and starts every configured PLC network and OPC server. runtime: called by the runtime
    ''' start, so the historical log (Cycle) runs too.
    ''' </summary>
    Friend Sub connection_ac(ByVal runtime As Boolean)
        Tag_table_test()
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If CStr(DataGridView1.Rows(i).Cells(1).Tag) = "ScaleMainTag" Then DataGridView1.Rows(i).Cells(1).Tag = Nothing
        Next
        ' Bit tags ("Bit\main\bit"): MainTagRow gives a bit row its main row, ChildTagRow a main row
        ' its bit rows (each followed by Chr(2)), for BitInTag_val_yaz and BitInTag_Bit_Yaz.
        ReDim MainTagRow(DataGridView1.RowCount - 1)
        ReDim ChildTagRow(DataGridView1.RowCount - 1)
        For i As Integer = 0 To DataGridView1.RowCount - 1
            Dim st() As String = Split(CStr(DataGridView1.Rows(i).Cells(0).Value), "\")
            If st.Length > 6 AndAlso st(0) = "Internal" AndAlso st(1) = "Scale" Then
                Dim kaynak As Integer = Array.IndexOf(TagTableTagName, st(2))
                If kaynak > -1 Then DataGridView1.Rows(kaynak).Cells(1).Tag = "ScaleMainTag"
            ElseIf st.Length > 2 AndAlso st(0) = "Bit" Then
                Dim ana As Integer = Array.IndexOf(TagTableTagName, st(1))
                If ana > -1 Then
                    MainTagRow(i) = ana
                    ChildTagRow(ana) &= i & Chr(2)
                End If
            End If
        Next
        historical_doldur()
        Connected = True
        ServerTagTest()
        If SplitContainer5.Panel2.Controls.Count > 0 Then MpiConnec(True)
        If SplitContainer6.Panel2.Controls.Count > 0 Then RtuConnec(True)
        If SplitContainer1.Panel2.Controls.Count > 0 Then PpiConnec(True)
        If SplitContainer7.Panel2.Controls.Count > 0 Then RtuSlvConnec(True)
        If SplitContainer8.Panel2.Controls.Count > 0 Then ProfinetConnec(True)
        If SplitContainer9.Panel2.Controls.Count > 0 Then HostlinkConnec(True)
        If SplitContainer10.Panel2.Controls.Count > 0 Then MewtocolConnec(True)
        If OPC_TO_WIN_Grid.RowCount > 0 Then All_opc_connect()
        If runtime Then
            Cycle.Interval = ControlPanel.NumericUpDown4.Value
            Cycle.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Before the project is saved: ends any edit in the grids and checks the tag table again.
    ''' </summary>
    Friend Sub Tag_Creator_kapaniyor()
        DataGridView1.EndEdit()
        OPC_TO_WIN_Grid.EndEdit()
        Tag_table_test()
    End Sub

    ''' <summary>
    ''' A scaled tag (row index, "Internal\Scale\source\min\max\scaledMin\scaledMax\decimals") was
    ''' written: its source tag gets the value back in the source range (with its bit tags) and is
    ''' sent on.
    ''' </summary>
    Friend Sub scaled_value_yaz(ByVal index As Integer)
        Dim st() As String = Split(CStr(DataGridView1.Rows(index).Cells(0).Value), "\")
        Dim kaynak As Integer = Array.IndexOf(TagTableTagName, st(2))
        If kaynak < 0 Or st.Length < 7 Then Exit Sub
        Dim oran As Double = (Val(st(4)) - Val(st(3))) / (Val(st(6)) - Val(st(5)))
        Dim ham As Double = (Val(DataGridView1.Rows(index).Cells(3).Value) - Val(st(5))) * oran + Val(st(3))
        If CStr(DataGridView1.Rows(kaynak).Cells(2).Value) <> "Floatpoint" Then ham = Math.Round(ham)
        If DataGridView1.Rows(kaynak).Cells(3).Value = CStr(ham) Then Exit Sub
        ValueRead(kaynak, CStr(ham))
        ValueWriteToPlc(kaynak)
    End Sub

    ''' <summary>
    ''' A source of scaled tags (row index) changed: each scaled tag on it gets the value in its
    ''' range, rounded to its decimals.
    ''' </summary>
    Friend Sub scale_Value_yaz(ByVal index As Integer)
        For i As Integer = 0 To DataGridView1.RowCount - 1
            Dim st() As String = Split(CStr(DataGridView1.Rows(i).Cells(0).Value), "\")
            If st.Length > 6 AndAlso st(0) = "Internal" AndAlso st(1) = "Scale" AndAlso st(2) = CStr(DataGridView1.Rows(index).Cells(1).Value) Then
                Dim oran As Double = (Val(st(6)) - Val(st(5))) / (Val(st(4)) - Val(st(3)))
                Dim deger As Double = (Val(DataGridView1.Rows(index).Cells(3).Value) - Val(st(3))) * oran + Val(st(5))
                If st.Length > 7 Then deger = Math.Round(deger, CInt(Val(st(7))))
                DataGridView1.Rows(i).Cells(3).Value = CStr(deger)
                TagTableTagValue(i) = CStr(deger)
            End If
        Next
    End Sub

End Class
