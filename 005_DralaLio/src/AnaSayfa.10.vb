' Copies a screen with its object and tool-strip rows to the clipboard as one ¶-separated string,
' and pastes such a string back as a new screen named Screen_N. Copy reads three grids that share
' the screen key in column 0: DataGridView1 holds screens, DataGridView2 objects and TSDatagrid
' tool-strip items. Paste refills them in the same order, so every field position must match what
' copy wrote. Paste passes non-empty icon, picture, script and property values to helpers
' (icon_kopyala, picture_kopyala, scriptleri_kopyala, ayar_kopyala), with script paths built from
' the source project folder stored in field 1. The remaining handlers cut, check names for
' separator characters, open help, close on a timer and shut down an Excel instance.
Imports System.IO
Imports System.Globalization.CultureInfo
Imports System.Runtime.InteropServices
Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the selected screen on the clipboard as "sayfa_kopyalama" data, the fields that
    ''' PasteScreenSec_Click reads: the screen (fields 0-18), 42 fields per object, then 35 per
    ''' tool-strip item.
    ''' </summary>
    Private Sub CopyScreenSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyScreenSeç.Click
        Dim i, r As Integer
        ' Searches by display name (column 1), while object and tool-strip rows are matched later
        ' by the found row's key in column 0.
        For r = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(r).Cells(1).Value = OpenScreenSeç.Text Then Exit For
        Next
        ' With no match the loop ends with r equal to RowCount, so this catches a name that is not
        ' in the grid.
        If r > DataGridView1.RowCount - 1 Then
            MsgBox("Screen Cannot found!")
            Exit Sub
        End If
        Dim d As New System.Text.StringBuilder
        ' Every value, empty ones included, is followed by ¶, so the string ends with a separator
        ' and Split on paste yields one extra empty element at the end.
        Dim ekle = Sub(o As Object) d.Append(o).Append("¶")
        ' Transparent is written as the sentinel 16777215, which paste maps back to
        ' Color.Transparent; any other colour is written as its ARGB integer.
        Dim renk = Function(c As Color) If(c = Color.Transparent, "16777215", c.ToArgb.ToString)
        Dim satir As DataGridViewRow = DataGridView1.Rows(r)
        Dim anahtar As String = satir.Cells(0).Value
        ' Fields 0-3 are the format marker, this project's folder (paste builds script paths from
        ' it), the screen key and the cell 2 value.
        ekle("sayfa_kopyalama") : ekle(project_folder) : ekle(anahtar) : ekle(satir.Cells(2).Value)
        For i = 3 To 6
            ekle(satir.Cells(i).Value)
        Next
        ' Field 8 is the back colour of the screen's column-0 cell. Field 10 joins cell 8's value
        ' and Tag with a colon, and paste splits on that colon.
        ekle(DataGridView1(0, r).Style.BackColor.ToArgb) : ekle(satir.Cells(7).Value)
        ekle(satir.Cells(8).Value & ":" & satir.Cells(8).Tag)
        For i = 9 To 15
            ekle(satir.Cells(i).Value)
        Next
        ' The empty field 18 closes the screen block; paste reads the screen only up to field 17
        ' and rejects data shorter than 19 fields.
        ekle("")
        For Each o As DataGridViewRow In DataGridView2.Rows
            ' Only rows whose column 0 equals the screen key belong to this screen.
            If o.Cells(0).Value <> anahtar Then Continue For
            ekle(o.Cells(1).Value) : ekle(o.Cells(2).Value) : ekle(o.Cells(3).Value)
            ' Object block order: cells 1-3, font, fore colours of cells 1 and 2, back colours of
            ' cells 1 and 2, cells 4-31, five tags, then an empty terminator.
            ekle(font_gotur(o.Cells(1).InheritedStyle.Font))
            ekle(o.Cells(1).InheritedStyle.ForeColor.ToArgb) : ekle(o.Cells(2).InheritedStyle.ForeColor.ToArgb)
            ekle(renk(o.Cells(1).Style.BackColor)) : ekle(renk(o.Cells(2).Style.BackColor))
            For i = 4 To 31
                ekle(o.Cells(i).Value)
            Next
            ' Only the Tags of cells 22, 23, 29, 30 and 31 are carried; paste writes them back to
            ' the same cells.
            ekle(o.Cells(22).Tag) : ekle(o.Cells(23).Tag) : ekle(o.Cells(29).Tag) : ekle(o.Cells(30).Tag) : ekle(o.Cells(31).Tag)
            ekle("")
        Next
        For Each t As DataGridViewRow In TSDatagrid.Rows
            If t.Cells(0).Value <> anahtar Then Continue For
            ' Item block order: cells 1-29, font, two fore colours, two back colours and a
            ' terminator. No tags travel with items.
            For i = 1 To 29
                ekle(t.Cells(i).Value)
            Next
            ekle(font_gotur(t.Cells(1).InheritedStyle.Font))
            ekle(t.Cells(1).InheritedStyle.ForeColor.ToArgb) : ekle(t.Cells(2).InheritedStyle.ForeColor.ToArgb)
            ekle(renk(t.Cells(1).Style.BackColor)) : ekle(renk(t.Cells(2).Style.BackColor))
            ekle("")
        Next
        ' Stored under a custom format name. Paste reads that same name and also checks field 0.
        Clipboard.SetData("sayfa_kopyalama", d.ToString)
    End Sub

    ''' <summary>
    ''' Adds a new screen row with a fresh key, then objects in 42-field blocks from index 19, then
    ''' tool-strip items in 35-field blocks. A screen error removes the half-filled row and stops.
    ''' An object or item error removes that row and skips everything after it.
    ''' </summary>
    Private Sub PasteScreenSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteScreenSeç.Click
        Cursor.Current = Cursors.WaitCursor
        Dim i, j As Integer
        Dim screen_data As String
        screen_data = Clipboard.GetData("sayfa_kopyalama")
        Dim object_txt As String

        ' Split on ¶ gives the fields in the order CopyScreenSec_Click wrote them, plus one empty
        ' trailing element.
        Dim kopyalanan_data() As String = Split(screen_data, "¶")

        ' Fewer than 19 fields cannot hold the screen block, so the data is rejected before any
        ' index is read.
        If kopyalanan_data.Length < 19 Then
            Cursor.Current = Cursors.Default
            MsgBox("Different object type!")
            Exit Sub
        End If

        If kopyalanan_data(0) <> "sayfa_kopyalama" Then
            Cursor.Current = Cursors.Default
            MsgBox("Different object type!")
            Exit Sub
        End If
        If Screen.Visible = True Then
            Screen.Close()
        End If

' Tries Screen_1, Screen_2 and so on, restarting the scan after each hit, so j ends at the first
' unused number. With Screen_1 and Screen_2 present, the paste becomes Screen_3.
REPEAT_SCREEN:
        j += 1

        object_txt = "Screen_" & j

        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(0).Value = object_txt Then GoTo REPEAT_SCREEN
        Next



        DataGridView1.Rows.Add()

        On Error GoTo NAME_FALSE
        ' Key and display name both take the new name; the copied key in field 2 is not reused.
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = object_txt

        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = object_txt

        ' A non-empty icon value is replaced by icon_kopyala's result; an empty one is stored
        ' unchanged.
        If kopyalanan_data(3) <> "" Then
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = icon_kopyala(kopyalanan_data(3))
        Else
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = kopyalanan_data(3)
        End If

        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = kopyalanan_data(4)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = kopyalanan_data(5)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = kopyalanan_data(6)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = kopyalanan_data(7)
        ' A non-numeric colour field makes CInt fail and jumps to NAME_FALSE.
        DataGridView1.Item(0, DataGridView1.RowCount - 1).Style.BackColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(8)))

        If kopyalanan_data(9) <> "" Then
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = picture_kopyala(kopyalanan_data(9))
        Else
            DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = kopyalanan_data(9)
        End If

        ' Field 10 holds value:tag. Without a colon splt(1) is out of range, and the error path
        ' removes the row.
        Dim splt() As String = Split(kopyalanan_data(10), ":")
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = splt(0)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Tag = splt(1)

        ' From here cell n takes field n+2.
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = kopyalanan_data(11)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = kopyalanan_data(12)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(11).Value = kopyalanan_data(13)
        ' Script names in cells 11-13 are resolved against the source project folder in field 1.
        ' NotSet and empty mean there is no script.
        If kopyalanan_data(13) <> "NotSet" And kopyalanan_data(13) <> "" Then scriptleri_kopyala(kopyalanan_data(1) & "\" & kopyalanan_data(13))

        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(12).Value = kopyalanan_data(14)
        If kopyalanan_data(14) <> "NotSet" And kopyalanan_data(14) <> "" Then scriptleri_kopyala(kopyalanan_data(1) & "\" & kopyalanan_data(14))

        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(13).Value = kopyalanan_data(15)
        If kopyalanan_data(15) <> "NotSet" And kopyalanan_data(15) <> "" Then scriptleri_kopyala(kopyalanan_data(1) & "\" & kopyalanan_data(15))

        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(14).Value = kopyalanan_data(16)
        DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(15).Value = kopyalanan_data(17)
        ' j is reset so it now counts objects. ControlPanel.doldur(True) runs once the screen row
        ' is complete and before any object is added.
        j = 0
        ControlPanel.doldur(True)
        GoTo NEXT_SCREEN

' Reached only from an error while filling the screen row, which is the last row, so that row is
' removed.
NAME_FALSE:
        DataGridView1.Rows.Remove(DataGridView1.Rows(DataGridView1.RowCount - 1))
        Cursor.Current = Cursors.Default
        MsgBox("Screen Cannot Copy")
        Exit Sub

NEXT_SCREEN:
        On Error Resume Next
        ' Object j starts at index 19+j*42. One object and no items give 19+42+1 = 62 fields: j=0
        ' leaves 44 and is read, j=1 leaves 2 and moves on to tool-strip items.
        If kopyalanan_data.Length - 18 - j * 42 < 42 Then GoTo TOOL_STRIP_ITEM
        ' The TS_ prefix also ends the objects. Two items and no objects give 19+70+1 = 90 fields,
        ' enough for a 42-field block, so this test is what sends them to the tool-strip loop.
        If Mid(kopyalanan_data(19 + j * 42), 1, 3) = "TS_" Then GoTo TOOL_STRIP_ITEM

        DataGridView2.Rows.Add()

        On Error GoTo END_OBJECT

        ' Column 0 links the object to the new screen key, not the copied one.
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value = object_txt

        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value = kopyalanan_data(19 + j * 42)
        ' The first six characters of the name decide how field 20 is copied. Listed types go
        ' through ayar_kopyala with a type prefix, ActiveX through ayar_kopyala_activex, and
        ' non-empty picture values through picture_kopyala. Anything else is stored unchanged.
        If Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "AlarmV" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala(kopyalanan_data(20 + j * 42), "AlarmView_")
        ElseIf Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Recipe" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala(kopyalanan_data(20 + j * 42), "RecipeView_")
        ElseIf Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Gauge_" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala(kopyalanan_data(20 + j * 42), "Gauge_")
        ElseIf Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Chart_" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala(kopyalanan_data(20 + j * 42), "Chart_")
        ElseIf Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Symbol" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala(kopyalanan_data(20 + j * 42), "SymbolFactory_")
        ElseIf Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Cutawa" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala(kopyalanan_data(20 + j * 42), "Cutaway_")
        ElseIf Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Active" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = ayar_kopyala_activex(kopyalanan_data(20 + j * 42))
        ElseIf (Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Pictur") And (kopyalanan_data(20 + j * 42) <> "") Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = picture_kopyala(kopyalanan_data(20 + j * 42))
        Else
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value = kopyalanan_data(20 + j * 42)
        End If

        If (Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Pictur") And (kopyalanan_data(21 + j * 42) <> "") Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = picture_kopyala(kopyalanan_data(21 + j * 42))
        Else
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(3).Value = kopyalanan_data(21 + j * 42)
        End If

        ' Fields 22-26 follow the copy order: font, fore colours of cells 1 and 2, then back
        ' colours, where 16777215 means Transparent.
        DataGridView2.Item(1, DataGridView2.RowCount - 1).Style.Font = font_getir(kopyalanan_data(22 + j * 42))
        DataGridView2.Item(1, DataGridView2.RowCount - 1).Style.ForeColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(23 + j * 42)))
        DataGridView2.Item(2, DataGridView2.RowCount - 1).Style.ForeColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(24 + j * 42)))

        If kopyalanan_data(25 + j * 42) = "16777215" Then
            DataGridView2.Item(1, DataGridView2.RowCount - 1).Style.BackColor = Color.Transparent
        Else
            DataGridView2.Item(1, DataGridView2.RowCount - 1).Style.BackColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(25 + j * 42)))
        End If

        If kopyalanan_data(26 + j * 42) = "16777215" Then
            DataGridView2.Item(2, DataGridView2.RowCount - 1).Style.BackColor = Color.Transparent
        Else
            DataGridView2.Item(2, DataGridView2.RowCount - 1).Style.BackColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(26 + j * 42)))
        End If

        ' Cells 4-31 take fields 27-54, so cell n gets field n+23. Cells 11, 14 and 15 go through
        ' helpers below.
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(4).Value = kopyalanan_data(27 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(5).Value = kopyalanan_data(28 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(6).Value = kopyalanan_data(29 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(7).Value = kopyalanan_data(30 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(8).Value = kopyalanan_data(31 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(9).Value = kopyalanan_data(32 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(10).Value = kopyalanan_data(33 + j * 42)

        ' Cell 11 is treated as an icon only for names starting Drawin.
        If (Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) = "Drawin") And (kopyalanan_data(34 + j * 42) <> "") Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = icon_kopyala(kopyalanan_data(34 + j * 42))
        Else
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(11).Value = kopyalanan_data(34 + j * 42)
        End If

        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(12).Value = kopyalanan_data(35 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(13).Value = kopyalanan_data(36 + j * 42)
        ' Cell 14 is treated as a picture for every type except Chart_.
        If (kopyalanan_data(37 + j * 42) <> "") And (Mid(DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value, 1, 6) <> "Chart_") Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(14).Value = picture_kopyala(kopyalanan_data(37 + j * 42))
        Else
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(14).Value = kopyalanan_data(37 + j * 42)
        End If

        If kopyalanan_data(38 + j * 42) <> "" Then
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(15).Value = picture_kopyala(kopyalanan_data(38 + j * 42))
        Else
            DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(15).Value = kopyalanan_data(38 + j * 42)
        End If
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(16).Value = kopyalanan_data(39 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(17).Value = kopyalanan_data(40 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(18).Value = kopyalanan_data(41 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(19).Value = kopyalanan_data(42 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(20).Value = kopyalanan_data(43 + j * 42)

        ' The text is split into entries each followed by Chr(2), in Type/name form. Looping to
        ' Length-2 skips the empty piece after the last Chr(2), and only Script entries have their
        ' file copied.
        If kopyalanan_data(43 + j * 42) <> "" Then
            Dim script() As String = Split(kopyalanan_data(43 + j * 42), Chr(2))
            For a As Integer = 0 To script.Length - 2
                Dim file() As String = Split(script(a), "/")
                If file(0) = "Script" Then scriptleri_kopyala(kopyalanan_data(1) & "\" & file(1))
            Next
        End If
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(21).Value = kopyalanan_data(44 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(22).Value = kopyalanan_data(45 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(23).Value = kopyalanan_data(46 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(24).Value = kopyalanan_data(47 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(25).Value = kopyalanan_data(48 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(26).Value = kopyalanan_data(49 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(27).Value = kopyalanan_data(50 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(28).Value = kopyalanan_data(51 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(29).Value = kopyalanan_data(52 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(30).Value = kopyalanan_data(53 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(31).Value = kopyalanan_data(54 + j * 42)
        ' Fields 55-59 restore the five Tags. Field 60, the terminator, is passed over by the j*42
        ' step.
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(22).Tag = kopyalanan_data(55 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(23).Tag = kopyalanan_data(56 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(29).Tag = kopyalanan_data(57 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(30).Tag = kopyalanan_data(58 + j * 42)
        DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(31).Tag = kopyalanan_data(59 + j * 42)
        j = j + 1
        GoTo NEXT_SCREEN

' An error inside an object block lands here: the half-filled row is removed, and the remaining
' objects and all tool-strip items are skipped.
END_OBJECT:
        DataGridView2.Rows.Remove(DataGridView2.Rows(DataGridView2.RowCount - 1))
        Cursor.Current = Cursors.Default
        MsgBox("Some Object Cannot Copy!")
        GoTo END_TOOL_STRIP_ITEM

TOOL_STRIP_ITEM:
        On Error Resume Next
        ' j changes from an object count to the index just before the first item field. With two
        ' objects it becomes 18+84 = 102, so the first item's name is field 103.
        j = 18 + j * 42

NEXT_TOOL_STRIP_ITEM:
        ' Each item needs 35 fields from j. With one item and no objects there are 55 fields: j=18
        ' leaves 37 and is read, then j=53 leaves 2 and the loop ends.
        If kopyalanan_data.Length - j < 35 Then GoTo END_TOOL_STRIP_ITEM

        TSDatagrid.Rows.Add()

        On Error GoTo TOOL_STRIP_FALSE

        ' Column 0 ties the item to the new screen key.
        TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(0).Value = object_txt

        For i = 1 To 29
            TSDatagrid.Rows(TSDatagrid.RowCount - 1).Cells(i).Value = kopyalanan_data(i + j)
            If i = 29 Then
                ' Cell 29 carries the item's script list in the same Chr(2) format as object cell
                ' 20.
                If kopyalanan_data(i + j) <> "" Then
                    Dim script() As String = Split(kopyalanan_data(i + j), Chr(2))
                    For a As Integer = 0 To script.Length - 2
                        Dim file() As String = Split(script(a), "/")
                        If file(0) = "Script" Then scriptleri_kopyala(kopyalanan_data(1) & "\" & file(1))
                    Next
                End If
            End If
        Next

        ' After the loop i is 30, so font and colours are read from fields j+30 to j+34. This
        ' depends on the For variable's exit value.
        TSDatagrid.Item(1, TSDatagrid.RowCount - 1).Style.Font = font_getir(kopyalanan_data(i + j))
        TSDatagrid.Item(1, TSDatagrid.RowCount - 1).Style.ForeColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(i + j + 1)))
        TSDatagrid.Item(2, TSDatagrid.RowCount - 1).Style.ForeColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(i + j + 2)))

        If kopyalanan_data(i + j + 3) = "16777215" Then
            TSDatagrid.Item(1, TSDatagrid.RowCount - 1).Style.BackColor = Color.Transparent
        Else
            TSDatagrid.Item(1, TSDatagrid.RowCount - 1).Style.BackColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(i + j + 3)))
        End If

        If kopyalanan_data(i + j + 4) = "16777215" Then
            TSDatagrid.Item(2, TSDatagrid.RowCount - 1).Style.BackColor = Color.Transparent
        Else
            TSDatagrid.Item(2, TSDatagrid.RowCount - 1).Style.BackColor = System.Drawing.Color.FromArgb(CInt(kopyalanan_data(i + j + 4)))
        End If

        ' Advancing by 35 also passes over the terminator at j+35.
        j = j + 35
        GoTo NEXT_TOOL_STRIP_ITEM

' After the failed row is removed, execution falls through to the list refresh, so later items
' stay uncopied.
TOOL_STRIP_FALSE:
        TSDatagrid.Rows.Remove(TSDatagrid.Rows(TSDatagrid.RowCount - 1))
        Cursor.Current = Cursors.Default
        MsgBox("Some Tool Strip Item Cannot Copy!")

END_TOOL_STRIP_ITEM:

        ' The screen selector is rebuilt from column 1 so the new Screen_N appears.
        ' screen_sec_blok is True only while the list is cleared and refilled.
        screen_sec_blok = True
        OpenScreenSeç.Items.Clear()
        For i = 0 To DataGridView1.RowCount - 1
            OpenScreenSeç.Items.Add(DataGridView1.Rows(i).Cells(1).Value)
        Next
        screen_sec_blok = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies the files directly inside path_giriş into a new folder ActiveX_N under project_folder
    ''' and returns that folder's path. It returns an empty string when OpenFileDialog1 has no file
    ''' name or the source folder is missing. Subfolders are not copied, and a failing copy throws
    ''' to the caller.
    ''' </summary>
    Public Function ayar_kopyala_activex(ByVal path_giriş As String) As Object

        If OpenFileDialog1.FileName = "" Then
            Return ""
        End If

        If Directory.Exists(path_giriş) = False Then
            ' An empty path returns with no message; a non-empty missing one is reported.
            If path_giriş <> "" Then
                MsgBox("ActiveX object copy but property file not copy. Directory can not found: " & path_giriş)
            End If
            Return ""
        End If

        Dim directories As New ArrayList
        ' GetDirectories returns full paths, so the loop below compares them with paths built the
        ' same way from project_folder.
        For Each directory As String In My.Computer.FileSystem.GetDirectories(project_folder)
            directories.Add(directory)
        Next

        Dim i As Integer
        Dim screen_name As String
        ' N starts at 0 and takes the first free number. With ActiveX_0 and ActiveX_1 present, the
        ' copy goes to ActiveX_2.
        Do
            screen_name = project_folder & "\ActiveX_" & i
            If directories.IndexOf(screen_name) > -1 Then
                i = i + 1
            Else
                Exit Do
            End If
        Loop

        MkDir(screen_name)

        Dim filePaths() As String = Directory.GetFiles(path_giriş)
        For Each filePath As String In filePaths
            Dim File_name As String = screen_name & "\" & Path.GetFileName(filePath)
            File.Copy(filePath, File_name)
        Next

        Return screen_name
    End Function

    Private Sub CutScreenSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutScreenSeç.Click
        ' Copy must run first because it reads the rows that delete removes. Delete still runs
        ' when copy reports the screen as missing.
        CopyScreenSeç.PerformClick()
        DeleteScreenSeç.PerformClick()
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click

HELP_LANGUAGE:
        ' Case 0 opens the language dialog; after OK the choice is evaluated again, closing the
        ' dialog shows no help. Any value above 2 does nothing.
        Select Case HelpLanguages
            Case 0
                If Languages_.ShowDialog = Windows.Forms.DialogResult.OK Then
                    GoTo HELP_LANGUAGE
                End If
            Case 1
                Help.ShowHelp(Me, "DralaLio_En_Help.chm", "Main_Page.html")
            Case 2
                Help.ShowHelp(Me, "DralaLio_Tr_Help.chm", "Ana_Sayfa.html")
        End Select


    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        SplashForm.Show()
    End Sub

    ''' <summary>
    ''' Returns False for an empty string (with no message) or one containing ¦, §, /, \, Chr(2) or
    ''' ¶, and True otherwise. In this file ¶ separates clipboard fields, Chr(2) and / split script
    ''' lists, and \ joins paths. With no As clause, the result is an Object holding a Boolean.
    ''' </summary>
    Friend Function karekter(ByVal str As String)

        If str = "" Then Return False
        If str.IndexOf("¦") > -1 Then
            MsgBox("Illegal Character")
            Return False
        ElseIf str.IndexOf("§") > -1 Then
            MsgBox("Illegal Character")
            Return False
        ElseIf str.IndexOf("/") > -1 Then
            MsgBox("Illegal Character")
            Return False
        ElseIf str.IndexOf("\") > -1 Then
            MsgBox("Illegal Character")
            Return False
        ElseIf str.IndexOf(Chr(2)) > -1 Then
            MsgBox("Illegal Character")
            Return False
        ElseIf str.IndexOf("¶") > -1 Then
            MsgBox("Illegal Character")
            Return False
        End If

        Return True

    End Function

    Private Sub ShutDownTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShutDownTimer.Tick
        ' Disabled first so the timer cannot tick again while the form closes.
        ShutDownTimer.Enabled = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' On Error Resume Next lets every later step run even when an earlier one fails.
    ''' </summary>
    Friend Sub KillExcell(ByVal ExApp As Microsoft.Office.Interop.Excel.Application)
        On Error Resume Next
        Dim i As Long
        ' The window handle is read before Quit, while the object can still answer, so WM_QUIT can
        ' be posted to that window afterwards.
        i = ExApp.Hwnd
        ' Without alerts, Quit does not stop on a save prompt for an unsaved workbook.
        ExApp.DisplayAlerts = False
        ExApp.Quit()
        PostMessage(i, WM_QUIT, 0, 0)
        ' Releases the reference, waits for finalizers and collects, then releases again. Setting
        ' ExApp to Nothing clears only this ByVal parameter, not the caller's variable.
        ReleaseComObject(ExApp)
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()
        ReleaseComObject(ExApp)
        ExApp = Nothing
    End Sub
End Class
