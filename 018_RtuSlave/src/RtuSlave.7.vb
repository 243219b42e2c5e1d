' Loads a text configuration file into this control and runs the row editing of the register grid.
' The file fills the toolbar layout flags, a tree of groups and the tag grid (DataGridView2), and
' the first tree node is then selected. Right-click and Ctrl-key handlers copy, cut, paste, insert
' and delete DataGridView1 rows through a private clipboard format, and each edit re-runs the
' check routine matching the selected tree node's text. Mouse and key events from the inner
' controls are re-raised as the control's own. Public properties expose tag values by row index,
' file load and save, and connect state.
Option Strict Off
Option Explicit On

Imports System.IO.Ports

Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Cryptography

Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Opens FileName_ twice: a first UTF-8 reader probes the first line, and if the ¶ separator
    ''' splits it the file is reopened as UTF-8, otherwise with the system default encoding. No As
    ''' clause, so the caller gets an Object.
    ''' </summary>
    Public Function GetStreamReader()
        ' Any error while probing jumps into the default-encoding branch, so the function still
        ' tries to return a reader.
        On Error GoTo 25

        Dim file As System.IO.StreamReader
        file = My.Computer.FileSystem.OpenTextFileReader(FileName_)
        Dim line As String = file.ReadLine()
        Dim Chunks() As String = Split(line, "¶")
        file.Close()

        ' A file written in a single-byte code page does not decode ¶ under UTF-8, so the first
        ' line stays one chunk and the Else branch picks Encoding.Default.
        If Chunks.Length > 1 Then
            GetStreamReader = My.Computer.FileSystem.OpenTextFileReader(FileName_)
        Else
25:         GetStreamReader = My.Computer.FileSystem.OpenTextFileReader(FileName_, System.Text.Encoding.Default)
        End If
    End Function

    ''' <summary>
    ''' Each line is split on ¶ and dispatched by its first field: D sets visibility flags, A adds a
    ''' top-level tree node, B adds a child to the latest A node, and Tag adds a row to
    ''' DataGridView2. Acılıs runs before anything is read.
    ''' </summary>
    Private Sub KayitGetir()
        Dim file As System.IO.StreamReader = Nothing
        Try
            Acılıs()

            If My.Computer.FileSystem.FileExists(FileName_) Then
                file = GetStreamReader()
                Dim topNodeCount As Integer
                Dim Point As Point
                Dim Chunks() As String

                ' Peek returns -1 at end of stream, which ends the loop.
                While file.Peek() >= 0
                    Dim line As String = file.ReadLine()
                    Chunks = Split(line, "¶")

                    ' Fields 1 to 6 of a D record are numeric flags where 0 hides or clears and
                    ' any other value shows or sets. A non-numeric field makes CDbl throw, which
                    ' ends the load through the Catch.
                    If Chunks(0) = "D" Then
                        If CDbl(Chunks(1)) = 0 Then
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

                        If CDbl(Chunks(2)) = 0 Then
                            Connect.Visible = False
                            DisConnect.Visible = False
                        Else
                            Connect.Visible = True
                            DisConnect.Visible = True
                        End If

                        If CDbl(Chunks(3)) = 0 Then
                            ToolStrip1.Visible = False
                        Else
                            ToolStrip1.Visible = True
                        End If

                        If CDbl(Chunks(4)) = 0 Then
                            StatusStrip1.Visible = False
                        Else
                            StatusStrip1.Visible = True
                        End If

                        ' Layout assumes a 25-pixel toolbar and a 22-pixel status strip. Example:
                        ' Height 300 with both visible gives a 253-high container at Y 25. With
                        ' the toolbar hidden and the status strip shown, the container is 278 high
                        ' at (0,0).
                        If Not ToolStrip1.Visible Then
                            ' Point was never assigned, so it is (0,0) here.
                            SplitContainer1.Location = Point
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
                            Point.Y = 25
                            SplitContainer1.Location = Point
                        End If

                        ' These flags are only stored here; DataGridMenuEnb later gates the grid
                        ' context menu and the Ctrl-key shortcuts.
                        If CDbl(Chunks(5)) = 0 Then
                            GroupMenuEnb = False
                        Else
                            GroupMenuEnb = True
                        End If

                        If CDbl(Chunks(6)) = 0 Then
                            DataGridMenuEnb = False
                        Else
                            DataGridMenuEnb = True
                        End If
                    End If

                    ' topNodeCount tracks how many A records were seen, so each B record attaches
                    ' to the most recent one. A B before any A indexes -1 and aborts the load.
                    If Chunks(0) = "A" Then
                        TreeView1.Nodes.Add(Chunks(1))
                        topNodeCount += 1
                    End If

                    If Chunks(0) = "B" Then
                        TreeView1.Nodes(topNodeCount - 1).Nodes.Add(Chunks(1))
                    End If

                    If Chunks(0) = "Tag" Then
                        ' Tag records with fewer than nine fields are skipped. Fields 1-5 fill
                        ' cells 0-4, and fields 6-8 go into the ErrorText of cells 1-3.
                        If Chunks.Length > 8 Then
                            DataGridView2.Rows.Add()
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = Chunks(1)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = Chunks(2)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = Chunks(3)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = Chunks(4)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = Chunks(5)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).ErrorText = Chunks(6)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).ErrorText = Chunks(7)
                            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).ErrorText = Chunks(8)
                        End If
                    End If
                End While
                file.Close()
            End If

        Catch ex As Exception
            ' A failure stops reading at that line; nodes and rows added before it are kept.
            RaiseEvent GenericErr_(Me, "File Load Error:" & ex.Message)
        Finally
            ' Covers the error path; on success the reader was already closed, and closing a
            ' StreamReader again has no effect.
            If file IsNot Nothing Then file.Close()
        End Try

        ' Runs even after a load error. The grid handlers act only when SelectNode is 1, so
        ' resetting it to 0 disables editing until another node is selected.
        SelectNode = 0
        If TreeView1.Nodes.Count > 0 Then
            TreeView1.SelectedNode = TreeView1.Nodes(0)

            NetPropertDoldur()
            NodeOld_ = TreeView1.SelectedNode.Text

            ' After loading, the first three columns of DataGridView1 become read-only and users
            ' cannot add or delete rows directly; rows change only through the menu handlers.
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False

            StationGetir()
        End If

        TreeView1.ExpandAll()
        TagCount.Text = CStr(DataGridView2.RowCount)
    End Sub

    Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellChanged
        On Error Resume Next

        ' Caches the current cell position in the shared col and row fields; errors are ignored
        ' via Resume Next.
        col = (DataGridView1.CurrentCellAddress.X)
        row = (DataGridView1.CurrentCellAddress.Y)

    End Sub
    ''' <summary>
    ''' Shows the grid menu only for a right click, while Connect is enabled and SelectNode is 1.
    ''' The edit items are enabled only when the grid has more than one row and at least one row or
    ''' first-column cell is selected.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Dim selc, i As Integer

        If e.Button <> MouseButtons.Right Then Exit Sub
        If Not Connect.Enabled Then Exit Sub
        If SelectNode <> 1 Then Exit Sub

        Insert.Enabled = False
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        DeleteToolStripMenuItem.Enabled = False
        If DataGridView1.RowCount > 1 Then
            For i = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Selected Or DataGridView1.Rows(i).Cells(0).Selected Then
                    selc += 1
                End If
            Next
            If selc > 0 Then
                Insert.Enabled = True
                CutToolStripMenuItem.Enabled = True
                CopyToolStripMenuItem.Enabled = True
                DeleteToolStripMenuItem.Enabled = True
            End If
        End If

        ' Even with items enabled above, the menu appears only if the loaded D record allowed it.
        If DataGridMenuEnb Then
            DataGridMenu.Show(MousePosition)
        End If

    End Sub

    ''' <summary>
    ''' Applies the same gating and item enabling as the right-click handler, then maps control
    ''' characters to menu actions.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Dim selc, i As Integer

        If DataGridMenuEnb = False Then Exit Sub
        If Not Connect.Enabled Then Exit Sub
        If SelectNode <> 1 Then Exit Sub

        Insert.Enabled = False
        CutToolStripMenuItem.Enabled = False
        CopyToolStripMenuItem.Enabled = False
        DeleteToolStripMenuItem.Enabled = False

        If DataGridView1.RowCount > 1 Then
            For i = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Selected Or DataGridView1.Rows(i).Cells(0).Selected Then
                    selc += 1
                End If
            Next
            If selc > 0 Then
                Insert.Enabled = True
                CutToolStripMenuItem.Enabled = True
                CopyToolStripMenuItem.Enabled = True
                DeleteToolStripMenuItem.Enabled = True
            End If
        End If

        ' Ctrl+C, Ctrl+X and Ctrl+V arrive as characters 3, 24 and 22; with Option Strict Off the
        ' string literals are converted for the numeric comparison.
        If Asc(e.KeyChar.ToString) = "3" Then CopyToolStripMenuItem.PerformClick()
        If Asc(e.KeyChar.ToString) = "24" Then CutToolStripMenuItem.PerformClick()
        If Asc(e.KeyChar.ToString) = "22" Then PasteToolStripMenuItem.PerformClick()
    End Sub
    Private Sub Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Insert.Click
        On Error Resume Next

        ' Inserts a blank row at the current row, pushing that row down, and then re-runs the
        ' check routine for the current node. The node text must match exactly or no check runs.
        DataGridView1.Rows.Insert(DataGridView1.CurrentCellAddress.Y)
        If TreeView1.SelectedNode.Text = "Discrete Output Coils (1-9999)" Then HataKontrolOutCoils()
        If TreeView1.SelectedNode.Text = "Discrete Input Contacts (10001-19999)" Then HataKontrolInpContact()
        If TreeView1.SelectedNode.Text = "Analog Input Registers (30001-39999)" Then HataKontrolAnInput()
        If TreeView1.SelectedNode.Text = "Analog Holding Registers (40001-49999)" Then HataKontrolHolding()
    End Sub
    ''' <summary>
    ''' Cut is copy followed by delete, and both act on the same current selection.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        CopyToolStripMenuItem.PerformClick()
        DeleteToolStripMenuItem.PerformClick()
    End Sub
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' The clipboard text starts with a marker record so Paste can reject foreign data. Each
        ' selected row then adds cells 0-3 joined by Chr(2) and ended by ¶. Example: two rows give
        ' marker¶a␂b␂c␂d¶e␂f␂g␂h¶.
        Dim data As String = "CopyRow_DralaLio¶"
        Dim i As Integer

        ' The new-row placeholder is never copied or deleted.
        For i = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(i).IsNewRow AndAlso (DataGridView1.Rows(i).Selected Or DataGridView1.Rows(i).Cells(0).Selected) Then
                data = data & DataGridView1.Rows(i).Cells(0).Value & Chr(2) & DataGridView1.Rows(i).Cells(1).Value & Chr(2) & DataGridView1.Rows(i).Cells(2).Value & Chr(2) & DataGridView1.Rows(i).Cells(3).Value & "¶"
            End If
        Next
        ' A custom data format name keeps this text separate from ordinary clipboard text.
        Clipboard.SetData("Rtu_slv_Row", data)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        ' Any failure jumps to the check calls at label 37, so the grid is still re-checked after
        ' a partial paste.
        On Error GoTo 37
        Dim RowIndex As Integer
        Dim orj As String = Clipboard.GetData("Rtu_slv_Row")

        RowIndex = DataGridView1.CurrentCellAddress.Y
        Dim Chunks() As String = Split(orj, "¶")

        ' Anything not produced by Copy has a different first chunk and is ignored.
        If Chunks(0) <> "CopyRow_DralaLio" Then Exit Sub
        ' The trailing ¶ leaves an empty last chunk, so the loop stops at Length-2. Rows are
        ' inserted at the current row and advance by one, keeping the copied order.
        For i0 As Integer = 1 To Chunks.Length - 2
            DataGridView1.Rows.Insert(RowIndex)

            Dim Chunk() As String = Split(Chunks(i0), Chr(2))
            DataGridView1.Rows(RowIndex).Cells(0).Value = Chunk(0)
            ' The tag name is made unique before it is stored, so pasted rows never clash with
            ' existing names.
            DataGridView1.Rows(RowIndex).Cells(1).Value = CopyTagNameKontrol(Chunk(1))
            DataGridView1.Rows(RowIndex).Cells(2).Value = Chunk(2)
            DataGridView1.Rows(RowIndex).Cells(3).Value = Chunk(3)

            RowIndex += 1
        Next

37:     If TreeView1.SelectedNode.Text = "Discrete Output Coils (1-9999)" Then HataKontrolOutCoils()
        If TreeView1.SelectedNode.Text = "Discrete Input Contacts (10001-19999)" Then HataKontrolInpContact()
        If TreeView1.SelectedNode.Text = "Analog Input Registers (30001-39999)" Then HataKontrolAnInput()
        If TreeView1.SelectedNode.Text = "Analog Holding Registers (40001-49999)" Then HataKontrolHolding()
    End Sub
    ''' <summary>
    ''' Appends a growing counter to the name until it matches nothing in DataGridView1 column 1,
    ''' DataGridView2 column 2 or NotAvaTagName. After any match, all three scans restart, so each
    ''' candidate is checked against every list. Example: Pump, with Pump and Pump1 present, returns
    ''' Pump2.
    ''' </summary>
    Public Function CopyTagNameKontrol(ByVal Orj_name As String)
        Dim replac_name As String = Orj_name
        Dim degis As Integer

        Dim i1, i2, i3 As Integer
EndTagNameKontrol:
        For i1 = 0 To DataGridView1.RowCount - 1
            If replac_name = DataGridView1.Rows(i1).Cells(1).Value Then
                degis += 1
                replac_name = Orj_name & degis
                GoTo EndTagNameKontrol
            End If
        Next

        For i2 = 0 To DataGridView2.RowCount - 1
            If replac_name = DataGridView2.Rows(i2).Cells(2).Value Then
                degis += 1
                replac_name = Orj_name & degis
                GoTo EndTagNameKontrol
            End If
        Next

        For i3 = 0 To NotAvaTagName.Length - 1
            If replac_name = NotAvaTagName(i3) Then
                degis += 1
                replac_name = Orj_name & degis
                GoTo EndTagNameKontrol
            End If
        Next

        CopyTagNameKontrol = replac_name
    End Function

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' DelRows has RowCount+1 slots, so it always has room for every selected row.
        Dim i, i1, DelRowCount As Integer
        Dim DelRows(DataGridView1.RowCount) As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(i).IsNewRow AndAlso (DataGridView1.Rows(i).Selected Or DataGridView1.Rows(i).Cells(0).Selected) Then
                DelRows(DelRowCount) = i
                DelRowCount += 1
            End If
        Next

        ' Rows are removed from the highest index down, so each removal leaves the remaining
        ' stored indexes valid. Example: selected rows 2 and 5 are removed as 5, then 2.
        For i1 = 1 To DelRowCount
            DataGridView1.Rows.Remove(DataGridView1.Rows(DelRows(DelRowCount - i1)))
        Next
        If TreeView1.SelectedNode.Text = "Discrete Output Coils (1-9999)" Then HataKontrolOutCoils()
        If TreeView1.SelectedNode.Text = "Discrete Input Contacts (10001-19999)" Then HataKontrolInpContact()
        If TreeView1.SelectedNode.Text = "Analog Input Registers (30001-39999)" Then HataKontrolAnInput()
        If TreeView1.SelectedNode.Text = "Analog Holding Registers (40001-49999)" Then HataKontrolHolding()

    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' Grid, tree and toolbar input is re-raised with this control as sender, so a host sees it
        ' as events on the control itself.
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
    ''' Default indexed property keyed by the row index in DataGridView2. Set ignores empty values
    ''' and indexes past the last row, and raises SetErr_ when integer_kontrol rejects the value
    ''' against cell 3.
    ''' </summary>
    Default Public Property Value_(ByVal TagId As Int32) As String
        Set(ByVal value As String)
            If value = "" Then Exit Property
            If TagId > DataGridView2.RowCount - 1 Then Exit Property
            If integer_kontrol(DataGridView2.Rows(TagId).Cells(3).Value, value) = False Then RaiseEvent SetErr_(Me, TagId) : Exit Property

            ' Ret_Sayi is read right after integer_kontrol returns True, so the two calls must
            ' stay in this order.
            DataGridView2.Rows(TagId).Cells(4).Value = Ret_Sayi

            ' Unless SenkronBlok is set, Senkron maps the tag to a DataGridView1 row whose cell 3
            ' mirrors the value; -1 means there is no mirrored row.
            If SenkronBlok = False Then
                If Senkron(TagId) > -1 Then DataGridView1.Rows(Senkron(TagId)).Cells(3).Value = DataGridView2.Rows(TagId).Cells(4).Value
            End If
        End Set
        Get
            ' Indexes past the last row read as an empty string instead of throwing.
            If TagId < (DataGridView2.RowCount) Then
                Return DataGridView2.Rows(TagId).Cells(4).Value
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Get always returns an empty string. Set derives a dash-separated code of three-character
    ''' groups from the owner name plus a suffix, and sets TimeOutCnt to -1 when the given value
    ''' matches it.
    ''' </summary>
    Public Property Licence_(ByVal LicenceOwner As String) As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            If LicenceOwner = "" Then Exit Property

            Dim kod As Integer
            Dim ac_kod, str As String
            Dim i As Integer
            LicenceOwner &= "ModSlv"
            ac_kod = ""

            For i = 1 To LicenceOwner.Length
                kod = Asc(Mid(LicenceOwner, i, 1))
                kod = kod << 3
                kod = kod / 2
                kod = kod * kod * i
                kod = kod - 1111
                str = CStr(kod)
                If str.Length > 3 Then str = Mid(str, 1, 3)
                If str.Length < 3 Then str = str & "0"
                If str.Length < 2 Then str = str & "00"
                If str.Length < 1 Then str = str & "000"
                ac_kod = ac_kod & str & "-"
            Next
            ac_kod = Mid(ac_kod, 1, ac_kod.Length - 1)

            If ac_kod = value Then TimeOutCnt = -1
        End Set
    End Property
    ''' <summary>
    ''' The Zaman argument is not used; Set only stores the value in DerlemeZaman.
    ''' </summary>
    Public Property DerlemeZaman_(ByVal Zaman As Date) As Date
        Get
            Return ""
        End Get
        Set(ByVal value As Date)
            DerlemeZaman = value
        End Set
    End Property

    ''' <summary>
    ''' Get returns the current file name. Set loads only while Connect is enabled: NewButtonYrd
    ''' runs first, then FileName_ is replaced and KayitGetir reads it.
    ''' </summary>
    Public Property LoadSettings_() As String
        Get
            LoadSettings_ = FileName_
        End Get
        Set(ByVal value As String)
            If value = "" Then Exit Property
            If Connect.Enabled Then
                NewButtonYrd()
                FileName_ = value

                If My.Computer.FileSystem.FileExists(FileName_) Then
                    KayitGetir()
                Else
                    ' A missing file is reported through GenericErr_, but FileName_ keeps the new
                    ' path.
                    RaiseEvent GenericErr_(Me, "File not found!")
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' FileName_ is replaced before Kaydet runs, so later Get and Load calls see the new path even
    ''' if saving fails.
    ''' </summary>
    Public Sub SaveSettings_(ByVal value As String)
        If value = "" Then Exit Sub
        FileName_ = value
        Try
            Kaydet()
        Catch ex As Exception
            RaiseEvent GenericErr_(Me, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Get reports DisConnect.Enabled. Set acts only when the state would change: true calls
    ''' MpiConnect only while Connect is enabled, and false calls ConOff only while it is disabled.
    ''' </summary>
    Public Property Connect_() As Boolean
        Get
            Return DisConnect.Enabled
        End Get
        Set(ByVal value As Boolean)
            If value And Connect.Enabled Then MpiConnect()
            If Not value And Not Connect.Enabled Then ConOff()
        End Set
    End Property

End Class
