Imports System.IO
Imports System.Threading

''' <summary>
''' The tag editor and polling frame shared by the PLC drivers that Tag_Creator places in its
''' network tabs (MpiServer, RtuServer_, Profinet, HostLink_). It keeps the public members those
''' drivers have in common: the tag list in Tag_Creator's layout (station, group, cycle, address,
''' name, type, value and, for Profinet, length), the settings file in NodeKaydet's format, the
''' licence key check and the group switches. Each driver adds its link and address rules.
''' </summary>
Public MustInherit Class DriverPanel
    Inherits UserControl

    Public AutoStart_ As Boolean
    Public FileName_ As String = ""
    Public MainTagIndex() As Integer
    Public LastGoodValueTime(-1) As DateTime

    Protected WithEvents ToolStrip1 As New ToolStrip
    Protected WithEvents OpenButton As New ToolStripButton("Open")
    Protected WithEvents SaveButton As New ToolStripButton("Save")
    Protected WithEvents Connect As New ToolStripButton("Connect")
    Protected WithEvents DisConnect As New ToolStripButton("Disconnect")
    Protected NetText As New TextBox
    Protected WithEvents DataGridView1 As New DataGridView
    Protected StatusStrip1 As New StatusStrip
    Protected StatusText As New ToolStripStatusLabel

    Protected Tags() As TagDef = {}
    Private ReadOnly Fields As Integer
    Private ReadOnly Suffix As String
    Private NotAvaTagName As Array = New String() {}
    Private DerlemeZaman As Date = Now
    Private TimeOutCnt As Integer
    Private QueryCnt As Integer
    Private Worker As Thread
    Private Running As Boolean
    Private Sync As SynchronizationContext
    Private ReadOnly Writes As New Queue(Of Object())
    Private ReadOnly GroupOff As New List(Of String)
    Private ReadOnly Failed As New Dictionary(Of String, Boolean)

    ''' <summary>Reads one tag and returns its bytes, high byte first (a Boolean is one byte 0 or 1).
    ''' A TimeoutException means the station did not answer; any other exception drops the link.</summary>
    Protected MustOverride Function ReadTag(ByVal t As TagDef) As Byte()
    Protected MustOverride Sub WriteTag(ByVal t As TagDef, ByVal data As Byte())
    Protected MustOverride Sub OpenLink()
    Protected MustOverride Sub CloseLink()
    Protected MustOverride Function ParseAddress(ByVal t As TagDef) As Boolean
    Protected MustOverride Sub RaiseRead(ByVal TagId As UInteger, ByVal Value As String)
    Protected MustOverride Sub RaiseConnected(ByVal Status As Boolean)
    Protected MustOverride Sub RaiseTimeOut(ByVal StationName As String)
    Protected MustOverride Sub RaiseGenericErr(ByVal Message As String)
    ''' <summary>True where 32-bit values stand low word first (Omron).</summary>
    Protected SwapWords As Boolean

    Protected Sub New(ByVal LicenceSuffix As String, ByVal NetHint As String, ByVal NetDefault As String, ByVal Types As String(), ByVal HasStation As Boolean, ByVal FieldCount As Integer)
        Suffix = LicenceSuffix
        Fields = FieldCount
        Dim heads() As String = {"Station", "Group", "Cycle", "Address", "Tag Name", "Value Type", "Value", "Length"}
        For i As Integer = 0 To Fields - 1
            Dim c As DataGridViewColumn
            If i = 5 Then
                Dim cb As New DataGridViewComboBoxColumn
                cb.Items.AddRange(Types)
                c = cb
            Else
                c = New DataGridViewTextBoxColumn
            End If
            c.HeaderText = heads(i)
            c.Name = heads(i)
            DataGridView1.Columns.Add(c)
        Next
        DataGridView1.Columns(0).Visible = HasStation
        DataGridView1.Dock = DockStyle.Fill
        NetText.Dock = DockStyle.Top
        NetText.Text = NetDefault
        Dim hint As New Label With {.Text = "Network: " & NetHint, .Dock = DockStyle.Top, .AutoSize = True}
        ToolStrip1.Items.AddRange(New ToolStripItem() {OpenButton, SaveButton, Connect, DisConnect})
        DisConnect.Enabled = False
        StatusStrip1.Items.Add(StatusText)
        Controls.Add(DataGridView1)
        Controls.Add(NetText)
        Controls.Add(hint)
        Controls.Add(ToolStrip1)
        Controls.Add(StatusStrip1)
    End Sub

#Region "Tag list"
    Public Function TagList_()
        Dim n As Integer = DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
        Dim list(Fields - 1, n - 1) As String
        For r As Integer = 0 To n - 1
            For c As Integer = 0 To Fields - 1
                list(c, r) = DataGridView1.Rows(r).Cells(c).Value
            Next
        Next
        Return list
    End Function

    ''' <summary>Checks every row (address, unique name not used by other networks, type) and
    ''' marks the faulty cells; False when any row is faulty.</summary>
    Public Function TagListErr_()
        Dim ok As Boolean = True, names As New List(Of String)
        For Each t As TagDef In BuildTags()
            Dim row As DataGridViewRow = DataGridView1.Rows(t.Index)
            row.Cells(3).ErrorText = If(ParseAddress(t) AndAlso (t.Bit < 0) = (t.Type <> "Boolean"), "", "Wrong Adress!")
            row.Cells(4).ErrorText = If(t.Name = "" OrElse names.Contains(t.Name) OrElse Array.IndexOf(NotAvaTagName, t.Name) > -1, "Wrong Tag Name!", "")
            row.Cells(5).ErrorText = If(CType(DataGridView1.Columns(5), DataGridViewComboBoxColumn).Items.Contains(t.Type), "", "Wrong value type!")
            names.Add(t.Name)
            If row.Cells(3).ErrorText & row.Cells(4).ErrorText & row.Cells(5).ErrorText <> "" Then ok = False
        Next
        Return ok
    End Function

    Public Sub NotAvailableTagName(ByVal TagName As System.Array)
        NotAvaTagName = TagName
    End Sub

    Private Function BuildTags() As List(Of TagDef)
        Dim l As New List(Of TagDef), list As String(,) = TagList_()
        For r As Integer = 0 To list.GetLength(1) - 1
            Dim t As New TagDef With {.Index = r, .Station = list(0, r) & "", .Group = list(1, r) & "", .Address = (list(3, r) & "").Trim.ToUpper, .Name = list(4, r) & "", .Type = list(5, r) & ""}
            t.Unit = Val(t.Station)
            t.Cycle = Val(System.Text.RegularExpressions.Regex.Replace(list(2, r) & "", "[^0-9]", ""))
            If t.Cycle < 10 Then t.Cycle = If(t.Cycle = 0, 100, 10)
            t.Length = If(Fields > 7, Math.Max(1, Val(list(7, r) & "")), 1)
            t.Size = TypeSize(t.Type, t.Length)
            l.Add(t)
        Next
        Return l
    End Function

    Private Shared Function TypeSize(ByVal Type As String, ByVal Length As Integer) As Integer
        Select Case Type
            Case "Boolean", "Usigned int8", "Signed int8" : Return 1
            Case "Usigned int16", "Signed int16", "Bcd", "Counter", "Date", "Simatic Time" : Return 2
            Case "String" : Return Length
            Case Else : Return 4
        End Select
    End Function

    Public Property GroupEnable_(ByVal Name As String) As Boolean
        Get
            SyncLock GroupOff
                Return Not GroupOff.Contains(Name)
            End SyncLock
        End Get
        Set(ByVal value As Boolean)
            SyncLock GroupOff
                GroupOff.Remove(Name)
                If Not value Then GroupOff.Add(Name)
            End SyncLock
        End Set
    End Property

    Public Property GroupCycle_(ByVal GroupName As String) As UInt16
        Get
            For Each t As TagDef In BuildTags()
                If t.Group = GroupName Then Return t.Cycle
            Next
            Return 0
        End Get
        Set(ByVal value As UInt16)
            value = Math.Min(10000, Math.Max(1, value))
            For Each t As TagDef In Tags
                If t.Group = GroupName Then t.Cycle = value
            Next
            For r As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(r).Cells(1).Value = GroupName Then DataGridView1.Rows(r).Cells(2).Value = value.ToString
            Next
        End Set
    End Property

    ''' <summary>One slot per station; the name of a station that does not answer, else Nothing.</summary>
    Public Function PlcErrorList_()
        SyncLock Failed
            Dim l As New List(Of String)
            For Each k As String In Failed.Keys
                l.Add(If(Failed(k), k, Nothing))
            Next
            If l.Count = 0 Then l.Add(Nothing)
            Return l.ToArray
        End SyncLock
    End Function

    Public Property NetworkInfo_() As String
        Get
            Return NetText.Text
        End Get
        Set(ByVal value As String)
            If Connect.Enabled Then NetText.Text = value
        End Set
    End Property
#End Region

#Region "Settings file"
    Property LoadSettings_() As String
        Get
            Return FileName_
        End Get
        Set(ByVal value As String)
            If value = "" Or Not Connect.Enabled Then Exit Property
            FileName_ = value
            If Not File.Exists(value) Then RaiseGenericErr("File not found!") : Exit Property
            Try
                DataGridView1.Rows.Clear()
                For Each line As String In File.ReadAllLines(value)
                    Dim f() As String = Split(line, ChrW(182))
                    If f(0) = "A" And f.Length > 1 Then NetText.Text = f(1)
                    If f(0) = "Tag" And f.Length > 7 Then
                        Dim cells As New List(Of Object)
                        For c As Integer = 1 To 7
                            cells.Add(f(c))
                        Next
                        If Fields > 7 Then cells.Add(If(f.Length > 9, f(9), ""))
                        DataGridView1.Rows.Add(cells.ToArray)
                    End If
                Next
            Catch ex As Exception
                RaiseGenericErr("File Load Error:" & ex.Message)
            End Try
        End Set
    End Property

    ''' <summary>Writes the layout NodeKaydet writes: D, A (network), B (station, or group'cycle
    ''' for Profinet), C (group'cycle) and one Tag line per tag.</summary>
    Sub SaveSettings_(ByVal value As String)
        If value = "" Then Exit Sub
        FileName_ = value
        Dim s As String = ChrW(182), b As String = Nothing, c As String = Nothing
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(value)))
            Using sw As New StreamWriter(value, False)
                sw.WriteLine("D" & s & "0" & s & "0" & s & "0" & s & "0" & s & "1" & s & "1" & s)
                sw.WriteLine("A" & s & NetText.Text)
                Dim list As String(,) = TagList_()
                For r As Integer = 0 To list.GetLength(1) - 1
                    Dim key As String = If(Fields > 7, list(1, r) & "'" & list(2, r), list(0, r))
                    If key <> b Then b = key : sw.WriteLine("B" & s & b)
                    If Fields = 7 AndAlso list(1, r) & "'" & list(2, r) <> c Then c = list(1, r) & "'" & list(2, r) : sw.WriteLine("C" & s & c)
                    Dim line As String = "Tag"
                    For k As Integer = 0 To 6
                        line &= s & If(Fields > 7 And k = 0, "", list(k, r))
                    Next
                    If Fields > 7 Then line &= s & s & list(7, r)
                    sw.WriteLine(line & s)
                Next
            End Using
        Catch ex As Exception
            RaiseGenericErr(ex.Message)
        End Try
    End Sub

    Private Sub OpenButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenButton.Click
        Using d As New OpenFileDialog
            If d.ShowDialog = DialogResult.OK Then LoadSettings_ = d.FileName
        End Using
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        Using d As New SaveFileDialog
            d.FileName = FileName_
            If d.ShowDialog = DialogResult.OK Then SaveSettings_(d.FileName)
        End Using
    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.ThrowException = False
    End Sub
#End Region

#Region "Look"
    Public Property FileMenu_() As Boolean
        Get
            Return OpenButton.Visible
        End Get
        Set(ByVal value As Boolean)
            OpenButton.Visible = value
            SaveButton.Visible = value
        End Set
    End Property

    Public Property ConnectButton_() As Boolean
        Get
            Return Connect.Visible
        End Get
        Set(ByVal value As Boolean)
            Connect.Visible = value
            DisConnect.Visible = value
        End Set
    End Property

    Public Property ToolStrip_() As Boolean
        Get
            Return ToolStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            ToolStrip1.Visible = value
        End Set
    End Property

    Public Property StatusStrip_() As Boolean
        Get
            Return StatusStrip1.Visible
        End Get
        Set(ByVal value As Boolean)
            StatusStrip1.Visible = value
        End Set
    End Property
#End Region

#Region "Licence"
    ''' <summary>The key check of the existing drivers: a key made from the owner and this driver's
    ''' suffix lifts the 60000-query limit of an unlicensed link.</summary>
    Property Licence_(ByVal LicenceOwner As String) As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            If LicenceOwner = "" Then Exit Property
            LicenceOwner &= Suffix
            Dim Kod As String = ""
            For i As Integer = 1 To LicenceOwner.Length
                Dim sayi As Integer = System.Text.Encoding.Default.GetBytes(Mid(LicenceOwner, i, 1))(0)
                sayi <<= 3
                sayi /= 2
                sayi = sayi * sayi * i
                sayi -= 1111
                Dim Anahtar As String = sayi
                If Anahtar.Length > 3 Then Anahtar = Mid(Anahtar, 1, 3)
                If Anahtar.Length < 3 Then Anahtar &= "0"
                If Anahtar.Length < 2 Then Anahtar &= "00"
                Kod &= Anahtar & "-"
            Next
            If Mid(Kod, 1, Kod.Length - 1) = value Then TimeOutCnt = -1
        End Set
    End Property

    Property DerlemeZaman_(ByVal Zaman As DateTime) As DateTime
        Get
            Return DerlemeZaman
        End Get
        Set(ByVal value As DateTime)
            DerlemeZaman = value
        End Set
    End Property

    ''' <summary>As in the existing drivers: a settings file older than 51 days beside a DralaLio.exe
    ''' built more than a day after DerlemeZaman takes the key away and stops auto start.</summary>
    Private Sub AgeCheck()
        If Not File.Exists(FileName_) OrElse File.GetCreationTime(FileName_) >= Now.AddDays(-51) Then Exit Sub
        Dim exe As String = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "DralaLio.exe")
        If File.Exists(exe) AndAlso File.GetLastWriteTime(exe).AddDays(-1) > DerlemeZaman Then
            TimeOutCnt = 0
            AutoStart_ = False
        End If
    End Sub
#End Region

#Region "Communication"
    Public Property Connect_() As Boolean
        Get
            Return DisConnect.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value And Connect.Enabled Then MpiConnect()
            If Not value Then ConOff()
        End Set
    End Property

    Private Sub Connect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Connect.Click
        MpiConnect()
    End Sub

    Private Sub DisConnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisConnect.Click
        ConOff()
    End Sub

    Private Sub MpiConnect()
        If Not TagListErr_() Then RaiseGenericErr("Invalid parameters!") : Exit Sub
        AgeCheck()
        Tags = BuildTags().ToArray
        For Each t As TagDef In Tags
            ParseAddress(t)
        Next
        ReDim LastGoodValueTime(Tags.Length - 1)
        SyncLock Failed
            Failed.Clear()
        End SyncLock
        SyncLock Writes
            Writes.Clear()
        End SyncLock
        QueryCnt = 0
        Sync = SynchronizationContext.Current
        Connect.Enabled = False
        DisConnect.Enabled = True
        DataGridView1.ReadOnly = True
        NetText.ReadOnly = True
        StatusText.Text = "Connecting"
        Running = True
        Worker = New Thread(AddressOf Poll)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    Private Sub ConOff()
        Running = False
        If Worker IsNot Nothing AndAlso Worker IsNot Thread.CurrentThread Then Worker.Join(3000)
        Worker = Nothing
        Connect.Enabled = True
        DisConnect.Enabled = False
        DataGridView1.ReadOnly = False
        NetText.ReadOnly = False
        StatusText.Text = "Disconnected"
    End Sub

    Default Public Property Value_(ByVal TagId As Integer) As String
        Get
            If TagId < DataGridView1.Rows.Count Then Return DataGridView1.Rows(TagId).Cells(6).Value
            Return ""
        End Get
        Set(ByVal value As String)
            Try
                If Not Connect_ Or TagId >= Tags.Length Then Throw New InvalidOperationException
                Dim data() As Byte = Encode(Tags(TagId), value)
                SyncLock Writes
                    Writes.Enqueue(New Object() {TagId, data})
                End SyncLock
            Catch ex As Exception
                ' A rejected value shows the last read value again.
                RaiseRead(TagId, Value_(TagId))
            End Try
        End Set
    End Property

    Private Sub Post(ByVal a As Action)
        If Sync Is Nothing Then a() Else Sync.Post(Sub(o) a(), Nothing)
    End Sub

    Private Sub Poll()
        Dim linkUp As Boolean, nextTry As Date, due(Tags.Length - 1) As Date
        Do While Running
            If Not linkUp Then
                If Now < nextTry Then Thread.Sleep(20) : Continue Do
                Try
                    OpenLink()
                    linkUp = True
                Catch ex As Exception
                    Dim m As String = ex.Message
                    Post(Sub() RaiseGenericErr(m))
                    For Each t As TagDef In Tags
                        StationState(t.Station, True)
                    Next
                    nextTry = Now.AddSeconds(2)
                    Continue Do
                End Try
            End If
            Dim job As TagDef = Nothing, data() As Byte = Nothing
            SyncLock Writes
                If Writes.Count > 0 Then
                    Dim w() As Object = Writes.Dequeue
                    job = Tags(w(0)) : data = w(1)
                End If
            End SyncLock
            If job Is Nothing Then
                For i As Integer = 0 To Tags.Length - 1
                    If Now >= due(i) AndAlso GroupEnable_(Tags(i).Group) Then
                        job = Tags(i) : due(i) = Now.AddMilliseconds(job.Cycle)
                        Exit For
                    End If
                Next
            End If
            If job Is Nothing Then Thread.Sleep(5) : Continue Do
            If TimeOutCnt <> -1 Then
                QueryCnt += 1
                If QueryCnt > 60000 Then Running = False : Post(AddressOf ConOff) : Exit Do
            End If
            Try
                If data IsNot Nothing Then
                    ' The next read reports the value again, whether the write took or not.
                    job.Last = Nothing
                    WriteTag(job, data)
                    due(job.Index) = Now
                Else
                    Dim raw() As Byte = ReadTag(job), v As String
                    Try
                        v = Decode(job, raw)
                    Catch ex As Exception
                        v = ex.Message
                    End Try
                    LastGoodValueTime(job.Index) = Now
                    If v <> job.Last Then
                        job.Last = v
                        Dim t As TagDef = job
                        Post(Sub() ShowValue(t, v))
                    End If
                End If
                StationState(job.Station, False)
            Catch ex As TimeoutException
                StationState(job.Station, True)
            Catch ex As Exception
                StationState(job.Station, True)
                Dim m As String = ex.Message
                Post(Sub() RaiseGenericErr(m))
                Try
                    CloseLink()
                Catch
                End Try
                linkUp = False
                nextTry = Now.AddSeconds(1)
            End Try
        Loop
        Try
            CloseLink()
        Catch
        End Try
    End Sub

    Private Sub StationState(ByVal station As String, ByVal fail As Boolean)
        SyncLock Failed
            If Failed.ContainsKey(station) AndAlso Failed(station) = fail Then Exit Sub
            Failed(station) = fail
        End SyncLock
        If fail Then Post(Sub() RaiseTimeOut(station)) Else Post(Sub() RaiseConnected(True))
        Post(Sub() StatusText.Text = If(fail, station & " Time Out", "Connected"))
    End Sub

    Private Sub ShowValue(ByVal t As TagDef, ByVal v As String)
        If t.Index < DataGridView1.Rows.Count Then DataGridView1.Rows(t.Index).Cells(6).Value = v
        RaiseRead(CUInt(t.Index), v)
    End Sub
#End Region

#Region "Values"
    Private Function Words(ByVal b() As Byte) As Byte()
        If SwapWords AndAlso b.Length = 4 Then Return New Byte() {b(2), b(3), b(0), b(1)}
        Return b
    End Function

    ''' <summary>Turns the bytes read (high byte first) into the text of the tag's type.</summary>
    Private Function Decode(ByVal t As TagDef, ByVal raw() As Byte) As String
        Dim b() As Byte = Words(raw)
        Dim le() As Byte = b.Reverse.ToArray
        Select Case t.Type
            Case "Boolean" : Return If(b(0) <> 0, "True", "False")
            Case "Usigned int8" : Return b(0).ToString
            Case "Signed int8" : Return CSByte(If(b(0) > 127, CInt(b(0)) - 256, b(0))).ToString
            Case "Usigned int16" : Return BitConverter.ToUInt16(le, 0).ToString
            Case "Signed int16" : Return BitConverter.ToInt16(le, 0).ToString
            Case "Usigned int32" : Return BitConverter.ToUInt32(le, 0).ToString
            Case "Signed int32" : Return BitConverter.ToInt32(le, 0).ToString
            Case "Floatpoint" : Return BitConverter.ToSingle(le, 0).ToString
            Case "Bcd", "Counter" : Return CLng(BitConverter.ToUInt16(le, 0).ToString("X")).ToString
            Case "Long Bcd" : Return CLng(BitConverter.ToUInt32(le, 0).ToString("X")).ToString
            Case "Date" : Return New Date(1990, 1, 1).AddDays(BitConverter.ToUInt16(le, 0)).ToString("yyyy-MM-dd")
            Case "Time" : Return BitConverter.ToInt32(le, 0).ToString & "ms"
            Case "Time Of Day" : Return TimeSpan.FromMilliseconds(BitConverter.ToUInt32(le, 0)).ToString("hh\:mm\:ss\.fff")
            Case "Simatic Time"
                Dim w As Integer = BitConverter.ToUInt16(le, 0)
                Return (CInt((w And &HFFF).ToString("X")) * {10, 100, 1000, 10000}((w >> 12) And 3)).ToString & "ms"
            Case Else : Return System.Text.Encoding.GetEncoding(28591).GetString(b).TrimEnd(ChrW(0))
        End Select
    End Function

    ''' <summary>Turns a value text into the bytes to write, high byte first; throws on a value
    ''' that does not fit the type.</summary>
    Private Function Encode(ByVal t As TagDef, ByVal v As String) As Byte()
        Dim b() As Byte
        Dim ms As String = v.Replace("ms", "").Trim
        Select Case t.Type
            Case "Boolean"
                If v = "1" Or v.ToUpper = "TRUE" Then Return New Byte() {1}
                If v = "0" Or v.ToUpper = "FALSE" Then Return New Byte() {0}
                Throw New FormatException(v)
            Case "Usigned int8" : Return New Byte() {CByte(v)}
            Case "Signed int8" : Return New Byte() {CByte(CSByte(v) And &HFF)}
            Case "Usigned int16" : b = BitConverter.GetBytes(CUShort(v))
            Case "Signed int16" : b = BitConverter.GetBytes(CShort(v))
            Case "Usigned int32" : b = BitConverter.GetBytes(CUInt(v))
            Case "Signed int32" : b = BitConverter.GetBytes(CInt(v))
            Case "Floatpoint" : b = BitConverter.GetBytes(CSng(v))
            Case "Bcd", "Counter" : b = BitConverter.GetBytes(Convert.ToUInt16(CUShort(v).ToString("0000"), 16))
            Case "Long Bcd" : b = BitConverter.GetBytes(Convert.ToUInt32(CUInt(v).ToString("00000000"), 16))
            Case "Date" : b = BitConverter.GetBytes(CUShort((Date.Parse(v) - New Date(1990, 1, 1)).TotalDays))
            Case "Time" : b = BitConverter.GetBytes(CInt(ms))
            Case "Time Of Day" : b = BitConverter.GetBytes(CUInt(TimeSpan.Parse(v).TotalMilliseconds))
            Case "Simatic Time"
                Dim n As Integer = CInt(ms), tb As Integer = 0
                Do While n / {10, 100, 1000, 10000}(tb) > 999
                    tb += 1
                Loop
                b = BitConverter.GetBytes(CUShort((tb << 12) Or Convert.ToInt32(CInt(n / {10, 100, 1000, 10000}(tb)).ToString, 16)))
            Case Else
                b = System.Text.Encoding.GetEncoding(28591).GetBytes(v.PadRight(t.Size, ChrW(0)).Substring(0, t.Size))
                Return b
        End Select
        Return Words(b.Reverse.ToArray)
    End Function
#End Region

End Class

''' <summary>One tag as the poll loop uses it; the driver's ParseAddress fills Area to Bit.</summary>
Public Class TagDef
    Public Index As Integer, Station As String, Unit As Integer, Group As String, Cycle As Integer
    Public Address As String, Name As String, Type As String, Length As Integer, Size As Integer
    Public Area As Integer, Db As Integer, Offset As Integer, Bit As Integer = -1
    Public Last As String
End Class
