' Pushes one changed tag value into one runtime screen object. refresh_sub_val_change gets a tag
' row index in Tag_Creator.DataGridView1, an object row index in this form's DataGridView1 and a
' property code. It reads the tag value from column 3 of the tag row. Depending on the code and
' the first six characters of the object's name, it then sets the object's value, selection,
' enabled or visible state, position, size, text, image or colors. Codes above 100 decide through
' CompareResultFromTarget; the others use the Tag on the object row's cell with CompareResult, or
' a plain greater-than-zero test, and arkaplan_yukle swaps background images for the color codes.
Imports System.Data.OleDb
Imports System.Math
Imports Fenvovo.ClientAce.OpcDaClient
Imports System.Net.Dns
Imports System.Drawing.Drawing2D
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports System.Management

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Errors in the body, including errors raised inside the helpers it calls, jump to hata. The
    ''' skipped path, the normal path and the error path all end at bitis, which puts refresh_blok
    ''' back to False.
    ''' </summary>
    Private Sub refresh_sub_val_change(ByVal TagIndex As Integer, ByVal ObjeIndex As Integer, ByVal ObjeCell As Integer)
        On Error GoTo hata
        refresh_blok = True
        ' When obje_sec returns False for the name in column 0 of the object row, nothing is
        ' changed and the method goes straight to bitis.
        If obje_sec(DataGridView1.Rows(ObjeIndex).Cells(0).Value) = False Then GoTo bitis
        obje_satır = ObjeIndex
        ' The control kind is chosen by the first six characters of the name, e.g. a name starting
        ' "Progress" gives "Progre"; Mid returns the whole name when it is shorter than six.
        Dim control_name As String = Mid(obje.name, 1, 6)
        ' ObjeCell is the object-table column being driven. Codes 20 to 30 are direct columns,
        ' while 121, 122 and 128 to 130 drive the same properties, decided by
        ' CompareResultFromTarget with the column number minus 100.
        Select Case ObjeCell
            Case 20 '.Text
                ' Labels and text boxes are skipped while their name equals aktif_obje, so an
                ' incoming value does not overwrite the control named there.
                If (control_name = "Label_" Or control_name = "TextBo") And obje.name <> aktif_obje Then
                    obje.Text = textgetir(obje_satır, TagIndex)
                ElseIf control_name = "Progre" Or (control_name = "Numeri" And obje.name <> aktif_obje) Then
                    If obje.Maximum < Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value Then
                        obje.Value = obje.Maximum
                    ElseIf obje.Minimum > Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value Then
                        obje.Value = obje.Minimum
                    Else
                        obje.Value = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                    End If
                ElseIf control_name = "VScrol" Or control_name = "HScrol" Then
                    ' Column 11 of the object row selects the mapping: 0 clamps the tag value
                    ' directly into the scroll bar's range, and any other value inverts it.
                    If DataGridView1.Rows(ObjeIndex).Cells(11).Value = 0 Then
                        If obje.Maximum < Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then
                            obje.Value = obje.Maximum
                        ElseIf obje.Minimum > Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then
                            obje.Value = obje.Minimum
                        Else
                            obje.Value = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                        End If
                    Else
                        ' Maximum - LargeChange + 1 is the highest value a user can scroll to, so
                        ' it is the top of the inverted range. With Minimum 0, Maximum 100 and
                        ' LargeChange 10, a tag of 95 exceeds 91 and gives 0, and a negative tag
                        ' gives 91.
                        If obje.Maximum - obje.LargeChange + 1 < Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then
                            obje.Value = obje.Minimum
                        ElseIf obje.Minimum > Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then
                            obje.Value = obje.Maximum - obje.LargeChange + 1
                        Else
                            ' Reversed mapping, for example Minimum 0, Maximum 100, LargeChange 10
                            ' and tag value 20 gives 100 + 0 - 20 - 10 + 1 = 71.
                            obje.Value = obje.Maximum + obje.Minimum - Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) - obje.LargeChange + 1
                        End If

                    End If

                ElseIf control_name = "ComboB" Then
                    ' Column 2 of the tag row holds its type. For anything but "String", the value
                    ' is an item index clamped to 0..Count-1, e.g. five items and a tag of 7
                    ' select index 4, and a tag of -3 selects 0.
                    If Tag_Creator.DataGridView1.Rows(TagIndex).Cells(2).Value <> "String" Then
                        If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) > obje.Items.Count - 1 Then
                            obje.SelectedIndex = obje.Items.Count - 1
                        Else
                            If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) > 0 Then
                                obje.SelectedIndex = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                            Else
                                obje.SelectedIndex = 0
                            End If
                        End If
                    Else
                        ' String tags select the item equal to the value instead of using an
                        ' index.
                        obje.SelectedItem = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                    End If
                ElseIf control_name = "DateTi" Then
                    ' Conversion or assignment errors for the date picker are ignored here rather
                    ' than reported by hata, and the normal handler is restored right after.
                    On Error Resume Next
                    Dim dt As Date = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                    obje.Value = Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value
                    On Error GoTo hata
                ElseIf control_name = "CheckB" Or control_name = "RadioB" Then
                    ' Any value below 1, such as 0.5 or text that Val reads as 0, clears the
                    ' check; 1 or more sets it.
                    If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) < 1 Then
                        obje.Checked = False
                    Else
                        obje.Checked = True
                    End If
                ElseIf control_name = "TabCon" Then
                    ' Tab controls follow the combo box rules, using TabCount. For String tags
                    ' every page whose Text equals the value is selected in turn, so the last
                    ' match wins and no match leaves the selection as it was.
                    If Tag_Creator.DataGridView1.Rows(TagIndex).Cells(2).Value <> "String" Then
                        If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) > obje.TabCount - 1 Then
                            obje.SelectedIndex = obje.TabCount - 1
                        Else
                            If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) > 0 Then
                                obje.SelectedIndex = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                            Else
                                obje.SelectedIndex = 0
                            End If
                        End If
                    Else
                        For Each sayfa As TabPage In obje.TabPages
                            If sayfa.Text = CStr(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) Then obje.SelectedTab = sayfa
                        Next
                    End If
                ElseIf control_name = "Symbol" Or control_name = "Cutawa" Then
                    ' Symbols, cutaways, gauges and grids are refreshed by their own helpers,
                    ' which receive the object row rather than the tag row.
                    symbolfactory(ObjeIndex)
                ElseIf control_name = "Gauge_" Then
                    gauge_value(ObjeIndex)
                ElseIf control_name = "DataGr" Then
                    datagr_value_yaz(ObjeIndex)
                End If
            Case 21 '.Enable

                ' An empty Tag on the column 21 cell means a plain numeric test, where 0 or less
                ' disables. Otherwise that Tag is passed to CompareResult, and a True result
                ' disables the object.
                If DataGridView1.Rows(ObjeIndex).Cells(21).Tag = "" Then
                    If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                        obje.Enabled = False
                    Else
                        obje.Enabled = True
                    End If
                Else
                    If CompareResult(DataGridView1.Rows(ObjeIndex).Cells(21).Tag, TagIndex) Then
                        obje.Enabled = False
                    Else
                        obje.Enabled = True
                    End If
                End If
            Case 121 '.Enable
                ' Same effect as code 21, but the decision comes from CompareResultFromTarget for
                ' column 21.
                If CompareResultFromTarget(ObjeIndex, TagIndex, 21) Then
                    obje.Enabled = False
                Else
                    obje.Enabled = True
                End If
            Case 22 '.visible
                ' Visibility follows the code 21 rules, using the Tag on the column 22 cell: a
                ' True comparison, or a value of 0 or less, hides the object.
                If DataGridView1.Rows(ObjeIndex).Cells(22).Tag = "" Then
                    If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                        obje.Visible = False
                    Else
                        obje.Visible = True
                    End If
                Else
                    If CompareResult(DataGridView1.Rows(ObjeIndex).Cells(22).Tag, TagIndex) Then
                        obje.Visible = False
                    Else
                        obje.Visible = True
                    End If
                End If
            Case 122 '.visible
                If CompareResultFromTarget(ObjeIndex, TagIndex, 22) Then
                    obje.Visible = False
                Else
                    obje.Visible = True
                End If
            Case 23 'datagrid source
                ' Code 23 acts only on grids; any other control is left untouched.
                If control_name = "DataGr" Then datagr_value_yaz(ObjeIndex)
            Case 24 'location.x
                Dim Obje_Konum As Drawing.Point
                Dim zoom_loc As Drawing.Point

                ' Screen X is the tag value scaled by zmOran and offset by OlcekButon's X, e.g. a
                ' tag of 100, zmOran 1.5 and OlcekButon at X 20 give 170. The current Y is kept.
                Obje_Konum.X = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) * zmOran
                Obje_Konum.X += OlcekButon.Location.X
                Obje_Konum.Y = obje.Location.Y
                obje.Location = Obje_Konum

                ' When CheckBox16 on ControlPanel is checked, the ZoomInfoArr entry at the
                ' object's index in ObjeNameList stores the unscaled tag value. The changed entry
                ' is then written back into the array; a name missing from the list is skipped.
                If ControlPanel.CheckBox16.Checked = True Then
                    Dim zoom_index As Integer
                    Dim ZoomInfo_Satır As Object
                    zoom_index = ObjeNameList.IndexOf(obje.Name)
                    If zoom_index > -1 Then
                        ZoomInfo_Satır = ZoomInfoArr(zoom_index)
                        zoom_loc.X = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                        zoom_loc.Y = ZoomInfo_Satır.Location.Y
                        ZoomInfo_Satır.Location = zoom_loc
                        ZoomInfoArr(zoom_index) = ZoomInfo_Satır
                    End If
                End If
            Case 25 'location.y
                Dim Obje_Konum As Drawing.Point
                Dim zoom_loc As Drawing.Point
                ' Mirrors code 24 on the other axis: the tag value times zmOran plus OlcekButon's
                ' Y, with X kept and the unscaled value stored in ZoomInfoArr.
                Obje_Konum.Y = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) * zmOran
                Obje_Konum.Y += OlcekButon.Location.Y
                Obje_Konum.X = obje.Location.x
                obje.Location = Obje_Konum

                If ControlPanel.CheckBox16.Checked = True Then
                    Dim zoom_index As Integer
                    Dim ZoomInfo_Satır As Object

                    zoom_index = ObjeNameList.IndexOf(obje.Name)
                    If zoom_index > -1 Then
                        ZoomInfo_Satır = ZoomInfoArr(zoom_index)
                        zoom_loc.X = ZoomInfo_Satır.Location.X
                        zoom_loc.Y = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                        ZoomInfo_Satır.Location = zoom_loc
                        ZoomInfoArr(zoom_index) = ZoomInfo_Satır
                    End If
                End If
            Case 26 'Height
                ' Height and width are scaled by zmOran without any offset, e.g. a tag of 40 at
                ' zmOran 2 gives 80, while ZoomInfoArr keeps 40.
                obje.Height = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) * zmOran

                If ControlPanel.CheckBox16.Checked = True Then
                    Dim zoom_index As Integer
                    Dim ZoomInfo_Satır As Object
                    zoom_index = ObjeNameList.IndexOf(obje.Name)
                    If zoom_index > -1 Then
                        ZoomInfo_Satır = ZoomInfoArr(zoom_index)
                        ZoomInfo_Satır.Height = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                        ZoomInfoArr(zoom_index) = ZoomInfo_Satır
                    End If
                End If

            Case 27 'Withd
                obje.Width = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) * zmOran
                If ControlPanel.CheckBox16.Checked = True Then
                    Dim zoom_index As Integer
                    Dim ZoomInfo_Satır As Object
                    zoom_index = ObjeNameList.IndexOf(obje.Name)
                    If zoom_index > -1 Then
                        ZoomInfo_Satır = ZoomInfoArr(zoom_index)
                        ZoomInfo_Satır.Width = Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value)
                        ZoomInfoArr(zoom_index) = ZoomInfo_Satır
                    End If
                End If
            Case 28 'image - text
                ' For these text-bearing controls, column 2 of the object row is the text shown
                ' when the value is 0 or less or the comparison is True. Column 1 is shown
                ' otherwise.
                If control_name = "Label_" Or control_name = "TextBo" Or control_name = "Button" Or control_name = "CheckB" Or control_name = "RadioB" Or control_name = "GroupB" Or control_name = "TabPag" Then
                    If DataGridView1.Rows(ObjeIndex).Cells(28).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                            obje.Text = DataGridView1.Rows(ObjeIndex).Cells(2).Value
                        Else
                            obje.Text = DataGridView1.Rows(ObjeIndex).Cells(1).Value
                        End If
                    Else
                        If CompareResult(DataGridView1.Rows(ObjeIndex).Cells(28).Tag, TagIndex) Then
                            obje.Text = DataGridView1.Rows(ObjeIndex).Cells(2).Value
                        Else
                            obje.Text = DataGridView1.Rows(ObjeIndex).Cells(1).Value
                        End If
                    End If
                End If
                If control_name = "Pictur" Then
                    ' Pictures swap between the same two columns, read as image paths; an empty
                    ' path leaves the current image in place.
                    If DataGridView1.Rows(ObjeIndex).Cells(28).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                            If DataGridView1.Rows(ObjeIndex).Cells(2).Value <> "" Then obje.ImageLocation = DataGridView1.Rows(ObjeIndex).Cells(2).Value
                        Else
                            If DataGridView1.Rows(ObjeIndex).Cells(1).Value <> "" Then obje.ImageLocation = DataGridView1.Rows(ObjeIndex).Cells(1).Value
                        End If
                    Else
                        If CompareResult(DataGridView1.Rows(ObjeIndex).Cells(28).Tag, TagIndex) Then
                            If DataGridView1.Rows(ObjeIndex).Cells(2).Value <> "" Then obje.ImageLocation = DataGridView1.Rows(ObjeIndex).Cells(2).Value
                        Else
                            If DataGridView1.Rows(ObjeIndex).Cells(1).Value <> "" Then obje.ImageLocation = DataGridView1.Rows(ObjeIndex).Cells(1).Value
                        End If
                    End If

                End If
                If control_name = "DataGr" Then datagr_value_yaz(ObjeIndex)
                If control_name = "Chart_" Then
                    Dim bloketime() As String
                    ' A chart Tag of the form BlokeTime:n, with at least one colon, is reset to
                    ' BlokeTime:0 whenever code 28 fires for that chart.
                    If obje.tag.ToString.StartsWith("BlokeTime") = True Then
                        bloketime = Split(obje.tag, ":")
                        If bloketime.Length > 1 Then obje.tag = "BlokeTime:0"
                    End If
                End If


            Case 128 'image - text
                ' Codes 128 to 130 mirror 28 to 30 but decide through CompareResultFromTarget,
                ' without the numeric fallback.
                If control_name = "Label_" Or control_name = "TextBo" Or control_name = "Button" Or control_name = "CheckB" Or control_name = "RadioB" Or control_name = "GroupB" Or control_name = "TabPag" Then
                    If CompareResultFromTarget(ObjeIndex, TagIndex, 28) Then
                        obje.Text = DataGridView1.Rows(ObjeIndex).Cells(2).Value
                    Else
                        obje.Text = DataGridView1.Rows(ObjeIndex).Cells(1).Value
                    End If
                ElseIf control_name = "Pictur" Then
                    If CompareResultFromTarget(ObjeIndex, TagIndex, 28) Then
                        If DataGridView1.Rows(ObjeIndex).Cells(2).Value <> "" Then obje.ImageLocation = DataGridView1.Rows(ObjeIndex).Cells(2).Value
                    Else
                        If DataGridView1.Rows(ObjeIndex).Cells(1).Value <> "" Then obje.ImageLocation = DataGridView1.Rows(ObjeIndex).Cells(1).Value
                    End If

                End If
            Case 29 'forecolor
                If DataGridView1.Rows(ObjeIndex).Cells(29).Tag = "" Then
                    If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                        ' Colors come from the styles of the object row's own grid cells: column
                        ' 1's style for a value of 0 or less or a True comparison, column 0's
                        ' style otherwise.
                        obje.ForeColor = DataGridView1.Item(1, ObjeIndex).Style.ForeColor
                    Else
                        obje.ForeColor = DataGridView1.Item(0, ObjeIndex).Style.ForeColor
                    End If
                Else
                    If CompareResult(DataGridView1.Rows(ObjeIndex).Cells(29).Tag, TagIndex) Then
                        obje.ForeColor = DataGridView1.Item(1, ObjeIndex).Style.ForeColor
                    Else
                        obje.ForeColor = DataGridView1.Item(0, ObjeIndex).Style.ForeColor
                    End If
                End If

            Case 129 'forecolor
                If CompareResultFromTarget(ObjeIndex, TagIndex, 29) Then
                    obje.ForeColor = DataGridView1.Item(1, ObjeIndex).Style.ForeColor
                Else
                    obje.ForeColor = DataGridView1.Item(0, ObjeIndex).Style.ForeColor
                End If
            Case 30 'backcolor
                If DataGridView1.Rows(ObjeIndex).Cells(30).Tag = "" Then

                    If Val(Tag_Creator.DataGridView1.Rows(TagIndex).Cells(3).Value) <= 0 Then
                        obje.BackColor = DataGridView1.Item(1, ObjeIndex).Style.BackColor
                        ' Column 14, paired with column 1's color, or column 13, paired with
                        ' column 0's, may also name a background image file, which is loaded only
                        ' when the path is not empty.
                        If DataGridView1.Rows(ObjeIndex).Cells(14).Value <> "" Then
                            arkaplan_yukle(obje, DataGridView1.Rows(ObjeIndex).Cells(14).Value)
                        End If
                    Else
                        obje.BackColor = DataGridView1.Item(0, ObjeIndex).Style.BackColor
                        If DataGridView1.Rows(ObjeIndex).Cells(13).Value <> "" Then
                            arkaplan_yukle(obje, DataGridView1.Rows(ObjeIndex).Cells(13).Value)
                        End If
                    End If
                Else
                    If CompareResult(DataGridView1.Rows(ObjeIndex).Cells(30).Tag, TagIndex) Then
                        obje.BackColor = DataGridView1.Item(1, ObjeIndex).Style.BackColor
                        If DataGridView1.Rows(ObjeIndex).Cells(14).Value <> "" Then
                            arkaplan_yukle(obje, DataGridView1.Rows(ObjeIndex).Cells(14).Value)
                        End If
                    Else
                        obje.BackColor = DataGridView1.Item(0, ObjeIndex).Style.BackColor
                        If DataGridView1.Rows(ObjeIndex).Cells(13).Value <> "" Then
                            arkaplan_yukle(obje, DataGridView1.Rows(ObjeIndex).Cells(13).Value)
                        End If
                    End If

                End If
            Case 130 'backcolor
                If CompareResultFromTarget(ObjeIndex, TagIndex, 30) Then
                    obje.BackColor = DataGridView1.Item(1, ObjeIndex).Style.BackColor
                    If DataGridView1.Rows(ObjeIndex).Cells(14).Value <> "" Then
                        arkaplan_yukle(obje, DataGridView1.Rows(ObjeIndex).Cells(14).Value)
                    End If
                Else
                    obje.BackColor = DataGridView1.Item(0, ObjeIndex).Style.BackColor
                    If DataGridView1.Rows(ObjeIndex).Cells(13).Value <> "" Then
                        arkaplan_yukle(obje, DataGridView1.Rows(ObjeIndex).Cells(13).Value)
                    End If
                End If
        End Select

        GoTo bitis
hata:
        ' Reports the error with the object's name as the caption, then falls through to bitis.
        MessageBox.Show(Err.Description, obje.name)
bitis:
        refresh_blok = False

    End Sub

    ''' <summary>
    ''' Replaces a control's BackgroundImage with the file at yol. The new image is loaded before
    ''' the old one is disposed, so the control is never left holding a disposed image. If loading
    ''' throws, the old image stays in place and the error reaches the caller's On Error handler.
    ''' </summary>
    Private Sub arkaplan_yukle(ByVal hedef As Object, ByVal yol As String)
        Dim eski As Image = hedef.BackgroundImage
        hedef.BackgroundImage = Image.FromFile(yol)
        If eski IsNot Nothing Then eski.Dispose()
    End Sub

End Class
