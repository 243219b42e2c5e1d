' Edits a three-level tree of root entries, stations and groups, and keeps each station's address
' and each group's name and cycle unique and matched in DataGridView2. Every node text is split on
' an apostrophe: a station reads like "P1'Adress 12", a group like "Group 1'Cycle 1", and a root's
' part after the apostrophe holds comma-separated fields whose third is treated as an address. The
' StationAdr, CycleSec and NameSec boxes each turn LemonChiffon on click and apply their input on
' Enter and again on Validated, turning salmon on rejection or light green on success. On success
' they first update the matching DataGridView2 rows through the old text kept in NodeOld_, and
' only then store the rewritten node text in NodeOld_. integer_kontrol and karekter are the shared
' input checks, and GroupGetir copies a group's rows from DataGridView2 into DataGridView1.
Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl

#Region "TreeView Kontroller"
    ''' <summary>
    ''' Returns True when isim is the selected node's own name part, so keeping a name passes, or
    ''' when no second-level node uses it as its name part; returns False on a clash. Example: with
    ''' stations "P1'Adress 3" and "P2'Adress 4" and P1 selected, "P1" gives True and "P2" gives
    ''' False.
    ''' </summary>
    Function StationNameKontrol(ByVal isim As String)
        Dim stationName() As String

        stationName = Split(TreeView1.SelectedNode.Text, "'")
        If isim = stationName(0) Then
            Return True
        Else
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                    stationName = Split(TreeView1.Nodes(i).Nodes(j).Text, "'")
                    If isim = stationName(0) Then
                        Return False
                    End If
                Next
            Next
            Return True
        End If
    End Function

    Private Sub StationAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StationAdr.Click
        StationAdr.BackColor = Color.LemonChiffon
    End Sub

    ''' <summary>
    ''' Only Enter commits the address here; other keys are ignored and left to
    ''' StationAdr_Validated.
    ''' </summary>
    Private Sub StationAdr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles StationAdr.KeyDown
        Dim stationAdress() As String

        If e.KeyData <> Keys.Enter Then Exit Sub
        ' OrElse skips the numeric comparisons unless integer_kontrol has already accepted the
        ' text, so the string-to-number conversion only runs on plain digits; the address must
        ' then lie in 1..126.
        If integer_kontrol("Usigned int16", StationAdr.Text) = False OrElse (StationAdr.Text < 1 Or StationAdr.Text > 126) Then
            StationAdr.BackColor = Color.Salmon
            Exit Sub
        End If

        If StationAdrKontrol(StationAdr.Text) = False Then
            StationAdr.BackColor = Color.Salmon
        Else
            StationAdr.BackColor = Color.LightGreen
            ' Only the part after the apostrophe is rebuilt and the station name is kept, e.g.
            ' "P1'Adress 3" with input 7 becomes "P1'Adress 7".
            stationAdress = Split(TreeView1.SelectedNode.Text, "'")
            TreeView1.SelectedNode.Text = stationAdress(0) & "'" & "Adress " & StationAdr.Text
            ' IstasyonChange finds the DataGridView2 rows by the old text still held in NodeOld_,
            ' so it must run before NodeOld_ takes the new text; swapping the two would match no
            ' rows.
            IstasyonChange(TreeView1.SelectedNode.Text)
            NodeOld_ = TreeView1.SelectedNode.Text
            NetPropertDoldur()
        End If
    End Sub

    ''' <summary>
    ''' Repeats the StationAdr_KeyDown check and update when focus leaves the box, so an address
    ''' typed without Enter is still applied.
    ''' </summary>
    Private Sub StationAdr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles StationAdr.Validated
        Dim stationAdress() As String

        If integer_kontrol("Usigned int16", StationAdr.Text) = False OrElse (StationAdr.Text < 1 Or StationAdr.Text > 126) Then
            StationAdr.BackColor = Color.Salmon
            Exit Sub
        End If

        If StationAdrKontrol(StationAdr.Text) = False Then
            StationAdr.BackColor = Color.Salmon
        Else
            StationAdr.BackColor = Color.LightGreen
            stationAdress = Split(TreeView1.SelectedNode.Text, "'")
            TreeView1.SelectedNode.Text = stationAdress(0) & "'" & "Adress " & StationAdr.Text
            IstasyonChange(TreeView1.SelectedNode.Text)
            NodeOld_ = TreeView1.SelectedNode.Text
            NetPropertDoldur()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when isim equals the third comma field after the apostrophe of any root node,
    ''' or the number after "Adress " of any station other than the selected one; skipping the
    ''' selected station lets it keep its own address. Each root text needs an apostrophe and three
    ''' comma fields, and each station text an apostrophe, or the indexing throws.
    ''' </summary>
    Function StationAdrKontrol(ByVal isim As String)
        Dim stationName() As String
        Dim stationAdress() As String

        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            stationName = Split(TreeView1.Nodes(i).Text, "'")
            stationAdress = Split(stationName(1), ",")
            If stationAdress(2) = isim Then
                Return False
            End If
            For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                If TreeView1.Nodes(i).Nodes(j).Text <> TreeView1.SelectedNode.Text Then
                    stationName = Split(TreeView1.Nodes(i).Nodes(j).Text, "'")
                    ' "Adress " is seven characters, so Mid from position 8 takes the rest: for
                    ' "Adress 12" the length is 9 and Mid(..., 8, 2) gives "12".
                    If isim = Mid(stationName(1), 8, stationName(1).Length - 7) Then Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Column 0 of DataGridView2 holds the full station node text, so every row still carrying the
    ''' text in NodeOld_ is given the new text.
    ''' </summary>
    Private Sub IstasyonChange(ByVal name As String)
        For i As Integer = 0 To DataGridView2.RowCount - 1
            If NodeOld_ = DataGridView2.Rows(i).Cells(0).Value Then DataGridView2.Rows(i).Cells(0).Value = name
        Next
    End Sub

    ''' <summary>
    ''' A group is added only under a second-level node whose text equals the selected node's text,
    ''' so with a root or group selected nothing is added unless a station has that same text; the
    ''' new group takes a free name from GroupNameBul and starts at Cycle 1.
    ''' </summary>
    Private Sub AddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddGroup.Click
        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                If TreeView1.SelectedNode.Text = TreeView1.Nodes(i).Nodes(j).Text Then
                    TreeView1.Nodes(i).Nodes(j).Nodes.Add(GroupNameBul() & "'" & "Cycle 1") 'Group ekleyen satır OK!!
                End If
            Next
        Next
        TreeView1.SelectedNode.Expand()
    End Sub

    Private Sub DeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteGroup.Click
        DataGridView1.Rows.Clear()
        ' GroupGotur is given the group's text while the node still exists; after Remove the
        ' selection no longer refers to it.
        GroupGotur(TreeView1.SelectedNode.Text)
        TreeView1.SelectedNode.Remove()
        ' This tests whichever node is selected once the group is gone; only a station switches
        ' DataGridView1 to the read-only station view filled by StationGetir.
        If TreeView1.SelectedNode.Level = 1 Then
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            StationGetir(TreeView1.SelectedNode.Text)
            SelectNode = 1
        End If
    End Sub


#End Region

#Region "Cycle Kontrol"
    Private Sub CycleSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CycleSec.Click
        CycleSec.BackColor = Color.LemonChiffon
    End Sub

    ''' <summary>
    ''' Enter commits the cycle, which must be unsigned 16-bit text in 1..10000; the group name
    ''' before the apostrophe is kept.
    ''' </summary>
    Private Sub CycleSec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CycleSec.KeyDown
        Dim GroupParts() As String

        If e.KeyData <> Keys.Enter Then Exit Sub

        If integer_kontrol("Usigned int16", CycleSec.Text) = False OrElse (CycleSec.Text < 1 Or CycleSec.Text > 10000) Then
            CycleSec.BackColor = Color.Salmon
            Exit Sub
        Else
            CycleSec.BackColor = Color.LightGreen
        End If
        ' GroupCycChange reads the group name from NodeOld_, which must still hold the text from
        ' before this edit.
        GroupCycChange()
        GroupParts = Split(TreeView1.SelectedNode.Text, "'")
        TreeView1.SelectedNode.Text = GroupParts(0) & "'" & "Cycle " & CycleSec.Text
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    ''' <summary>
    ''' Repeats CycleSec_KeyDown when focus leaves the box, without waiting for Enter.
    ''' </summary>
    Private Sub CycleSec_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CycleSec.Validated
        Dim GroupParts() As String

        ' Leaving the box accepts cycles from 1 to 10000.
        If integer_kontrol("Usigned int16", CycleSec.Text) = False OrElse (CycleSec.Text < 1 Or CycleSec.Text > 10000) Then
            CycleSec.BackColor = Color.Salmon
            Exit Sub
        Else
            CycleSec.BackColor = Color.LightGreen
        End If
        GroupCycChange()
        GroupParts = Split(TreeView1.SelectedNode.Text, "'")
        TreeView1.SelectedNode.Text = GroupParts(0) & "'" & "Cycle " & CycleSec.Text
        NodeOld_ = TreeView1.SelectedNode.Text
    End Sub

    ''' <summary>
    ''' Rows are matched on group name alone, not station; GroupNameBul and GroupNameKontrol keep
    ''' group names distinct across the tree. Example: NodeOld_ "Group 2'Cycle 1" and input 50 set
    ''' every "Group 2" row's column 2 to "Cycle 50".
    ''' </summary>
    Private Sub GroupCycChange()
        Dim name() As String

        name = Split(NodeOld_, "'")
        For i As Integer = 0 To DataGridView2.RowCount - 1
            If name(0) = DataGridView2.Rows(i).Cells(1).Value Then DataGridView2.Rows(i).Cells(2).Value = "Cycle " & CycleSec.Text
        Next
    End Sub

    Private Sub NameSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameSec.Click
        NameSec.BackColor = Color.LemonChiffon
    End Sub

    ''' <summary>
    ''' The new name must pass karekter and be unused by any other group; the cycle part after the
    ''' apostrophe is carried over unchanged.
    ''' </summary>
    Private Sub NameSec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NameSec.KeyDown
        Dim GroupParts() As String

        If e.KeyData <> Keys.Enter Then Exit Sub
        If karekter(NameSec.Text) = False Then
            NameSec.BackColor = Color.Salmon
            Exit Sub
        Else
            If GroupNameKontrol(NameSec.Text) = False Then
                NameSec.BackColor = Color.Salmon
            Else
                NameSec.BackColor = Color.LightGreen
                ' GroupNameChange must run while NodeOld_ still holds the old name, otherwise no
                ' rows in DataGridView2 would be renamed.
                GroupNameChange()
                GroupParts = Split(TreeView1.SelectedNode.Text, "'")
                TreeView1.SelectedNode.Text = NameSec.Text & "'" & GroupParts(1)
                NodeOld_ = TreeView1.SelectedNode.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats NameSec_KeyDown when focus leaves the box.
    ''' </summary>
    Private Sub NameSec_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameSec.Validated
        Dim GroupParts() As String

        If karekter(NameSec.Text) = False Then
            NameSec.BackColor = Color.Salmon
            Exit Sub
        Else
            If GroupNameKontrol(NameSec.Text) = False Then
                NameSec.BackColor = Color.Salmon
            Else
                NameSec.BackColor = Color.LightGreen
                GroupNameChange()
                GroupParts = Split(TreeView1.SelectedNode.Text, "'")
                TreeView1.SelectedNode.Text = NameSec.Text & "'" & GroupParts(1)
                NodeOld_ = TreeView1.SelectedNode.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames column 1 of every DataGridView2 row whose group name equals the name part of
    ''' NodeOld_ to the text in NameSec.
    ''' </summary>
    Private Sub GroupNameChange()
        Dim name() As String

        name = Split(NodeOld_, "'")
        For i As Integer = 0 To DataGridView2.RowCount - 1
            If name(0) = DataGridView2.Rows(i).Cells(1).Value Then DataGridView2.Rows(i).Cells(1).Value = NameSec.Text
        Next
    End Sub

    ''' <summary>
    ''' Counts up from 1 and returns the first "Group n" not used as the name part of any
    ''' third-level node; on a hit GoTo devam restarts the scan with the next number, and Exit Do
    ''' leaves once a full scan finds none. Example: with "Group 1" and "Group 3" present, 1 is
    ''' taken and "Group 2" is returned.
    ''' </summary>
    Function GroupNameBul()
        Dim sayi As Integer
        Dim str1, str2 As String
        Dim stationName() As String

        str1 = "Group "

        Do
            sayi += 1
            str2 = str1 & sayi
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                    For k As Integer = 0 To TreeView1.Nodes(i).Nodes(j).Nodes.Count - 1
                        stationName = Split(TreeView1.Nodes(i).Nodes(j).Nodes(k).Text, "'")
                        If str2 = stationName(0) Then
                            GoTo devam
                        End If
                    Next
                Next
            Next
            Exit Do
devam:
        Loop
        Return str1 & sayi
    End Function

    ''' <summary>
    ''' Works like StationNameKontrol over third-level group nodes: the selected group's own name
    ''' gives True, a name used by any group gives False.
    ''' </summary>
    Function GroupNameKontrol(ByVal isim As String)
        Dim stationName() As String

        stationName = Split(TreeView1.SelectedNode.Text, "'")
        If isim = stationName(0) Then
            Return True
        Else
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                    For k As Integer = 0 To TreeView1.Nodes(i).Nodes(j).Nodes.Count - 1
                        stationName = Split(TreeView1.Nodes(i).Nodes(j).Nodes(k).Text, "'")
                        If isim = stationName(0) Then
                            Return False
                        End If
                    Next
                Next
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' Empty text fails at once; otherwise the first rejected character jumps to aa with i still at
    ''' its position, raises GenericErr_ with that character and " Illegal Character", and returns
    ''' False. The apostrophe is the separator every node text here is split on, and the comma
    ''' separates root node fields.
    ''' </summary>
    Function karekter(ByVal str As String)
        If str = "" Then Return False
        Dim i As Integer
        'Şu karakterleri kabul etmiyor: , ' / \ Chr(2) ve ¶
        For i = 1 To str.Length
            If Mid(str, i, 1) = "," Then GoTo aa
            If Mid(str, i, 1) = "'" Then GoTo aa
            If Mid(str, i, 1) = "/" Then GoTo aa
            If Mid(str, i, 1) = "\" Then GoTo aa
            If Mid(str, i, 1) = Chr(2) Then GoTo aa
            If Mid(str, i, 1) = "¶" Then GoTo aa 'ALT+020 kullanılarak yazıldı
        Next

        Return True

aa:
        str = Mid(str, i, 1) & " Illegal Character"
        RaiseEvent GenericErr_(Me, str)
        Return False
    End Function

#End Region

#Region "Integer, Float ve Float Kontroller"
    ''' <summary>
    ''' Returns True when textt fits the type named by tip and leaves the parsed value in Ret_Sayi;
    ''' tip must match exactly, e.g. "Usigned int16", and an unknown tip falls back to the range
    ''' 0..1. Text ending in a space, minus or plus is rejected before any type is tested.
    ''' </summary>
    Function integer_kontrol(ByVal tip As String, ByVal textt As String)
        Dim sayi_max As String = 1
        Dim sayi_min As String = 0
        Dim Satir As Single
        If textt = "" Then Return False
        If Mid(textt, textt.Length, 1) = " " Then Return False
        If Mid(textt, textt.Length, 1) = "-" Then Return False
        If Mid(textt, textt.Length, 1) = "+" Then Return False

        If tip = "Floatpoint" Then GoTo Float
        ' Accepts numeric 0 or 1 and False or True written in exactly three casings each; a mix
        ' such as "tRue" returns False.
        If tip = "Boolean" Then
            If IsNumeric(textt) Then
                If Val(textt) = 0 Then
                    Ret_Sayi = False
                    Return True
                ElseIf Val(textt) = 1 Then
                    Ret_Sayi = True
                    Return True
                End If
            End If
            If textt = "false" Then textt = "False"
            If textt = "FALSE" Then textt = "False"
            If textt = "true" Then textt = "True"
            If textt = "TRUE" Then textt = "True"

            If textt = "False" Then
                Ret_Sayi = False
                Return True
            End If
            If textt = "True" Then
                Ret_Sayi = True
                Return True
            End If
            Return False
        End If

        ' The limits are held in String variables and turned back into numbers by Val in the range
        ' checks below.
        If tip = "Usigned int8" Then
            sayi_min = 0
            sayi_max = 255
        End If
        If tip = "Signed int8" Then
            sayi_min = -128
            sayi_max = 127
        End If
        If tip = "Bcd" Then
            sayi_min = 0
            sayi_max = 9999
        End If
        If tip = "Usigned int16" Then
            sayi_min = 0
            sayi_max = 65535
        End If
        If tip = "Signed int16" Then
            sayi_min = -32768
            sayi_max = 32767
        End If
        If tip = "Usigned int32" Then
            sayi_min = 0
            sayi_max = 4294967295
        End If
        If tip = "Signed int32" Then
            sayi_min = -2147483648
            sayi_max = 2147483647
        End If

        ' IsNumeric also accepts exponent and decimal forms, so any e, E, comma or point rejects
        ' the text: "1e3" and "12.0" fail, while "70000" for "Usigned int16" passes here and then
        ' fails the range check because 70000 > 65535.
        If IsNumeric(textt) Then
            For i As Integer = 1 To textt.Length
                If Mid(textt, i, 1) = "e" Or Mid(textt, i, 1) = "E" Then Return False
                If Mid(textt, i, 1) = "," Or Mid(textt, i, 1) = "." Then Return False
            Next

            If Val(textt) > Val(sayi_max) Then Return False
            If Val(textt) < Val(sayi_min) Then Return False

            ' Ret_Sayi receives the accepted text itself, not a converted number.
            Ret_Sayi = textt
            Return True
        Else
            Return False
        End If

' Reached only by GoTo when tip is "Floatpoint"; a CSng conversion that throws, such as a value
' beyond Single range, returns False.
Float:
        If textt = "" Then Return False
        If Mid(textt, textt.Length, 1) = " " Then Return False
        If Mid(textt, textt.Length, 1) = "-" Then Return False
        If Mid(textt, textt.Length, 1) = "+" Then Return False
        If IsNumeric(textt) = True Then
            Try
                Satir = CSng(textt)
                Ret_Sayi = Satir
                Return True
            Catch ex As System.Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function
#End Region

#Region "Group Modul"
    ''' <summary>
    ''' Fills DataGridView1 from DataGridView2 rows that match both the group's name and its
    ''' station's text, copying columns 3..7 with their error texts into columns 0..4. Grup ends as
    ''' the text of the station owning the last group node whose text equals GroupName.
    ''' </summary>
    Private Sub GroupGetir(ByVal GroupName As String)
        Dim GName() As String
        Dim Grup As String

        GName = Split(GroupName, "'")
        ' The station is found as in GroupGotur, so the rows shown are the rows it puts back.
        For I = 0 To TreeView1.Nodes.Count - 1
            For j = 0 To TreeView1.Nodes(I).Nodes.Count - 1
                For K = 0 To TreeView1.Nodes(I).Nodes(j).Nodes.Count - 1
                    If GroupName = TreeView1.Nodes(I).Nodes(j).Nodes(K).Text Then Grup = TreeView1.Nodes(I).Nodes(j).Text
                Next
            Next
        Next

        Dim tabSelect As Integer

        ' With AllowUserToAddRows on, the grid keeps an empty new-row line last, so Rows.Add
        ' places the added row just above it at RowCount - 2; with it off the added row is last,
        ' at RowCount - 1.
        If DataGridView1.AllowUserToAddRows = False Then
            tabSelect = 1   ' + 1 değeri read only için
        Else
            tabSelect = 2   ' + 2 departman altında birebir istasyon ekleyebilmek için
        End If

        For i As Integer = 0 To DataGridView2.RowCount - 1
            If GName(0) = DataGridView2.Rows(i).Cells(1).Value AndAlso Grup = DataGridView2.Rows(i).Cells(0).Value Then
                DataGridView1.Rows.Add()
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(0).Value = DataGridView2.Rows(i).Cells(3).Value
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(1).Value = DataGridView2.Rows(i).Cells(4).Value
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(2).Value = DataGridView2.Rows(i).Cells(5).Value
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(3).Value = DataGridView2.Rows(i).Cells(6).Value
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(4).Value = DataGridView2.Rows(i).Cells(7).Value

                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(0).ErrorText = DataGridView2.Rows(i).Cells(3).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(1).ErrorText = DataGridView2.Rows(i).Cells(4).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(2).ErrorText = DataGridView2.Rows(i).Cells(5).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(3).ErrorText = DataGridView2.Rows(i).Cells(6).ErrorText
                DataGridView1.Rows(DataGridView1.RowCount - tabSelect).Cells(4).ErrorText = DataGridView2.Rows(i).Cells(7).ErrorText
            End If
        Next

        If Connect.Enabled = False Then
            SenkronYap()
        Else
            HataKontrol()
        End If
    End Sub
#End Region

End Class
