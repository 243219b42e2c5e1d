Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports Xunit
Imports DralaLio

' The serial drivers 009 Mewtocol, 015 PpiServer and 018 RtuSlave as the running program joins
' them: networks and tags in Tag_Creator's network tabs, read from the project folder as the
' program stores them, connected by the runtime start's connection_ac, each over a socat
' pseudo-terminal pair with its counterpart at the other end.
Public Class SerialDriversTests
    Private Shared ReadOnly S As String = ChrW(182)
    Private Shared basicWas As Boolean

    ' An empty project at a new path: the tag grid gets these rows (network, name, type) and the
    ' network files go to the project folder that the *NetYap routines read.
    Private Shared Function NewProject(ByVal ParamArray rows()() As String) As String
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        basicWas = Forms.AnaSayfa.Basic
        Dim dir As String = TempDir("serial")
        Directory.CreateDirectory(Path.Combine(dir, "Plant"))
        Forms.AnaSayfa.OpenFileDialog1.FileName = Path.Combine(dir, "Plant.spr")
        Dim g As DataGridView = Forms.Tag_Creator.DataGridView1
        g.Rows.Clear()
        For Each r As String() In rows
            g.Rows.Add(r(0), r(1), r(2), "0", "Not Historical", "", "", "")
        Next
        Return Path.Combine(dir, "Plant") & "\"
    End Function

    ' Network 1 of each kind in the project folder, in its driver's own layout: settings line A
    ' with the port, one station (and group), the tags given as "address|name|type"; "|" stands
    ' for the program's field separator.
    Private Shared Sub NetworkFile(ByVal file As String, ByVal head() As String, ByVal tags As IEnumerable(Of String))
        IO.File.WriteAllLines(file, {"D|1|1|1|1|1|1|"}.Concat(head).Concat(tags).Select(Function(l) l.Replace("|", S)))
    End Sub

    Private Shared Sub MewtocolFile(ByVal folder As String, ByVal port As String, ByVal ParamArray tags() As String)
        Dim st As String = "Station 1'1,2"
        NetworkFile(folder & "Mewtocol_1.mwt", {"A|Mewtocol'" & port & ",9600,Odd,1,8,None,50,300", "B|" & st, "C|Group 1'Cycle 1"}, tags.Select(Function(t) "Tag|" & st & "|Group 1|Cycle 1|" & t & "|0|"))
    End Sub

    Private Shared Sub PpiFile(ByVal folder As String, ByVal port As String, ByVal ParamArray tags() As String)
        Dim st As String = "Station 1'Adress 2"
        NetworkFile(folder & "PpiNet_1.ppi", {"A|Ppi Net.'" & port & ",9600,0,50", "B|" & st, "C|Group 1'Cycle 1"}, tags.Select(Function(t) "Tag|" & st & "|Group 1|Cycle 1|" & t & "|0|"))
    End Sub

    Private Shared Sub RtuSlaveFile(ByVal folder As String, ByVal port As String, ByVal ParamArray tags() As String)
        Dim table As String = "Analog Holding Registers (40001-49999)"
        NetworkFile(folder & "RtuSlv_1.rts", {"A|Station 1'" & port & ",9600,None,1,None,1,FH", "B|" & table}, tags.Select(Function(t) "Tag|" & table & "|" & t & "|0|||"))
    End Sub

    ' Connects everything as the runtime start (or, runtime False, the editor's Connection_Off)
    ' does; without a dongle AnaSayfa_Load leaves the program with the Basic driver licence.
    Private Shared Sub Connect(Optional ByVal runtime As Boolean = True)
        Forms.Tag_Creator.tag_say()
        Forms.AnaSayfa.Basic = True
        Forms.Tag_Creator.connection_ac(runtime)
    End Sub

    ' Closes the project as the program does (ports closed, network tabs emptied).
    Private Shared Sub CloseProject()
        Forms.AnaSayfa.kayıt_profil = False
        Forms.AnaSayfa.new_()
        Forms.Tag_Creator.Connected = False
        Forms.AnaSayfa.Basic = basicWas
    End Sub

    Private Shared Function Value(ByVal name As String) As String
        Return Forms.Tag_Creator.TagTableTagValue(Array.IndexOf(Forms.Tag_Creator.TagTableTagName, name))
    End Function

    ' Modbus CRC-16 (polynomial A001, start FFFF), low byte first on the line.
    Private Shared Function WithCrc(ByVal ParamArray f() As Byte) As Byte()
        Dim crc As Integer = &HFFFF
        For Each b As Byte In f
            crc = crc Xor b
            For i As Integer = 1 To 8
                If (crc And 1) = 1 Then crc = (crc >> 1) Xor &HA001 Else crc >>= 1
            Next
        Next
        Return f.Concat({CByte(crc And &HFF), CByte(crc >> 8)}).ToArray()
    End Function

    Private Shared Function Ask(ByVal master As SerialPort, ByVal expected As Integer, ByVal ParamArray request() As Byte) As Byte()
        master.Write(WithCrc(request), 0, request.Length + 2)
        Dim got As New List(Of Byte)
        PtyLine.WaitFor(Function()
                            Do While master.BytesToRead > 0
                                got.Add(CByte(master.ReadByte()))
                            Loop
                            Return got.Count >= expected
                        End Function, 10000)
        Return got.ToArray()
    End Function

    ''' <summary>A Modbus master's write reaches the tag table through the Rtu Slave network, and a
    ''' tag written in the program is what the master then reads.</summary>
    <Fact>
    Public Sub RtuSlaveNetworkServesTheTagsToAModbusMaster()
        Dim line As New PtyLine
        Dim master As New SerialPort(line.B, 9600)
        Try
            Dim folder As String = NewProject({"Rtu Slave / 1", "Speed", "Usigned int16"}, {"Rtu Slave / 1", "Level", "Signed int16"})
            RtuSlaveFile(folder, line.A, "40001|Speed|Usigned int16", "40002|Level|Signed int16")
            Forms.Tag_Creator.RtuSlvNetYap()
            Connect()
            master.Open()
            Assert.Equal(WithCrc(1, 6, 0, 0, 4, &HD2), Ask(master, 8, 1, 6, 0, 0, 4, &HD2))
            Assert.True(PtyLine.WaitFor(Function() Value("Speed") = "1234", 10000))
            Dim tags As New TagAccess
            tags("Level") = "-300"
            Assert.Equal(WithCrc(1, 3, 4, 4, &HD2, &HFE, &HD4), Ask(master, 9, 1, 3, 0, 0, 0, 2))
        Finally
            master.Dispose()
            CloseProject()
            line.Dispose()
        End Try
    End Sub

    ''' <summary>A register of the Rtu Slave network whose tag is not in the tag table (the
    ''' network's list edited apart from the table) changes no other tag when a master writes it.</summary>
    <Fact>
    Public Sub RtuSlaveRegisterOfATagMissingFromTheTableChangesNoOtherTag()
        Dim line As New PtyLine
        Dim master As New SerialPort(line.B, 9600)
        Try
            Dim folder As String = NewProject({"Rtu Slave / 1", "Speed", "Usigned int16"}, {"Rtu Slave / 1", "Level", "Usigned int16"})
            RtuSlaveFile(folder, line.A, "40001|Speed|Usigned int16", "40002|Old|Usigned int16", "40003|Level|Usigned int16")
            Forms.Tag_Creator.RtuSlvNetYap()
            Connect()
            master.Open()
            Assert.Equal(WithCrc(1, 6, 0, 1, 4, &HD2), Ask(master, 8, 1, 6, 0, 1, 4, &HD2))
            Assert.Equal(WithCrc(1, 6, 0, 2, 0, 9), Ask(master, 8, 1, 6, 0, 2, 0, 9))
            Assert.True(PtyLine.WaitFor(Function() Value("Level") = "9", 10000))
            Assert.Equal("0", Value("Speed"))
        Finally
            master.Dispose()
            CloseProject()
            line.Dispose()
        End Try
    End Sub

    ''' <summary>A Mewtocol network reads the PLC's data registers into the tag table, and a tag
    ''' written in the program reaches the PLC's register.</summary>
    <Fact>
    Public Sub MewtocolNetworkExchangesTagValuesWithThePlc()
        Dim line As New PtyLine
        Try
            Dim plc As New MewtocolDevice.MewtocolPlc
            plc.Registers("D100") = 1234
            plc.Registers("D101") = 0
            plc.Start(line.B)
            Dim folder As String = NewProject({"Mewtocol / 1", "Level", "Usigned int16"}, {"Mewtocol / 1", "Setpoint", "Signed int16"})
            MewtocolFile(folder, line.A, "DW 100|Level|Usigned int16", "DW 101|Setpoint|Signed int16")
            Forms.Tag_Creator.MewtocolNetYap()
            Connect()
            Assert.True(PtyLine.WaitFor(Function() Value("Level") = "1234", 10000))
            Dim tags As New TagAccess
            tags("Setpoint") = "-300"
            Assert.True(PtyLine.WaitFor(Function() plc.Registers("D101") = CUShort(65536 - 300), 10000))
        Finally
            CloseProject()
            line.Dispose()
        End Try
    End Sub

    ''' <summary>A PPI network reads a word of the S7-200's V memory into the tag table, and a tag
    ''' written in the program reaches V memory.</summary>
    <Fact>
    Public Sub PpiNetworkExchangesTagValuesWithThePlc()
        Dim line As New PtyLine
        Try
            Dim plc As New PpiDevice.PpiPlc
            Dim v() As Byte = plc.Area(132)
            v(100) = &H4 : v(101) = &HD2
            plc.Start(line.B)
            Dim folder As String = NewProject({"Ppi Network / 1", "Flow", "Usigned int16"}, {"Ppi Network / 1", "Limit", "Signed int16"})
            PpiFile(folder, line.A, "VW 100|Flow|Usigned int16", "VW 102|Limit|Signed int16")
            Forms.Tag_Creator.PpiNetYap()
            Connect()
            Assert.True(PtyLine.WaitFor(Function() Value("Flow") = "1234", 10000))
            Dim tags As New TagAccess
            tags("Limit") = "-300"
            Assert.True(PtyLine.WaitFor(Function() v(102) = &HFE AndAlso v(103) = &HD4, 10000))
        Finally
            CloseProject()
            line.Dispose()
        End Try
    End Sub

    ''' <summary>With no PLC on their lines, the Mewtocol and PPI stations time out, and the tag
    ''' editor's connect marks their networks.</summary>
    <Fact>
    Public Sub SilentPlcsMarkTheirNetworksInTheTagEditor()
        Dim line1 As New PtyLine, line2 As New PtyLine
        Try
            Dim folder As String = NewProject({"Ppi Network / 1", "Flow", "Usigned int16"}, {"Mewtocol / 1", "Level", "Usigned int16"})
            PpiFile(folder, line1.A, "VW 100|Flow|Usigned int16")
            MewtocolFile(folder, line2.A, "DW 100|Level|Usigned int16")
            Dim tc As Tag_Creator = Forms.Tag_Creator
            tc.PpiNetYap() : tc.MewtocolNetYap()
            Connect(False)
            Assert.True(PtyLine.WaitFor(Function() tc.TreeView4.Nodes(0).BackColor = Drawing.Color.Salmon And tc.TreeView8.Nodes(0).BackColor = Drawing.Color.Salmon, 10000))
        Finally
            CloseProject()
            line1.Dispose()
            line2.Dispose()
        End Try
    End Sub

    ''' <summary>The port settings changed in each network's editor are saved with the project and
    ''' come back, with the network's tags, when the project is opened again.</summary>
    <Fact>
    Public Sub SerialNetworksAreSavedWithTheProjectAndReopened()
        Try
            Dim folder As String = NewProject({"Ppi Network / 1", "Flow", "Usigned int16"}, {"Rtu Slave / 1", "Speed", "Usigned int16"}, {"Mewtocol / 1", "Level", "Usigned int16"})
            PpiFile(folder, "/dev/ttyS7", "VW 100|Flow|Usigned int16")
            RtuSlaveFile(folder, "/dev/ttyS7", "40001|Speed|Usigned int16")
            MewtocolFile(folder, "/dev/ttyS7", "DW 100|Level|Usigned int16")
            Dim tc As Tag_Creator = Forms.Tag_Creator
            tc.PpiNetYap() : tc.RtuSlvNetYap() : tc.MewtocolNetYap()
            Dim panels = Function() {tc.SplitContainer1, tc.SplitContainer7, tc.SplitContainer10}.Select(Function(p) CType(p.Panel2.Controls(0), Object)).ToArray()
            For Each d As Object In panels()
                d.ComPort_ = "/dev/ttyS8"
                d.PcBaudrate_ = 19200
            Next
            ' The project's database on the SQL Server stand-in, as Save As makes it.
            NewDatabase()
            Dim proje As String = Forms.AnaSayfa.OpenFileDialog1.FileName
            Assert.True(Forms.AnaSayfa.profil_kaydet(proje))
            CloseProject()
            Assert.Equal(0, tc.SplitContainer10.Panel2.Controls.Count)
            Forms.AnaSayfa.OpenFileDialog1.FileName = proje
            GetType(AnaSayfa).GetMethod("profil_getir", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.AnaSayfa, New Object() {proje})
            Dim names As String() = {"Ppi Network / 1", "Rtu Slave / 1", "Mewtocol / 1"}
            Dim tagNames As String() = {"Flow", "Speed", "Level"}
            For i As Integer = 0 To 2
                Dim d As Object = panels()(i)
                Assert.Equal(names(i), CStr(d.Name))
                Assert.Equal({"/dev/ttyS8", "19200"}, {CStr(d.ComPort_), CStr(d.PcBaudrate_)})
                Assert.Contains(tagNames(i), CType(d.TagList_, Array).Cast(Of Object).Select(Function(o) CStr(o)))
            Next
        Finally
            CloseProject()
        End Try
    End Sub

    ''' <summary>The editor's Disconnect stops the Mewtocol network too, so a station address
    ''' corrected then is the one that Connect polls.</summary>
    <Fact>
    Public Sub DisconnectThenConnectPollsACorrectedMewtocolStation()
        Dim line As New PtyLine
        Dim onWas As Boolean = Forms.AnaSayfa.Connection_On.Available, offWas As Boolean = Forms.AnaSayfa.Connection_Off.Available, offEnabled As Boolean = Forms.AnaSayfa.Connection_Off.Enabled
        Try
            Dim plc As New MewtocolDevice.MewtocolPlc With {.Station = 5}
            plc.Registers("D100") = 1234
            plc.Start(line.B)
            Dim folder As String = NewProject({"Mewtocol / 1", "Level", "Usigned int16"})
            ' No parity: Mono cannot open a pseudo-terminal a second time with odd parity.
            NetworkFile(folder & "Mewtocol_1.mwt", {"A|Mewtocol'" & line.A & ",9600,None,1,8,None,50,300", "B|Station 1'1,2", "C|Group 1'Cycle 1"}, {"Tag|Station 1'1,2|Group 1|Cycle 1|DW 100|Level|Usigned int16|0|"})
            Forms.Tag_Creator.MewtocolNetYap()
            Connect(False)
            Forms.AnaSayfa.Connection_On.PerformClick()
            Dim station As Object = Forms.Tag_Creator.SplitContainer10.Panel2.Controls(0)
            station.StationAdress_("Station 1") = 5
            Connect(False)
            Assert.True(PtyLine.WaitFor(Function() Value("Level") = "1234", 10000))
        Finally
            CloseProject()
            line.Dispose()
            Forms.AnaSayfa.Connection_On.Visible = onWas
            Forms.AnaSayfa.Connection_Off.Visible = offWas
            Forms.AnaSayfa.Connect_kp_Timer.Enabled = False
            Forms.AnaSayfa.Connection_Off.Enabled = offEnabled
        End Try
    End Sub
End Class
