' Refreshes toolstrip items on the runtime screen from the current tag values. Each item in obje
' has a configuration row in TSDatagrid, found by the item's name. Columns 20 to 26 of that row
' each hold either -1, meaning unlinked, or a row index into Tag_Creator.DataGridView1, whose
' column 3 supplies the live value. Values that are zero or less select the "off" styling stored
' in the configuration row, and positive values select the "on" styling.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every item in a single pass, applying each linked property independently, so an item
    ''' can have its value, enablement, visibility, colours, text and image all driven by different
    ''' tags.
    ''' </summary>
    Private Sub toolstrip_refresh_ilk()
        For k = 0 To obje.Items.Count - 1
            Dim MlkSirano As Integer = TS_obje_satır_bul(obje.Items(k).Name)
            ' The first six characters of the name act as the type code, for example "TS_Tex" or
            ' "TS_Pro", and decide which of the property blocks below apply to the item.
            Dim item_kind As String = Mid(obje.Items(k).name, 1, 6)

            If (item_kind = "TS_Tex" Or item_kind = "TS_Pro" Or
                                item_kind = "TS_Com") Then

                ' Column 20 links the item's main value: the text of a text box, the position of a
                ' progress bar or the selection of a combo.
                If TSDatagrid.Rows(MlkSirano).Cells(20).Value <> -1 Then
                    Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(20).Value 'tüm comboların text'ını değiştirmek için
                    ' Skips the item whose name equals aktif_obje, so its text is left as it is
                    ' while the other text boxes are overwritten from the tag.
                    If item_kind = "TS_Tex" And obje.Items(k).name <> aktif_obje Then
                        obje.Items(k).Text = Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value
                    End If
                    If item_kind = "TS_Pro" Then
                        ' Clamps the tag value into the bar's range. With Minimum 0 and Maximum
                        ' 100, a tag value of 150 gives 100, -5 gives 0, and 40 is used as is.
                        If obje.Items(k).Maximum < Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) Then
                            obje.Items(k).Value = obje.Items(k).Maximum
                        Else
                            If obje.Items(k).Minimum > Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) Then
                                obje.Items(k).Value = obje.Items(k).Minimum
                            Else
                                obje.Items(k).Value = Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value)
                            End If

                        End If

                    End If
                    If item_kind = "TS_Com" Then
                        ' Non-String tags are treated as an index and clamped to the list. With 3
                        ' items, a value of 5 selects index 2, and a value of -1 or a non-numeric
                        ' value (Val returns 0) selects index 0.
                        If Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(2).Value <> "String" Then
                            If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) > obje.Items(k).Items.Count - 1 Then
                                obje.Items(k).SelectedIndex = obje.Items(k).Items.Count - 1
                            Else
                                If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) > 0 Then
                                    obje.Items(k).SelectedIndex = Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value)
                                Else
                                    obje.Items(k).SelectedIndex = 0
                                End If
                            End If
                        Else
                            ' String tags select the list entry equal to the tag text instead of
                            ' using an index.
                            obje.Items(k).SelectedItem = Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value
                        End If
                    End If

                End If

            End If
            ' Columns 21 and 22 switch Enabled and Visible, applied to every item kind. Val turns
            ' non-numeric text into 0, which counts as off.
            If TSDatagrid.Rows(MlkSirano).Cells(21).Value <> -1 Then
                Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(21).Value 'görsel kapama için
                If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) <= 0 Then

                    obje.Items(k).Enabled = False
                Else
                    obje.Items(k).Enabled = True
                End If

            End If

            If TSDatagrid.Rows(MlkSirano).Cells(22).Value <> -1 Then
                Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(22).Value 'görsel kapama için
                If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) <= 0 Then

                    obje.Items(k).Visible = False
                Else
                    obje.Items(k).Visible = True
                End If

            End If

            ' The two colour styles are read from the cell styles of columns 0 (on) and 1 (off) in
            ' the item's configuration row, not from cell values.
            If TSDatagrid.Rows(MlkSirano).Cells(23).Value <> -1 Then
                Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(23).Value
                If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) <= 0 Then

                    obje.Items(k).ForeColor = TSDatagrid.Item(1, MlkSirano).Style.ForeColor
                Else
                    obje.Items(k).ForeColor = TSDatagrid.Item(0, MlkSirano).Style.ForeColor
                End If

            End If

            ' Columns 8 (on) and 9 (off) can hold an image path. When the chosen path is
            ' non-empty, the back colour is made transparent and the image file is loaded instead
            ' of using the styled colour.
            If TSDatagrid.Rows(MlkSirano).Cells(24).Value <> -1 Then
                Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(24).Value
                If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) <= 0 Then
                    If TSDatagrid.Rows(MlkSirano).Cells(9).Value = "" Then
                        obje.Items(k).BackColor = TSDatagrid.Item(1, MlkSirano).Style.BackColor
                    Else
                        obje.Items(k).BackColor = Color.Transparent
                        obje.Items(k).BackgroundImage = Image.FromFile(TSDatagrid.Rows(MlkSirano).Cells(9).Value)
                    End If
                Else
                    If TSDatagrid.Rows(MlkSirano).Cells(8).Value = "" Then
                        obje.Items(k).BackColor = TSDatagrid.Item(0, MlkSirano).Style.BackColor
                    Else
                        obje.Items(k).BackColor = Color.Transparent
                        obje.Items(k).BackgroundImage = Image.FromFile(TSDatagrid.Rows(MlkSirano).Cells(8).Value)
                    End If
                End If

            End If

            ' Column 25 swaps between two fixed captions, column 1 for on and column 2 for off,
            ' for text boxes, buttons and labels.
            If (item_kind = "TS_Tex" Or item_kind = "TS_But" Or
                            item_kind = "TS_Lab") Then

                If TSDatagrid.Rows(MlkSirano).Cells(25).Value <> -1 Then
                    Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(25).Value
                    If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) <= 0 Then

                        obje.Items(k).Text = TSDatagrid.Rows(MlkSirano).Cells(2).Value
                    Else
                        obje.Items(k).Text = TSDatagrid.Rows(MlkSirano).Cells(1).Value
                    End If

                End If
            End If

            If (item_kind = "TS_But" Or
                           item_kind = "TS_Lab") Then

                ' Column 26 swaps the item image between the paths in columns 6 (on) and 7 (off).
                ' An empty path leaves the current image unchanged.
                If TSDatagrid.Rows(MlkSirano).Cells(26).Value <> -1 Then
                    Dim Sonsatır As Integer = TSDatagrid.Rows(MlkSirano).Cells(26).Value
                    If Val(Tag_Creator.DataGridView1.Rows(Sonsatır).Cells(3).Value) <= 0 Then
                        If TSDatagrid.Rows(MlkSirano).Cells(7).Value <> "" Then
                            obje.Items(k).Image = Image.FromFile(TSDatagrid.Rows(MlkSirano).Cells(7).Value)
                        End If


                    Else
                        If TSDatagrid.Rows(MlkSirano).Cells(6).Value <> "" Then
                            obje.Items(k).Image = Image.FromFile(TSDatagrid.Rows(MlkSirano).Cells(6).Value)
                        End If

                    End If

                End If
            End If
        Next
    End Sub

End Class
