' Saves the control's configuration to a ¶-delimited text file and loads it back, and exposes the
' tag table to the host. Kaydet writes one D line of visibility and menu flags, then A/B/C lines
' for the three tree levels, then one Tag line per DataGridView2 row. KayitGetir reads these lines
' back in the same order, picking an encoding through GetStreamReader, and then refreshes the
' network view. The default Value_ property checks a write to a tag row and queues it in the
' shared YazRowNo/YazVar slot arrays through YazYerBul. The other members route file, connection,
' baud rate and licence settings, and re-raise input events from child controls as the control's
' own.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System.IO.Ports
Imports system.Linq

Partial Public Class PpiServer
    Inherits System.Windows.Forms.UserControl

    ' Kayıt dosyasını kaydetme..
    Private Sub Kaydet()
        Dim sw As StreamWriter = Nothing, Satır As String
        Dim i As Integer, Ana As Integer, f As Integer
        Try
            ' When SelectNode is 2, GroupGotur runs on the selected node's text before the file is
            ' opened, so anything it changes is included in what gets written.
            If SelectNode = 2 Then GroupGotur(TreeView1.SelectedNode.Text)
            ' False truncates any existing file rather than appending to it.
            sw = My.Computer.FileSystem.OpenTextFileWriter(FileName_, False)
            If NewButton.Visible = False Then
                ' The D line holds six 0/1 flags in a fixed order: buttons, connect, tool strip,
                ' status strip, group menu and grid menu. KayitGetir reads them back as fields 1
                ' to 6, and the trailing ¶ adds an empty last field.
                Satır = "D" & "¶" & "0¶"
            Else
                Satır = "D" & "¶" & "1¶"
            End If
            If Connect.Visible = False Then
                Satır += "0¶"
            Else
                Satır += "1¶"
            End If
            If ToolStrip1.Visible = False Then
                Satır += "0¶"
            Else
                Satır += "1¶"
            End If
            If StatusStrip1.Visible = False Then
                Satır += "0¶"
            Else
                Satır += "1¶"
            End If
            If GroupMenuEnb = False Then
                Satır += "0¶"
            Else
                Satır += "1¶"
            End If
            If DataGridMenuEnb = False Then
                Satır += "0¶"
            Else
                Satır += "1¶"
            End If

            sw.WriteLine(Satır)

            ' Only three tree levels are written: A for top nodes, B for their children and C for
            ' grandchildren. Each line comes directly after its parent so the loader can attach it
            ' by position, and deeper nodes are not saved.
            For Ana = 0 To TreeView1.Nodes.Count - 1
                Satır = "A" & "¶" & TreeView1.Nodes(Ana).Text
                sw.WriteLine(Satır)
                For i = 0 To TreeView1.Nodes(Ana).Nodes.Count - 1
                    Satır = "B" & "¶" & TreeView1.Nodes(Ana).Nodes(i).Text
                    sw.WriteLine(Satır)
                    For f = 0 To TreeView1.Nodes(Ana).Nodes(i).Nodes.Count - 1
                        Satır = "C" & "¶" & TreeView1.Nodes(Ana).Nodes(i).Nodes(f).Text
                        sw.WriteLine(Satır)
                    Next
                Next
            Next
            ' Each Tag line carries cells 0 to 7 of a DataGridView2 row, and other columns are not
            ' saved. A Nothing cell concatenates as an empty field, so the line still has nine
            ' ¶-separated parts.
            For i = 0 To DataGridView2.RowCount - 1
                Satır = "Tag¶" & DataGridView2.Rows(i).Cells(0).Value & "¶" & DataGridView2.Rows(i).Cells(1).Value & "¶" & DataGridView2.Rows(i).Cells(2).Value & "¶" & DataGridView2.Rows(i).Cells(3).Value & "¶"
                Satır = Satır & DataGridView2.Rows(i).Cells(4).Value & "¶" & DataGridView2.Rows(i).Cells(5).Value & "¶" & DataGridView2.Rows(i).Cells(6).Value & "¶" & DataGridView2.Rows(i).Cells(7).Value
                sw.WriteLine(Satır)
            Next
            sw.Close()
        Catch ex As Exception
            ' The writer is closed here as well so the file handle is released when writing fails
            ' partway. A close error is ignored so that the message passed to GenericErr_ is the
            ' one from the failed save.
            If sw IsNot Nothing Then
                Try
                    sw.Close()
                Catch
                End Try
            End If
            RaiseEvent GenericErr_(Me, "File Save Error:" & ex.Message)
        End Try
    End Sub
    ' Acılıs verilerini kayıt dosyasından geri alma.
    Public Function GetStreamReader()
        Dim sr As StreamReader
        Dim ReadLine As String, okunan() As String
        On Error GoTo err1
        ' The first line is read with the reader's default encoding. If it splits on ¶ into more
        ' than one field, the marker decoded correctly and the file is reopened the same way.
        sr = My.Computer.FileSystem.OpenTextFileReader(FileName_)
        ReadLine = sr.ReadLine()
        okunan = Split(ReadLine, "¶")
        sr.Close()
        If okunan.Length > 1 Then
            Return My.Computer.FileSystem.OpenTextFileReader(FileName_)
        End If
' This point is reached when the marker was not found, for example on an empty or one-field first
' line, or when reading failed; the file is then reopened with System.Text.Encoding.Default. The
' returned reader is open and the caller must close it.
err1:
        Return My.Computer.FileSystem.OpenTextFileReader(FileName_, System.Text.Encoding.Default)
    End Function
    Private Sub KayitGetir()
        Dim sr As StreamReader = Nothing
        Dim ReadLine As String, okunan() As String
        Dim I As Integer, D As Integer, Loc As Point
        Dim FilenOpen() As Integer
        Try
            ' Acılıs runs first, whether or not the file exists.
            Acılıs()
            If My.Computer.FileSystem.FileExists(FileName_) Then
                sr = GetStreamReader()
                ' Each line is handled by its first field, and a line whose first field is none of
                ' D, A, B, C or Tag is skipped.
                Do While sr.Peek() >= 0
                    ReadLine = sr.ReadLine()
                    okunan = Split(ReadLine, "¶")
                    If okunan(0) = "D" Then
                        ' Fields are compared with the number 0, so "0" hides a group and any
                        ' other number shows it.
                        If okunan(1) = 0 Then
                            NewButton.Visible = False
                            OpenButton.Visible = False
                            SaveButton.Visible = False
                            SaveAs.Visible = False
                            ToolStripSeparator3.Visible = False
                        Else
                            NewButton.Visible = True
                            OpenButton.Visible = True
                            SaveButton.Visible = True
                            SaveAs.Visible = True
                            ToolStripSeparator3.Visible = True
                        End If
                        If okunan(2) = 0 Then
                            Connect.Visible = False
                            DisConnect.Visible = False
                        Else
                            Connect.Visible = True
                            DisConnect.Visible = True
                        End If
                        If okunan(3) = 0 Then
                            ToolStrip1.Visible = False
                        Else
                            ToolStrip1.Visible = True
                        End If
                        If okunan(4) = 0 Then
                            StatusStrip1.Visible = False
                        Else
                            StatusStrip1.Visible = True
                        End If
                        ' The split container is resized to leave room for the tool strip (25
                        ' pixels at the top) and the status strip (22 at the bottom). For example,
                        ' a 300-pixel control with both shown gets a container of 253 at Y = 25.
                        If ToolStrip1.Visible = False Then
                            SplitContainer1.Location = Loc
                            If StatusStrip1.Visible Then
                                SplitContainer1.Height = Me.Height - 22
                            Else
                                SplitContainer1.Height = Me.Height
                            End If
                        Else
                            If StatusStrip1.Visible Then
                                SplitContainer1.Height = Me.Height - 25 - 22
                            Else
                                SplitContainer1.Height = Me.Height - 25
                            End If

                            Loc.Y = 25
                            SplitContainer1.Location = Loc
                        End If
                        If okunan(5) = 0 Then
                            GroupMenuEnb = False
                        Else
                            GroupMenuEnb = True
                        End If
                        If okunan(6) = 0 Then
                            DataGridMenuEnb = False
                        Else
                            DataGridMenuEnb = True
                        End If

                    End If
                    If okunan(0) = "A" Then
                        TreeView1.Nodes.Add(okunan(1))
                        I += 1
                    End If
                    If okunan(0) = "B" Then
                        TreeView1.Nodes(I - 1).Nodes.Add(okunan(1))
                        D += 1
                    End If
                    If okunan(0) = "C" Then
                        TreeView1.Nodes(I - 1).Nodes(D - 1).Nodes.Add(okunan(1))
                    End If
                    ' Fields 1 to 8 are copied into cells 0 to 7 of a newly added row.
                    If okunan(0) = "Tag" Then
                        If okunan.Length > 6 Then
                            DataGridView2.Rows.Add()
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = okunan(1)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = okunan(2)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = okunan(3)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = okunan(4)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = okunan(5)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = okunan(6)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = okunan(7)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = okunan(8)
                        End If
                    End If
                Loop
                sr.Close()
            End If
        Catch ex As Exception
            RaiseEvent GenericErr_(Me, "File Load Error:" & ex.Message)
        Finally
            ' Closing again in Finally covers the path where an exception skipped the close after
            ' the loop.
            If sr IsNot Nothing Then sr.Close()
        End Try
        Try
            ' This closes VB file number 1 if it is open, and any error from that is ignored.
            ReDim FilenOpen(0)
            FilenOpen(0) = 1
            FileClose(FilenOpen)
        Catch ex As Exception
        End Try
        SelectNode = 0   '- Ağacı güncelleyip tekrar sıfırla.
        ' The refresh only runs when at least one tree node was loaded. It selects the first node,
        ' fills the network grid, locks that grid's first three columns and blocks adding or
        ' deleting rows.
        If TreeView1.Nodes.Count Then
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            NetPropertDoldur()
            NodeOld_ = TreeView1.SelectedNode.Text
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            NetworkGetir()
            HataKontrol()
            ' Error texts in DataGridView1 columns 0, 1, 2 and 4 after HataKontrol are copied to
            ' DataGridView2 columns 3, 4, 5 and 7 of the same row index. This assumes both grids
            ' list the tags in the same order and that DataGridView2 has at least as many rows.
            For I = 0 To DataGridView1.RowCount - 1
                DataGridView2.Rows(I).Cells(3).ErrorText = DataGridView1.Rows(I).Cells(0).ErrorText
                DataGridView2.Rows(I).Cells(4).ErrorText = DataGridView1.Rows(I).Cells(1).ErrorText
                DataGridView2.Rows(I).Cells(5).ErrorText = DataGridView1.Rows(I).Cells(2).ErrorText
                DataGridView2.Rows(I).Cells(7).ErrorText = DataGridView1.Rows(I).Cells(4).ErrorText
            Next
            TreeView1.ExpandAll()
        End If
    End Sub
#Region "Events" 'Olaylar.(Events)
#End Region
    ' Owner form
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' Input events from the inner grid, tree and tool strip are re-raised with Me as sender,
        ' so the host form sees them as events of this control.
        RaiseEvent MouseDown(Me, e)
    End Sub
    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub
    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub
    Private Sub TreeView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    Private Sub ToolStrip1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub
    Private Sub ToolStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseMove
        RaiseEvent MouseMove(Me, e)
    End Sub
    Private Sub ToolStrip1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseUp
        RaiseEvent MouseUp(Me, e)
    End Sub
    Private Sub ToolStrip1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStrip1.KeyDown
        RaiseEvent KeyDown(Me, e)
    End Sub

    ''' <summary>
    ''' The property is indexed by DataGridView2 row. Reading returns cell 6 of that row, or an
    ''' empty string for an index at or beyond the row count.
    ''' </summary>
    Default Property Value_(ByVal TagId As Integer) As String
        Get
            If TagId < DataGridView2.RowCount Then
                Return DataGridView2.Rows(TagId).Cells(6).Value
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            Dim A As Integer, Ara As Integer
            ' Each rejected write raises ReadValue_ with the row's current cell 6 value and then
            ' SetErr_. An empty value only raises ReadValue_ and returns without an error.
            If Connect_ = False Then RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value) : GoTo err1
            If value = "" Then
                RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                Exit Property
            End If
            If TagId > DataGridView2.RowCount - 1 Then GoTo err1
            ' Rows whose cell 10 holds 5 or 6 refuse writes.
            If DataGridView2.Rows(TagId).Cells(10).Value = 5 Or DataGridView2.Rows(TagId).Cells(10).Value = 6 Then
                RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                GoTo err1
            End If
            ' Cihaz bozulmuş olabilir..
            For Ara = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                ' A device node under the first top node refuses writes to this row when its text
                ' matches the row's cell 0 and its background is Salmon.
                If DataGridView2.Rows(TagId).Cells(0).Value = TreeView1.Nodes(0).Nodes(Ara).Text Then
                    If TreeView1.Nodes(0).Nodes(Ara).BackColor = Color.Salmon Then
                        RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                        GoTo err1
                    End If
                End If
            Next
            ' integer_kontrol checks the value against the row's cell 5, and on success Ret_Sayi
            ' is stored in cell 7 as the pending write value.
            If integer_kontrol(DataGridView2.Rows(TagId).Cells(5).Value, value) = False Then
                ' sağlıksız değer yada sayı aralık dışı.
                RaiseEvent ReadValue_(Me, TagId, DataGridView2.Rows(TagId).Cells(6).Value)
                GoTo err1
            End If
            DataGridView2.Rows(TagId).Cells(7).Value = Ret_Sayi
            ' Unless SenkronBlok is set, when Senkron maps the tag to a DataGridView1 row, that
            ' row's cell 4 also gets the value and ReadValueBlok marks the tag.
            If SenkronBlok = False Then
                If Senkron(TagId) > -1 Then
                    DataGridView1.Rows(Senkron(TagId)).Cells(4).Value = DataGridView2.Rows(TagId).Cells(7).Value 'integer sayı şeklinde.
                    ReadValueBlok(TagId) = True
                End If
            End If
            ' YazRowNo and YazVar are parallel slot arrays of the write queue, and YazSıra is the
            ' current slot. A tag already queued is not queued again, except when its first entry
            ' is the slot at YazSıra. For YazRowNo = {4, 7, 4}, YazSıra = 0 and TagId 4, the
            ' search from index 1 finds slot 2, so nothing is added; without slot 2 a new slot
            ' would be taken. When the YazSıra slot is the last one, no new slot is taken.
            A = Array.IndexOf(YazRowNo, TagId)
            If A = -1 Then
                ' yazmayan. ancak yazma kuruğuna eklenmeli...
                YazYerBul(TagId)
            Else
                If A = YazSıra Then
                    If A + 1 < YazRowNo.Length Then
                        A = Array.IndexOf(YazRowNo, TagId, A + 1)
                        If A = -1 Then
                            YazYerBul(TagId)
                        End If
                    End If
                End If
            End If
            ' Haberleşmeye göre okunan.
            Exit Property
' SetErr_ reports the write as failed for this tag, and the write queue is left unchanged on this
' path.
err1:
            RaiseEvent SetErr_(Me, TagId)
            'Yollama başarısız
        End Set
    End Property
    Sub YazYerBul(ByVal TagId As Integer)
        Dim A As Integer
        ' A free slot is searched for at or after YazSıra first, then from the start. The first
        ' hit stores the tag, marks the slot used and sets PollSyc_ to PollTime. When every slot
        ' is in use, the tag is not queued and nothing is reported.
        A = Array.IndexOf(YazVar, False, YazSıra)
        If A > -1 Then
            PollSyc_ = PollTime
            YazRowNo(A) = TagId : YazVar(A) = True : Exit Sub
        End If
        A = Array.IndexOf(YazVar, False)
        If A > -1 Then
            PollSyc_ = PollTime
            YazRowNo(A) = TagId : YazVar(A) = True : Exit Sub
        End If

    End Sub
    ' Boş değer yazmak yazmak geçerli değil.
    Property Licence_(ByVal LicenceOwner As String) As String
        Get
            ' Reading always returns an empty string.
            Return ""
        End Get
        Set(ByVal value As String)
            Dim sayi As Integer, Kod As String, Anahtar As String
            Dim i As Integer
            ' An empty owner leaves everything unchanged. Otherwise the owner text plus the fixed
            ' suffix becomes a code of 2- or 3-character groups joined by hyphens, one group per
            ' character. Only an exact match with the value sets TimeOutCnt to -1, and a mismatch
            ' leaves it as it was.
            If LicenceOwner = "" Then Exit Property
            LicenceOwner += "S7 Ppi" ' reklam için bu kısmı kaldırmayınız.
            Kod = ""
            For i = 1 To LicenceOwner.Length
                sayi = Asc(Mid(LicenceOwner, i, 1))
                ' Shifting left by 3 and then halving multiplies the character code by 4. The
                ' division is exact because the shifted value is a multiple of 8.
                sayi <<= 3
                sayi /= 2
                sayi = sayi * sayi * i
                sayi -= 1111
                Anahtar = sayi
                ' Each group is cut to its first 3 characters. A 1-character result is padded to 2
                ' ('7' becomes '70'), and a 2-character one becomes 3 ('12' becomes '120').
                If Anahtar.Length > 3 Then
                    Anahtar = Mid(Anahtar, 1, 3)
                End If
                If Anahtar.Length < 3 Then
                    Anahtar = Anahtar + "0"
                End If
                If Anahtar.Length < 2 Then
                    Anahtar = Anahtar + "00"
                End If
                If Anahtar.Length < 1 Then
                    Anahtar = Anahtar + "000"
                End If
                Kod += Anahtar & "-"
            Next
            Kod = Mid(Kod, 1, Kod.Length - 1)
            If Kod = value Then
                TimeOutCnt = -1
            End If
        End Set
    End Property
    Property DerlemeZaman_(ByVal Zaman As DateTime) As System.DateTime
        Get
            Return ""
        End Get
        Set(ByVal value As System.DateTime)
            ' The Zaman argument is ignored, and only the assigned value is stored.
            DerlemeZaman = value
        End Set
    End Property
    Property LoadSettings_() As String
        Get
            Return FileName_
        End Get
        Set(ByVal value As String)
            'kayıt file adından verilerin okunması istenidiğinde kullanılacak.
            If value = "" Then Exit Property
            ' Loading only happens while Connect is enabled. NewButtonYrd runs before the file
            ' name changes, and a missing file raises GenericErr_ without loading anything.
            If Connect.Enabled Then
                NewButtonYrd()
                FileName_ = value
                If My.Computer.FileSystem.FileExists(FileName_) Then
                    KayitGetir()
                Else
                    RaiseEvent GenericErr_(Me, "File not found!")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' FileName_ keeps the new path even if the save then fails, and Kaydet reports its own errors
    ''' through GenericErr_.
    ''' </summary>
    Sub SaveSettings_(ByVal value As String)
        If value = "" Then Exit Sub
        FileName_ = value
        Try
            Kaydet()
        Catch ex As Exception
            RaiseEvent GenericErr_(Me, ex.Message)
        End Try
    End Sub
    'burada connect proparty okuyacak. bağlantı var mı yok mu.
    Public Property Connect_() As Boolean
        Get
            ' The connected state is read from whether the disconnect button is enabled.
            Return DisConnect.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' True connects only while Connect is enabled, while False always calls ConOff.
            If value And Connect.Enabled Then MpiConnect()
            If value = False Then ConOff()
        End Set
    End Property
    Public Property PcBaudrate_() As UInteger
        Get
            Return PcBaudrate
        End Get
        Set(ByVal value As UInteger)
            ' The new value is ignored while Connect is disabled or the tree is empty. Otherwise
            ' the first node's text is rebuilt as "Ppi Net.'" followed by port, baud rate, address
            ' and poll time; for example, port 1, 9600, 0 and 100 give "Ppi Net.'1,9600,0,100".
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count Then
                PcBaudrate = value
                TreeView1.Nodes(0).Text = "Ppi Net.'" & PcPort & "," & PcBaudrate & "," & PcAdress & "," & PollTime
            End If
        End Set
    End Property

    Public Property NetworkInfo_() As String
        Get
            If TreeView1.Nodes.Count > 0 Then Return TreeView1.Nodes(0).Text
            Return ""
        End Get
        Set(ByVal value As String)
            If Connect.Enabled = False Then Exit Property
            If TreeView1.Nodes.Count Then
                ' The baud rate is the second comma-separated field of the network text.
                Dim InfoParts() As String = Split(value, ",", , CompareMethod.Binary)
                ' Val reads the leading number of the field, so "19200" gives 19200 and
                ' non-numeric text gives 0. The other fields are not parsed and stay only in the
                ' node text, and with no comma the baud rate is kept.
                If InfoParts.Length > 1 Then PcBaudrate = Val(InfoParts(1))
                TreeView1.Nodes(0).Text = value
            End If
        End Set
    End Property
End Class
