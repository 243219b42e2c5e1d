' Validates the tag grid of the tag-creation form and drives its right-click menus. Tag_table_test
' walks every row of DataGridView1. It sets error texts on the address, name and Modbus-address
' cells, normalises the value and Modbus-address cells, and records used Modbus registers by
' address in TagTableModbus and TagTableModbusType. Parent tags and duplicate names are looked up
' through TagTableTagName, with a position in that array treated as a grid row index. On a
' right-click, CellMouseUp moves the current cell, and MouseUp reads the current cell's row to
' decide which context-menu items to enable before showing a menu.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient


#End Region

Partial Public Class Tag_Creator

    Inherits System.Windows.Forms.Form

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'TAG TABLE CREATER FOR SERVER:

    Friend Sub Tag_table_test()
        ' Any runtime error skips to the next statement instead of ending the check, so one bad
        ' row does not stop the others. Columns used throughout are 0 for the address, 1 for the
        ' tag name, 2 for the value type, 3 for the value and 7 for the Modbus address.
        On Error Resume Next
        Dim parentRow, distinctNameCount, rowIndex As Integer
        Dim addressParts As String()
        Dim tagName As String

        ' Each array gets indices 0 to 105536 and starts empty, so a slot holding 0 is free. A row
        ' claims a slot by storing its row index plus one, so row 0 writes 1.
        ReDim TagTableModbus(105536)
        ReDim TagTableModbusType(105536)
        ReDim TagTableModbusSetValue(105536)

        TagTableModbusSetIndex.Clear()
        TagTableModbusSetIndex.TrimToSize()
        ' The loop then reads TagTableTagName and uses a position in it as a grid row index.
        taglist_yap()

        For rowIndex = 0 To DataGridView1.RowCount - 1

            tagName = CStr(DataGridView1.Rows(rowIndex).Cells(1).Value)
            ' Address and Modbus-address error texts are cleared first so stale messages vanish.
            ' The name cell's text is set again further down in every case.
            Me.DataGridView1.Rows(rowIndex).Cells(0).ErrorText = String.Empty
            Me.DataGridView1.Rows(rowIndex).Cells(7).ErrorText = String.Empty

            If DataGridView1.Rows(rowIndex).Cells(0).Value.ToString.StartsWith("Bit") Then

                ' A bit address splits on backslashes into Bit, parent name and bit number. With
                ' fewer than three parts, no parent check runs.
                addressParts = Split(CStr(DataGridView1.Rows(rowIndex).Cells(0).Value), "\")
                If addressParts.Length > 2 Then

                    ' The parent must exist and must not itself be a Bit tag. Either failure gives
                    ' the same not-found message and skips the type check.
                    parentRow = System.Array.IndexOf(TagTableTagName, addressParts(1))
                    If parentRow > -1 Then
                        If Not DataGridView1.Rows(parentRow).Cells(0).Value.ToString.StartsWith("Bit") Then
                            GoTo nxt
                        End If
                    End If
                    Me.DataGridView1.Rows(rowIndex).Cells(0).ErrorText = "Main Tag cannot found!"
                    GoTo en_001
nxt:
                    ' Bits 0 to 15 are allowed on a 16-bit parent and any bit on a 32-bit parent.
                    ' Type strings are compared literally, so "Usigned" must match the stored
                    ' values exactly. A bit number that is not a number fits no 16-bit parent. It is
                    ' not converted, since a failed conversion would resume into the Then branch.
                    If (DataGridView1.Rows(parentRow).Cells(2).Value = "Usigned int16" Or DataGridView1.Rows(parentRow).Cells(2).Value = "Signed int16") _
                    And (IsNumeric(addressParts(2)) AndAlso CDbl(addressParts(2)) < 16) Then
                        GoTo en_001
                    ElseIf DataGridView1.Rows(parentRow).Cells(2).Value = "Usigned int32" Then
                        GoTo en_001
                    ElseIf DataGridView1.Rows(parentRow).Cells(2).Value = "Signed int32" Then
                        GoTo en_001
                    End If
                    ' This is reached only when no accepted case jumped away. Examples are
                    ' "Bit\P\17" on a Signed int16 parent, or any bit on a Boolean parent.
                    Me.DataGridView1.Rows(rowIndex).Cells(0).ErrorText = "Main Tag, value type is wrong!"

                End If

            ElseIf DataGridView1.Rows(rowIndex).Cells(0).Value.ToString.StartsWith("Internal") Then

                ' A bare Internal address has no parent and is skipped. Otherwise at least seven
                ' backslash parts are required and the parent name is the third one; shorter
                ' addresses get no check.
                If Not DataGridView1.Rows(rowIndex).Cells(0).Value.ToString.EndsWith("Internal") Then
                    addressParts = Split(CStr(DataGridView1.Rows(rowIndex).Cells(0).Value), "\")
                    If addressParts.Length > 6 Then
                        parentRow = System.Array.IndexOf(TagTableTagName, addressParts(2))
                        If parentRow > -1 Then
                        Else
                            Me.DataGridView1.Rows(rowIndex).Cells(0).ErrorText = "Main Tag cannot found!"
                            GoTo en_001
                        End If

                        ' Any 16- or 32-bit integer or Floatpoint parent is accepted. Unlike bits,
                        ' there is no bit-range or Bit-parent test here.
                        If DataGridView1.Rows(parentRow).Cells(2).Value = "Usigned int16" _
                        Or DataGridView1.Rows(parentRow).Cells(2).Value = "Signed int16" Then
                            GoTo en_001
                        ElseIf DataGridView1.Rows(parentRow).Cells(2).Value = "Usigned int32" Then
                            GoTo en_001
                        ElseIf DataGridView1.Rows(parentRow).Cells(2).Value = "Signed int32" Then
                            GoTo en_001
                        ElseIf DataGridView1.Rows(parentRow).Cells(2).Value = "Floatpoint" Then
                            GoTo en_001
                        End If
                        Me.DataGridView1.Rows(rowIndex).Cells(0).ErrorText = _
                        "Main Tag, value type is wrong!"
                    End If
                End If

            End If

en_001:

            ' Rows with an empty or space-led name get only the name error, and their value and
            ' Modbus address are left as they are.
            If tagName = "" Or tagName.StartsWith(" ") Then

                Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = "Tag name empty not possible!"

            Else

                ' A false result from karekter or a trailing space both count as an illegal
                ' character.
                If AnaSayfa.karekter(CStr(DataGridView1.Rows(rowIndex).Cells(1).Value)) = False Or tagName.EndsWith(" ") Then

                    Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = "Illegal character!"

                ElseIf IsNumeric(tagName) = True Then
                    Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = "Numeric Tag name not possible!"
                Else
                    Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = String.Empty
                End If

                ' A standard name overrides any message set just above. Like an empty name, it
                ' skips value and address handling.
                If Standart_Tag(tagName) Then
                    Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = "This Tag name not possible! Because DralaLio Standart Tag name."

                Else

                    ' When integer_kontrol rejects the value for the row's type, the value cell is
                    ' reset to the current time for Date Time and to 0 otherwise. When it accepts,
                    ' the cell takes Ret_Sayi.
                    If integer_kontrol(CStr(DataGridView1.Rows(rowIndex).Cells(2).Value), CStr(DataGridView1.Rows(rowIndex).Cells(3).Value)) = False Then

                        If DataGridView1.Rows(rowIndex).Cells(2).Value = "Date Time" Then
                            DataGridView1.Rows(rowIndex).Cells(3).Value = Now()
                        Else
                            DataGridView1.Rows(rowIndex).Cells(3).Value = 0
                        End If

                    Else
                        DataGridView1.Rows(rowIndex).Cells(3).Value = Ret_Sayi

                    End If


                    ' An empty Modbus address means the row claims no register.
                    If DataGridView1.Rows(rowIndex).Cells(7).Value <> "" Then

                        ' Invalid addresses are cleared, and the row moves on without claiming a
                        ' register.
                        If Not IsNumeric(DataGridView1.Rows(rowIndex).Cells(7).Value) Then
                            DataGridView1.Rows(rowIndex).Cells(7).Value = ""
                            Continue For

                        ElseIf DataGridView1.Rows(rowIndex).Cells(7).Value < 1 Then
                            DataGridView1.Rows(rowIndex).Cells(7).Value = ""
                            Continue For

                        Else
                            ' Clamping runs in order: first a cap at 105536, then per type.
                            ' Boolean caps at 19999 and numeric types are raised to at least
                            ' 30001, so Boolean and numeric tags claim separate index ranges.
                            If DataGridView1.Rows(rowIndex).Cells(7).Value > 105536 Then
                                DataGridView1.Rows(rowIndex).Cells(7).Value = 105536
                            End If

                            Select Case DataGridView1.Rows(rowIndex).Cells(2).Value

                                Case "Boolean"
                                    If DataGridView1.Rows(rowIndex).Cells(7).Value > 19999 Then DataGridView1.Rows(rowIndex).Cells(7).Value = 19999

                                Case "String", "Date Time"
                                    DataGridView1.Rows(rowIndex).Cells(7).Value = ""
                                    Continue For

                                Case Else
                                    If DataGridView1.Rows(rowIndex).Cells(7).Value < 30001 Then DataGridView1.Rows(rowIndex).Cells(7).Value = 30001
                                    ' Floatpoint and 32-bit types take two registers, so their top
                                    ' is 105535 to keep address+1 inside the array. For example,
                                    ' 200000 becomes 105536, then 105535, using slots 105535 and
                                    ' 105536.
                                    If (DataGridView1.Rows(rowIndex).Cells(2).Value = "Floatpoint" Or DataGridView1.Rows(rowIndex).Cells(2).Value.ToString.EndsWith("32")) _
                                    And DataGridView1.Rows(rowIndex).Cells(7).Value > 105535 Then DataGridView1.Rows(rowIndex).Cells(7).Value = 105535

                            End Select

                        End If

                        If DataGridView1.Rows(rowIndex).Cells(2).Value = "Floatpoint" Or DataGridView1.Rows(rowIndex).Cells(2).Value.ToString.EndsWith("32") Then

                            ' A two-register tag is flagged if either slot is taken. It still
                            ' writes its row into both slots, replacing the earlier owner.
                            If TagTableModbus(DataGridView1.Rows(rowIndex).Cells(7).Value) > 0 Or TagTableModbus(DataGridView1.Rows(rowIndex).Cells(7).Value + 1) > 0 Then
                                DataGridView1.Rows(rowIndex).Cells(7).ErrorText = "This address was previously used!"
                            End If

                            TagTableModbus(DataGridView1.Rows(rowIndex).Cells(7).Value) = rowIndex + 1
                            TagTableModbus(DataGridView1.Rows(rowIndex).Cells(7).Value + 1) = rowIndex + 1

                            TagTableModbusType(DataGridView1.Rows(rowIndex).Cells(7).Value) = CStr(DataGridView1.Rows(rowIndex).Cells(2).Value)
                            TagTableModbusType(DataGridView1.Rows(rowIndex).Cells(7).Value + 1) = CStr(DataGridView1.Rows(rowIndex).Cells(2).Value)

                        Else

                            ' A one-register tag that finds its slot taken is flagged and leaves
                            ' the earlier owner in place.
                            If TagTableModbus(DataGridView1.Rows(rowIndex).Cells(7).Value) > 0 Then
                                DataGridView1.Rows(rowIndex).Cells(7).ErrorText = "This address was previously used!"
                            Else
                                TagTableModbus(DataGridView1.Rows(rowIndex).Cells(7).Value) = rowIndex + 1
                                TagTableModbusType(DataGridView1.Rows(rowIndex).Cells(7).Value) = CStr(DataGridView1.Rows(rowIndex).Cells(2).Value)
                            End If

                        End If

                    End If

                End If

            End If

        Next

        ' If the distinct count differs from the array length, at least one name repeats, and only
        ' then is each row checked.
        distinctNameCount = (From s In TagTableTagName Select s Distinct).Count

        If distinctNameCount <> TagTableTagName.Length Then

            For rowIndex = 0 To DataGridView1.RowCount - 1
                ' Both copies get flagged. A row whose name first appears earlier fails the first
                ' test, and the first occurrence fails the second, which searches from the next
                ' row. For names A, B, A, row 2 finds A at 0, and row 0 finds it again at 2. This
                ' replaces any earlier name message.
                If System.Array.IndexOf(TagTableTagName, DataGridView1.Rows(rowIndex).Cells(1).Value) <> rowIndex Then
                    Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = "Same Tag name not possible!"
                ElseIf System.Array.IndexOf(TagTableTagName, DataGridView1.Rows(rowIndex).Cells(1).Value, rowIndex + 1) <> -1 Then
                    Me.DataGridView1.Rows(rowIndex).Cells(1).ErrorText = "Same Tag name not possible!"

                End If

            Next
        End If

        ' tag_say runs last, after all error texts, values and register slots are set.
        tag_say()

    End Sub

    ''' <summary>
    ''' Header clicks and columns 2 and 4 are ignored. A right-click elsewhere makes the clicked
    ''' cell current, which MouseUp reads to choose the row for its menu. Columns 2 and 4 keep the
    ''' existing current cell, and MouseUp opens their bulk menus when more than one cell is
    ''' selected.
    ''' </summary>
    Private Sub DataGridView1_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseUp

        On Error Resume Next

        If e.RowIndex = -1 Then
            Exit Sub
        ElseIf e.ColumnIndex = -1 Or e.ColumnIndex = 4 Or e.ColumnIndex = 2 Then
            Exit Sub
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            DataGridView1.CurrentCell = Me.DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)
        End If

    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp

        ' Menus open only while ProjectWizard is visible or, failing that, while
        ' AnaSayfa.Connection_Off is visible.
        If Not ProjectWizard.Visible Then
            If Not AnaSayfa.Connection_Off.Visible Then Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then

            If DataGridView1.RowCount > 0 Then

                ' With several cells selected in column 4 or column 2, a bulk menu replaces the
                ' main one. A single cell there falls through to the normal menu.
                If DataGridView1.CurrentCell.ColumnIndex = 4 Then
                    If DataGridView1.SelectedCells.Count > 1 Then
                        ContextMenuHistrical.Show(MousePosition)
                        Exit Sub
                    End If

                ElseIf DataGridView1.CurrentCell.ColumnIndex = 2 Then
                    If DataGridView1.SelectedCells.Count > 1 Then
                        ContextMenuTgType.Show(MousePosition)
                        Exit Sub
                    End If
                End If

                DataGridView1.BeginEdit(True)

                ' Menu items depend on the current row's type. Bit insertion is offered only for
                ' the four integer types, and scaling is also offered for Floatpoint.
                Dim TagType As String = CStr(DataGridView1.Rows(DataGridView1.CurrentCellAddress.Y).Cells(2).Value)

                If TagType = "Usigned int16" Or TagType = "Signed int16" _
                Or TagType = "Usigned int32" Or TagType = "Signed int32" Then
                    AddBitInTag.Enabled = True

                Else
                    AddBitInTag.Enabled = False
                End If

                SQLTagBuilding.Enabled = True
                UnusedTagToolStripMenuItem.Enabled = True
                SynchronousTagTestToolStripMenuItem.Enabled = True
                SynchronousTagToolStripMenuItem.Enabled = True
                UsedButCannotFoundTagToolStripMenuItem.Enabled = True
                CrossReferanceToolStripMenuItem.Enabled = True
                DeleteAllToolStripMenuItem.Enabled = True


                If TagType = "Usigned int16" Or TagType = "Signed int16" _
                Or TagType = "Usigned int32" Or TagType = "Signed int32" _
                Or TagType = "Floatpoint" Then
                    ScaleToolStripMenuItem.Enabled = True

                Else
                    ScaleToolStripMenuItem.Enabled = False

                End If

            Else

                ' With no rows, every row-dependent item is disabled before the menu is shown. The
                ' Insert and SQL insert items keep their previous state.
                SQLTagBuilding.Enabled = False
                UnusedTagToolStripMenuItem.Enabled = False
                SynchronousTagTestToolStripMenuItem.Enabled = False
                SynchronousTagToolStripMenuItem.Enabled = False
                UsedButCannotFoundTagToolStripMenuItem.Enabled = False
                CrossReferanceToolStripMenuItem.Enabled = False
                AddBitInTag.Enabled = False
                DeleteTag.Enabled = False
                DeleteAllToolStripMenuItem.Enabled = False
                ScaleToolStripMenuItem.Enabled = False

                ContextMenuStrip1.Show(MousePosition)

                Exit Sub
            End If

            ' Insert is enabled only for Internal addresses, and SQL insert only for the exact
            ' address "SQL Inp.\Out.".
            Dim TagAdress As String = CStr(DataGridView1.Rows(DataGridView1.CurrentCellAddress.Y).Cells(0).Value)

            If TagAdress.StartsWith("Internal") Then
                InsertToolStripMenuItem1.Enabled = True
            Else
                InsertToolStripMenuItem1.Enabled = False
            End If

            If TagAdress = "SQL Inp.\Out." Then
                SQLInpTagInsert.Enabled = True
            Else
                SQLInpTagInsert.Enabled = False
            End If

            ' Delete is offered only when fewer than 1000 cells are selected and each selected
            ' cell's row has a SQL, Internal or Bit address. The first other address stops the
            ' scan and disables Delete. Several selected cells in one row repeat that row's test.
            If DataGridView1.SelectedCells.Count < 1000 Then

                Dim Counter As Integer
                Dim kont As Boolean
                Dim RowIndexer As Integer

                For Counter = 0 To DataGridView1.GetCellCount(DataGridViewElementStates.Selected) - 1
                    RowIndexer = DataGridView1.SelectedCells(Counter).RowIndex
                    TagAdress = CStr(DataGridView1.Rows(RowIndexer).Cells(0).Value)

                    If Not (TagAdress = "SQL Inp.\Out." Or TagAdress.StartsWith("Internal") Or TagAdress.StartsWith("Bit")) Then
                        kont = True
                        Exit For
                    End If
                Next

                If kont = False Then
                    DeleteTag.Enabled = True
                Else
                    DeleteTag.Enabled = False
                End If

            Else
                DeleteTag.Enabled = False
            End If

            ContextMenuStrip1.Show(MousePosition)

        End If

    End Sub


End Class
