''' <summary>
''' Gives script-style access to tag values, timestamps, the logged-in user, SQL last-value entries,
''' PLC network controls and runtime screens, by looking names up in shared arrays and grids on
''' forms such as Tag_Creator, AnaSayfa, RuntimeScreen and ControlPanel. Tag lookups rely on
''' Tag_Creator.TagTableTagName lining up by position with TagTableTagValue, TagTableTimeStamp and
''' the rows of Tag_Creator.DataGridView1, so one index from Array.IndexOf addresses all of them.
''' Protocol work is routed by the first five characters of a network name, which pick the
''' SplitContainer panel holding the network control of that name. Screens resolve either to the
''' local RuntimeScreen or to a remote client matched by name and Tag.
''' </summary>
Public Class TagAccess
    Default Public Property Value(ByVal TagName As String) As String
        Get
            ' Array.IndexOf needs an exact, case-sensitive match; an unknown name gives -1, so the
            ' getter returns Nothing instead of throwing.
            Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TagName)
            If index > -1 Then
                Return Tag_Creator.TagTableTagValue(index)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TagName)
            If index > -1 Then
                ' With the runtime open, the write goes to RuntimeScreen.val_gir with the same row
                ' index and an empty third argument; otherwise Tag_Creator checks and stores the
                ' value itself.
                If AnaSayfa.RuntimeAcik = True Then
                    RuntimeScreen.val_gir(index, value, "")

                Else
                    ' The check gets column 2 of the tag's row and the new text; only when it
                    ' returns True is Tag_Creator.Ret_Sayi, read right after it, passed to
                    ' ValueRead, so these two calls must keep this order.
                    If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(index).Cells(2).Value, value) Then
                        Tag_Creator.ValueRead(index, Tag_Creator.Ret_Sayi)
                        ' The PLC is written only while Connected is True; otherwise the value is
                        ' stored locally only.
                        If Tag_Creator.Connected = True Then
                            Tag_Creator.ValueWriteToPlc(index)

                        End If
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unknown names and any runtime error both fall through to L0 and return the current time, so
    ''' a caller cannot tell a missing tag from a fresh one.
    ''' </summary>
    Public Function TimeStamp(ByVal TagName As String) As DateTime
        On Error GoTo L0
        Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TagName)
        If index > -1 Then
            Return (TimeStampFromIndex(index, TagName))
        End If
L0:
        Return DateTime.Now()

    End Function


    Public Function TimeStampFromIndex(ByVal index As Integer, ByVal TagName As String)
        On Error GoTo L0
        Dim TagType As String


        ' Column 0 holds the network name; its first five characters choose the branch, e.g. a
        ' name starting "Ppi N" is looked up in SplitContainer1.
        TagType = Mid(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value, 1, 5)
        Select Case TagType


            Case "Mewto" ' mewtocol

                Dim Start_Index As Integer
                Dim obje
                ' The control is found by the full column-0 text as its key; obje is untyped, so
                ' MainTagIndex and LastGoodValueTime are bound at run time, and any error raised
                ' here jumps to L0 and yields the current time.
                obje = Tag_Creator.SplitContainer10.Panel2.Controls(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString)
                ' MainTagIndex maps the control's own entries to global tag rows; the position
                ' found there indexes LastGoodValueTime.
                Start_Index = Array.IndexOf(obje.MainTagIndex, index)
                If Start_Index > -1 Then
                    Return obje.LastGoodValueTime(Start_Index)
                Else
                    ' A tag the network control does not list gives Nothing here, not the current
                    ' time.
                    Return Nothing
                End If

            ' This branch and the PPI, MPI, RTU and Profibus branches below repeat the Mewtocol
            ' lookup, differing only in which SplitContainer holds the controls.
            Case "Hostl" ' hostlink

                Dim Start_Index As Integer
                Dim obje
                obje = Tag_Creator.SplitContainer9.Panel2.Controls(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString)
                Start_Index = Array.IndexOf(obje.MainTagIndex, index)
                If Start_Index > -1 Then
                    Return obje.LastGoodValueTime(Start_Index)
                Else
                    Return Nothing
                End If

            Case "Ppi N" ' ppiNet

                Dim Start_Index As Integer
                Dim obje
                obje = Tag_Creator.SplitContainer1.Panel2.Controls(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString)
                Start_Index = Array.IndexOf(obje.MainTagIndex, index)
                If Start_Index > -1 Then
                    Return obje.LastGoodValueTime(Start_Index)
                Else
                    Return Nothing
                End If

            Case "Mpi N" ' MpiNet

                Dim Start_Index As Integer
                Dim obje
                obje = Tag_Creator.SplitContainer5.Panel2.Controls(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString)
                Start_Index = Array.IndexOf(obje.MainTagIndex, index)
                If Start_Index > -1 Then
                    Return obje.LastGoodValueTime(Start_Index)
                Else
                    Return Nothing
                End If
            Case "Rtu N" ' RtuNet

                Dim Start_Index As Integer
                Dim obje
                obje = Tag_Creator.SplitContainer6.Panel2.Controls(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString)
                Start_Index = Array.IndexOf(obje.MainTagIndex, index)
                If Start_Index > -1 Then
                    Return obje.LastGoodValueTime(Start_Index)

                Else
                    Return Nothing
                End If

            Case "Profi" 'profibus

                Dim Start_Index As Integer
                Dim obje
                obje = Tag_Creator.SplitContainer8.Panel2.Controls(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString)
                Start_Index = Array.IndexOf(obje.MainTagIndex, index)
                If Start_Index > -1 Then
                    Return obje.LastGoodValueTime(Start_Index)
                Else
                    Return Nothing
                End If

            ' OPC tags are matched by tag name in OpcTagNameList rather than by row index, and the
            ' time comes from the matching OpcWriteItem.
            Case "OPC /"
                Dim Start_Index As Integer
                Start_Index = Array.IndexOf(Tag_Creator.OpcTagNameList, TagName)
                If Start_Index > -1 Then
                    Return Tag_Creator.OpcWriteItem(Start_Index).Timestamp
                Else
                    Return Nothing
                End If
            Case Else
                ' A non-empty column 6 means this row's time is taken from
                ' Tag_Creator.ServerTimeStamp.
                If Tag_Creator.DataGridView1.Rows(index).Cells(6).Value <> "" Then
                    Return Tag_Creator.ServerTimeStamp(index)
                ElseIf Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString.StartsWith("BitIn") Then
                    ' For column 0 such as "BitIn\Motor1", the second segment "Motor1" names the
                    ' source tag, and the recursive call gives the bit tag its source's timestamp;
                    ' a source not found gives index -1, the row access fails and L0 returns the
                    ' current time.
                    Dim words() As String = Split(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value, "\")
                    Return TimeStampFromIndex(Array.IndexOf(Tag_Creator.TagTableTagName, words(1)), words(1))
                ElseIf Tag_Creator.DataGridView1.Rows(index).Cells(0).Value.ToString.StartsWith("Internal\Scale") Then
                    ' "Internal\Scale" paths carry the source tag in the third segment, e.g.
                    ' "Internal\Scale\Level" recurses on "Level".
                    Dim words() As String = Split(Tag_Creator.DataGridView1.Rows(index).Cells(0).Value, "\")
                    Return TimeStampFromIndex(Array.IndexOf(Tag_Creator.TagTableTagName, words(2)), words(2))
                Else
                    ' Any other kind of tag has no stored time and reports the moment of the call.
                    Return Now()
                End If

        End Select
L0:
        Return DateTime.Now()


    End Function

    ''' <summary>
    ''' Reads the time kept in Tag_Creator.TagTableTimeStamp rather than a protocol's last good
    ''' value; unknown names or errors give the current time.
    ''' </summary>
    Public Function Change(ByVal TagName As String) As DateTime
        On Error GoTo L0
        Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TagName)
        If index > -1 Then
            Return Tag_Creator.TagTableTimeStamp(index)
        End If
L0:
        Return DateTime.Now()

    End Function

    ''' <summary>
    ''' The getter ignores User_Name and returns the current account name; in the setter, "Logoff"
    ''' logs out and any other value is taken as the password for User_Name.
    ''' </summary>
    Public Property UserName(ByVal User_Name As String) As String
        Get
            Return (AnaSayfa.account_name)
        End Get
        Set(ByVal Value As String)
            If Value = "Logoff" Then
                If AnaSayfa.RuntimeAcik = True Then
                    ' The event is logged before account_name is cleared so it still records the
                    ' outgoing user; StandartTagValYaz runs after the clear.
                    RuntimeScreen.UserEvent("Script", "Logoff", "User deactivate", AnaSayfa.account_name)
                    AnaSayfa.account_name = ""
                    AnaSayfa.password = 0
                    RuntimeScreen.StandartTagValYaz()
                Else
                    AnaSayfa.account_name = ""
                    AnaSayfa.password = 0
                End If

            Else
            ' The loop stops before the grid's last row, the new-entry row of an editable
            ' DataGridView; column 0 is compared with the name, column 1 with the password, and
            ' column 2 is copied to AnaSayfa.password.
            For i As Integer = 0 To ControlPanel.DataGridView1.RowCount - 2
                If User_Name = ControlPanel.DataGridView1.Rows(i).Cells(0).Value Then
                    If Value = ControlPanel.DataGridView1.Rows(i).Cells(1).Value Then
                        AnaSayfa.password_dk = 0
                        AnaSayfa.password = ControlPanel.DataGridView1.Rows(i).Cells(2).Value
                        AnaSayfa.account_name = User_Name
                        If AnaSayfa.RuntimeAcik = True Then
                            RuntimeScreen.UserEvent("Script", "Login", "User activate", AnaSayfa.account_name)
                            RuntimeScreen.StandartTagValYaz()
                        End If
                    End If
                    ' The search ends at the first row whose name matches, whether or not the
                    ' password did, so a wrong password leaves the current login unchanged and
                    ' later rows with the same name are never checked.
                    Exit Property
                End If
            Next
            End If
        End Set
    End Property

End Class
''' <summary>
''' Maps a table name to its slot in AnaSayfa.LastValue through the parallel LastValueTableName
''' array; unknown names read as Nothing and writes to them are dropped.
''' </summary>
Public Class SqlRowCountAccess
    Default Public Property Value(ByVal TableName As String) As String
        Get
            Dim index As Integer = Array.IndexOf(AnaSayfa.LastValueTableName, TableName)
            If index > -1 Then
                Return AnaSayfa.LastValue(index)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As String)
            Dim index As Integer = Array.IndexOf(AnaSayfa.LastValueTableName, TableName)
            If index > -1 Then
                AnaSayfa.LastValue(index) = value
            End If
        End Set
    End Property


End Class

Public Class PlcCommunication

    ''' <summary>
    ''' Hands back the network control itself so scripts can call its members by late binding.
    ''' </summary>
    Public Function PlcCommObject(ByVal NetworkName As String)
        Return (PlcActiveXObject(NetworkName))
    End Function
    ''' <summary>
    ''' Reads of an unknown network give False and writes to it are ignored; the group name is
    ''' resolved by the control's GroupEnable_ member.
    ''' </summary>
    Default Public Property GroupEnable(ByVal NetworkName As String, ByVal Name As String) As Boolean
        Get
            Dim plc = PlcActiveXObject(NetworkName)
            If plc Is Nothing = False Then
                Return (plc.GroupEnable_(Name))
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim plc = PlcActiveXObject(NetworkName)
            If plc Is Nothing = False Then
                plc.GroupEnable_(Name) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern for the group cycle, reading 0 for an unknown network.
    ''' </summary>
    Public Property GroupCycle(ByVal NetworkName As String, ByVal Name As String) As UShort
        Get
            Dim plc = PlcActiveXObject(NetworkName)
            If plc Is Nothing = False Then
                Return (plc.GroupCycle_(Name))
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As UShort)
            Dim plc = PlcActiveXObject(NetworkName)
            If plc Is Nothing = False Then
                plc.GroupCycle_(Name) = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Uses the same five-character routing as TimeStampFromIndex plus an "Rtu S" case; any runtime
    ''' error ends at L0 with Nothing.
    ''' </summary>
    Public Function PlcActiveXObject(ByVal Name As String)
        On Error GoTo L0

        Dim TagType As String
        TagType = Mid(Name, 1, 5)
        Select Case TagType


            Case "Mewto" ' mewtocol
                Return Tag_Creator.SplitContainer10.Panel2.Controls(Name)


            Case "Hostl" ' hostlink
                Return Tag_Creator.SplitContainer9.Panel2.Controls(Name)

            Case "Ppi N" ' ppiNet
                Return Tag_Creator.SplitContainer1.Panel2.Controls(Name)

            Case "Mpi N" ' MpiNet
                Return Tag_Creator.SplitContainer5.Panel2.Controls(Name)


            Case "Rtu N" ' RtuNet
                Return Tag_Creator.SplitContainer6.Panel2.Controls(Name)

            Case "Rtu S" ' RtuSlave
                Return Tag_Creator.SplitContainer7.Panel2.Controls(Name)


            Case "Profi" 'profibus
                Return Tag_Creator.SplitContainer8.Panel2.Controls(Name)
            Case Else
                Return Nothing

        End Select
L0:
        Return Nothing
    End Function


End Class


Public Class ScadaScreen

    ''' <summary>
    ''' Returns whatever AccessScreen finds, untyped, so scripts reach the screen's members by late
    ''' binding.
    ''' </summary>
    Default Public Property Name(ByVal ScreenName As String, ByVal Tag As String)
        Get
            Return (AccessScreen(ScreenName, Tag))

        End Get
        Set(ByVal Value)
            Dim screen = AccessScreen(ScreenName, Tag)
            If screen Is Nothing = False Then
                screen = Value

            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter reads ZoomRate from the matched screen and gives 0 when none matches.
    ''' </summary>
    Public Property Zoom(ByVal ScreenName As String, ByVal Tag As String) As Single
        Get
            Dim screen = AccessScreen(ScreenName, Tag)
            If screen Is Nothing = False Then
                Return (screen.ZoomRate)

            End If
            Return 0
        End Get
        Set(ByVal value As Single)
            ' The setter searches by itself: the local screen matches on Text alone, regardless of
            ' Tag, and a remote match calls ZoomWithCode on the RuntimeScreen_Client; no match
            ' changes nothing.
            If RuntimeScreen.Text = ScreenName Then
                RuntimeScreen.ZoomWithCode(value)
            Else
                Dim Index As Integer = RuntimeScreen.RemoteScreenName_Arr.IndexOf(ScreenName)
                Dim runC As RuntimeScreen_Client
                ' Each pass checks one occurrence of ScreenName and, on a Tag mismatch, searches
                ' again from Index + 1; e.g. names A, B, A searching A checks index 0, then
                ' IndexOf from 1 gives 2.
                While Not Index = -1
                    If RuntimeScreen.RemoteScreen_Arr(Index).Tag.ToString = Tag.ToString Then
                        runC = RuntimeScreen.RemoteScreen_Arr(Index)
                        runC.ZoomWithCode(value)
                        Exit While
                    Else
                        If Index < RuntimeScreen.RemoteScreenName_Arr.Count - 1 Then
                            Index = RuntimeScreen.RemoteScreenName_Arr.IndexOf(ScreenName, Index + 1)
                        Else
                            Exit While
                        End If
                    End If

                End While
            End If


        End Set
    End Property

    ''' <summary>
    ''' The local RuntimeScreen is returned only when its Text matches and Tag is empty; otherwise a
    ''' remote client needs both the name and its Tag text to match, and Nothing is returned when
    ''' none does.
    ''' </summary>
    Public Function AccessScreen(ByVal ScreenName As String, ByVal Tag As String)
        If RuntimeScreen.Text = ScreenName And Tag = "" Then
            Return RuntimeScreen
        Else
            Dim Index As Integer = RuntimeScreen.RemoteScreenName_Arr.IndexOf(ScreenName)
            While Not Index = -1

                If RuntimeScreen.RemoteScreen_Arr(Index).Tag.ToString = Tag Then
                    Return RuntimeScreen.RemoteScreen_Arr(Index)
                Else
                    If Index < RuntimeScreen.RemoteScreenName_Arr.Count - 1 Then
                        Index = RuntimeScreen.RemoteScreenName_Arr.IndexOf(ScreenName, Index + 1)
                    Else
                        Exit While
                    End If

                End If
            End While
            Return Nothing
        End If
    End Function


End Class
