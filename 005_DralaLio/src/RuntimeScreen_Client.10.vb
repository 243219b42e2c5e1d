' Refreshes the runtime screen objects from a configuration grid, one row of DataGridView1 per
' object, and pushes live tag values onto the controls. In fixed cells, each row names its object
' and gives the Tag_Creator.DataGridView1 rows whose cell 3 carries the bound value for value,
' enable, visibility, position, size, text or image and colors; -1 in such a cell means unbound.
' For each row, obje_sec is called and obje then stands for the row's control. The first six
' characters of its name choose a control-specific update, and helpers handle symbols, gauges,
' data grids, recipes, charts and tool strips. ObjeNameList, ScreenObjectList and ZoomInfoArr are
' tied together by object name, and refresh_blok is True while a pass runs.
Partial Public Class RuntimeScreen_Client
    Inherits Form


    ''' <summary>
    ''' Walks every row once. A row whose name is new is registered in ObjeNameList and
    ''' ScreenObjectList, and its zoom info is started when CheckBox16 is ticked; rows whose object
    ''' obje_sec rejects stop after that, so no tag is applied to them.
    ''' </summary>
    Private Sub refresh_sub_ilk()
        Dim obje_name As String
        Dim sec_int As Integer
        Dim sec_int_ef_on As Integer
        Dim sayac_1 As Integer


        ' The outer handler only applies until the per-row handler is armed inside the loop.
        On Error GoTo hata
        ' refresh_blok stays True for the whole pass and is cleared both after the loop and in the
        ' outer handler.
        refresh_blok = True


        ' With no rows the body never runs, and the flag is simply cleared again.
        For k = 0 To DataGridView1.RowCount - 1
            ' Re-armed for each row, so a failing row is reported by obje_hata and the loop goes
            ' on with the next row instead of leaving the method.
            On Error GoTo obje_hata

            ' The search starts at position k, so a name only counts as known when it sits at
            ' index k or later. When the list starts empty and every row appends its name, row k's
            ' name lands at index k and is found on later passes.
            If ObjeNameList.IndexOf(DataGridView1.Rows(k).Cells(0).Value.ToString, k) = -1 Then
                ObjeNameList.Add(DataGridView1.Rows(k).Cells(0).Value.ToString)

                ' A new object is stored and gets zoom info whether or not obje_sec succeeds; only
                ' the True case goes on to have tag values applied below.
                If obje_sec(DataGridView1.Rows(k).Cells(0).Value) = False Then

                    ScreenObjectList.Add(obje)

                    If ControlPanel.CheckBox16.Checked = True Then ZoomInfoStartUp(obje)

                    Continue For
                Else

                    ScreenObjectList.Add(obje)

                    If ControlPanel.CheckBox16.Checked = True Then ZoomInfoStartUp(obje)
                End If

            Else

                ' Known objects are only updated when obje_sec accepts them.
                If obje_sec(DataGridView1.Rows(k).Cells(0).Value) = False Then Continue For

            End If

            ' obje_satır keeps the row index for helpers such as TextGetir.
            obje_satır = k

            ' The first six characters select the update, so "Label_1" gives "Label_"; a name
            ' shorter than six characters is used whole.
            obje_name = Mid(obje.name, 1, 6)

            If obje_name = "Symbol" Or obje_name = "Cutawa" Then
                symbolfactory(k)
            ElseIf obje_name = "Gauge_" Then
                gauge_value(k)

            ElseIf obje_name = "AlarmV" Then
                ' Alarm views take the current password level and account name from AnaSayfa, so
                ' they follow a login change on the next pass.
                If obje.password_level <> AnaSayfa.password Then obje.password_level = AnaSayfa.password
                obje.UserName = AnaSayfa.account_name
            ElseIf obje_name = "Chart_" Then


            ElseIf DataGridView1.Rows(k).Cells(20).Value.ToString = -1 Then
                'elseif olaylarını es geçmek için kullanlıyor..
            Else 'genel ifadeler
                ' Cell 20 holds the Tag_Creator.DataGridView1 row whose cell 3 is the live value;
                ' -1 was filtered just above, so here it is used as a row index.
                sec_int = DataGridView1.Rows(k).Cells(20).Value
                If obje_name = "Label_" Or obje_name = "TextBo" Then
                    obje.Text = TextGetir(obje_satır, sec_int)

                ElseIf obje_name = "Progre" Or obje_name = "Numeri" Then 'numeric

                    ' Clamped to the control range: with Minimum 0, Maximum 100 and a tag value of
                    ' 150, the control shows 100.
                    If obje.Maximum < Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value Then
                        obje.value = obje.Maximum
                    ElseIf obje.minimum > Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value Then
                        obje.value = obje.Minimum
                    Else
                        obje.value = Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value
                    End If

                ElseIf obje_name = "VScrol" Or obje_name = "HScrol" Then 'scrol

                    ' Cell 11 set to 0 keeps the normal direction; any other value inverts the
                    ' bar.
                    If DataGridView1.Rows(k).Cells(11).Value = 0 Then
                        If obje.maximum < Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) Then
                            obje.value = obje.maximum
                        ElseIf obje.minimum > Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) Then
                            obje.value = obje.minimum
                        Else
                            obje.value = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)
                        End If

                    Else
                        ' In the inverted case, a value above the top usable position (Maximum -
                        ' LargeChange + 1, which is 91 for 100 and 10) puts the bar at Minimum. A
                        ' value below Minimum puts it at that top position.
                        If (obje.maximum - obje.LargeChange + 1) < Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) Then
                            obje.value = obje.minimum
                        ElseIf obje.minimum > Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) Then
                            obje.value = obje.maximum - obje.LargeChange + 1
                        Else
                            ' Inverted mapping, so a larger tag value gives a smaller bar value.
                            ' With Minimum 0, Maximum 100, LargeChange 10 and tag 20 the bar gets
                            ' 100 + 0 - 20 - 10 + 1 = 71.
                            obje.value = obje.maximum + obje.minimum - Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) - obje.LargeChange + 1
                        End If
                    End If


                ElseIf obje_name = "ComboB" Then
                    ' Unless the tag type in cell 2 is "String", the value is an item index
                    ' clamped to 0..Count-1. With five items, a value of 7 selects index 4 and -3
                    ' selects index 0.
                    If Tag_Creator.DataGridView1.Rows(sec_int).Cells(2).Value <> "String" Then 'eğer index ise
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) > obje.Items.Count - 1 Then
                            obje.SelectedIndex = obje.Items.Count - 1
                        Else
                            If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) > 0 Then
                                obje.SelectedIndex = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)
                            Else
                                obje.SelectedIndex = 0
                            End If

                        End If
                    Else 'string  ise
                        ' For string tags, the item equal to the value is selected.
                        obje.SelectedItem = Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value
                    End If

                ElseIf obje_name = "DateTi" Then

                    ' A value the picker rejects is skipped without a message, and the next line
                    ' restores the per-row handler.
                    On Error Resume Next

                    obje.Value = Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value
                    On Error GoTo obje_hata
                ElseIf obje_name = "CheckB" Or obje_name = "RadioB" Then

                    ' Any value below 1, such as 0.5, clears the check.
                    If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) < 1 Then
                        obje.Checked = False
                    Else
                        obje.Checked = True
                    End If



                ElseIf obje_name = "TabCon" Then
                    ' Same index clamping as the combo box, bounded by TabCount.
                    If Tag_Creator.DataGridView1.Rows(sec_int).Cells(2).Value <> "String" Then 'eğer index ise
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) > obje.TabCount - 1 Then
                            obje.SelectedIndex = obje.TabCount - 1
                        Else
                            If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) > 0 Then
                                obje.SelectedIndex = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)
                            Else
                                obje.SelectedIndex = 0
                            End If

                        End If
                    Else 'string  ise
                        ' Every page whose text equals the value is selected in turn, so with
                        ' duplicate titles the last one wins; with no match the selection is
                        ' unchanged.
                        For Each sayfa As TabPage In obje.TabPages
                            If sayfa.Text = CStr(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) Then obje.SelectedTab = sayfa
                        Next
                    End If


                End If
            End If

            '-----------------------------------------------------enable-----------------------------------------------------------------
            'Eskiden ef ON parametresi için yazıldı(21).. şimdi sadge Enable parametresi için çalışır..
            'EF ON İÇİN 20 Parametresi kulanılıyor.. şuan... viabflag olarak gözüküyor...
            sec_int = CInt(DataGridView1.Rows(k).Cells(21).Value)
            ' Cell 21 drives Enabled. With an empty cell tag, a value above 0 enables the control;
            ' otherwise the tag holds a condition for CompareResult, and a True result disables
            ' it, the opposite sense.
            If sec_int > -1 Then
                If DataGridView1.Rows(k).Cells(21).Tag = "" Then
                    If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) > 0 Then
                        obje.enabled = True
                    Else
                        obje.enabled = False
                    End If

                Else
                    If CBool(CompareResult(DataGridView1.Rows(k).Cells(21).Tag, sec_int)) = True Then
                        obje.enabled = False
                    Else
                        obje.enabled = True
                    End If
                End If
            End If

            'Eskiden ef ON parametresi için yazıldı(21).. şimdi sadge Enable parametresi için çalışır..
            'visible parametresi için 22 kullanılıyor... şuan... ef on olarak gözüküyor..
            sec_int_ef_on = CInt(DataGridView1.Rows(k).Cells(22).Value)

            ' Cell 22 drives visibility by the same rule: with an empty cell tag, a value above 0
            ' shows the control, while a True CompareResult hides it.
            If sec_int_ef_on > -1 Then 'ef on parametresi

                ' When the form tag is "Web", hidden objects are not set invisible here but
                ' collected in WebVisibleObject; only the shown case sets Visible directly.
                If Me.Tag = "Web" Then

                    If DataGridView1.Rows(k).Cells(22).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int_ef_on).Cells(3).Value) <= 0 Then
                            WebVisibleObject.Add(obje)
                        Else
                            obje.Visible = True
                        End If

                    Else

                        If CBool(CompareResult(DataGridView1.Rows(k).Cells(22).Tag, sec_int_ef_on)) = True Then

                            WebVisibleObject.Add(obje)

                        Else ' visible false ise

                            obje.Visible = True
                        End If
                    End If


                Else 'web değilse

                    If DataGridView1.Rows(k).Cells(22).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int_ef_on).Cells(3).Value) > 0 Then
                            obje.Visible = True
                        Else
                            obje.Visible = False
                        End If

                    Else

                        If CBool(CompareResult(DataGridView1.Rows(k).Cells(22).Tag, sec_int_ef_on)) = True Then
                            obje.Visible = False
                        Else
                            obje.Visible = True
                        End If

                    End If
                End If

                'symbol olaylarını tutmak için....
                If ilk_acilis = False Then
                    ' Symbol visibility is stored in SymbolVisibleList at the name's position in
                    ' SymbolNameList; a name missing from that list gives index -1, and the
                    ' resulting error is reported through obje_hata.
                    If obje.Name.ToString.StartsWith("Symbol") = True Then
                        sayac_1 = SymbolNameList.IndexOf(obje.Name)
                        SymbolVisibleList(sayac_1) = obje.Visible
                    End If
                End If

            End If



            '------------XLocation-----------------
            sec_int = CInt(DataGridView1.Rows(k).Cells(24).Value) 'xlocation tagi
            ' Cell 24 binds X while Y is kept, so only the horizontal position follows the tag.
            If sec_int > -1 Then

                Dim loc_var As New Point
                loc_var.X = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)
                loc_var.Y = obje.Location.Y
                obje.Location = loc_var

                If (ControlPanel.CheckBox16.Checked = True) Then
                    Dim sayac As Integer
                    Dim info_var As Object
                    ' Zoom info entries are found by the object's position in ObjeNameList, then
                    ' read, changed and stored back into ZoomInfoArr so they track the new
                    ' location.
                    sayac = ObjeNameList.IndexOf(obje.Name)

                    If sayac > -1 Then

                        info_var = ZoomInfoArr(sayac)
                        info_var.Location = loc_var
                        ZoomInfoArr(sayac) = info_var

                    End If
                End If
            End If
            '------------------------------------------

            '------------Ylocation-----------------
            sec_int = CInt(DataGridView1.Rows(k).Cells(25).Value) 'Ylocation tagi
            ' Cell 25 binds Y in the same way, keeping X.
            If sec_int > -1 Then


                Dim loc_var As New Point
                loc_var.Y = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)
                loc_var.X = obje.Location.X
                obje.Location = loc_var


                If ControlPanel.CheckBox16.Checked = True Then
                    Dim sayac As Integer
                    Dim info_var As Object
                    sayac = ObjeNameList.IndexOf(obje.Name)

                    If sayac > -1 Then
                        info_var = ZoomInfoArr(sayac)
                        info_var.Location = loc_var
                        ZoomInfoArr(sayac) = info_var

                    End If
                End If

            End If
            '------------------------------------------


            '------------Height-----------------
            sec_int = DataGridView1.Rows(k).Cells(26).Value 'height tagi
            If sec_int > -1 Then


                ' The zoom info takes obje.height after the assignment, so it records the height
                ' the control actually kept.
                obje.height = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)

                If ControlPanel.CheckBox16.Checked = True Then
                    Dim sayac As Integer
                    Dim info_var As Object
                    sayac = ObjeNameList.IndexOf(obje.Name)

                    If sayac > -1 Then

                        info_var = ZoomInfoArr(sayac)
                        info_var.height = obje.height
                        ZoomInfoArr(sayac) = info_var

                    End If
                End If

            End If
            '------------------------------------------


            '------------Width-----------------
            sec_int = DataGridView1.Rows(k).Cells(27).Value 'Width tagi
            If sec_int > -1 Then


                ' Width follows the same pattern as height, from cell 27.
                obje.Width = Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value)

                If ControlPanel.CheckBox16.Checked = True Then

                    Dim sayac As Integer
                    Dim info_var As Object
                    sayac = ObjeNameList.IndexOf(obje.Name)

                    If sayac > -1 Then

                        info_var = ZoomInfoArr(sayac)
                        info_var.Width = obje.Width
                        ZoomInfoArr(sayac) = info_var

                    End If
                End If

            End If
            '------------------------------------------


            If obje_name = "Label_" Or obje_name = "TextBo" Or obje_name = "Button" _
            Or obje_name = "CheckB" Or obje_name = "RadioB" Or obje_name = "GroupB" _
            Or obje_name = "TabPag" Then
                ' For text-bearing controls, cell 28 switches between two fixed texts: cell 2 when
                ' the value is 0 or below or the condition is True, and cell 1 otherwise.
                sec_int = DataGridView1.Rows(k).Cells(28).Value 'Text tagi
                If sec_int > -1 Then


                    If DataGridView1.Rows(k).Cells(28).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) <= 0 Then
                            obje.Text = DataGridView1.Rows(k).Cells(2).Value
                        Else
                            obje.Text = DataGridView1.Rows(k).Cells(1).Value
                        End If
                    Else
                        If CBool(CompareResult(DataGridView1.Rows(k).Cells(28).Tag, sec_int)) = True Then
                            obje.Text = DataGridView1.Rows(k).Cells(2).Value
                        Else
                            obje.Text = DataGridView1.Rows(k).Cells(1).Value
                        End If

                    End If

                End If
                '------------------------------------------
            End If

            If obje_name = "Pictur" Then
                ' Picture boxes reuse cell 28 to choose an image path by the same rule; an empty
                ' path leaves the current image in place.
                sec_int = DataGridView1.Rows(k).Cells(28).Value 'pictureimg_load tagi
                If sec_int > -1 Then


                    If DataGridView1.Rows(k).Cells(28).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) <= 0 Then
                            If DataGridView1.Rows(k).Cells(2).Value <> "" Then
                                obje.ImageLocation = DataGridView1.Rows(k).Cells(2).Value
                            End If
                        Else
                            If DataGridView1.Rows(k).Cells(1).Value <> "" Then
                                obje.ImageLocation = DataGridView1.Rows(k).Cells(1).Value
                            End If
                        End If
                    Else
                        If CBool(CompareResult(DataGridView1.Rows(k).Cells(28).Tag, sec_int)) = True Then
                            If DataGridView1.Rows(k).Cells(2).Value <> "" Then
                                obje.ImageLocation = DataGridView1.Rows(k).Cells(2).Value
                            End If
                        Else
                            If DataGridView1.Rows(k).Cells(1).Value <> "" Then
                                obje.ImageLocation = DataGridView1.Rows(k).Cells(1).Value
                            End If
                        End If

                    End If

                End If
                '------------------------------------------
            End If


            If obje_name = "DataGr" Then
                ' Data grids are filled by datagr_value_yaz, and the Continue skips the color,
                ' tool strip, recipe and chart steps for them.
                datagr_value_yaz(k)
                Continue For
            Else

                ' Cell 29 takes ForeColor from the style of grid column 1 when the value is 0 or
                ' below or the condition is True, and from column 0 otherwise.
                sec_int = DataGridView1.Rows(k).Cells(29).Value 'ForeColor tagi
                If sec_int > -1 Then


                    If DataGridView1.Rows(k).Cells(29).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) <= 0 Then
                            obje.ForeColor = DataGridView1.Item(1, k).Style.ForeColor
                        Else
                            obje.ForeColor = DataGridView1.Item(0, k).Style.ForeColor
                        End If
                    Else

                        If CBool(CompareResult(DataGridView1.Rows(k).Cells(29).Tag, sec_int)) = True Then
                            obje.ForeColor = DataGridView1.Item(1, k).Style.ForeColor
                        Else
                            obje.ForeColor = DataGridView1.Item(0, k).Style.ForeColor
                        End If

                    End If

                End If
                '------------------------------------------


                sec_int = DataGridView1.Rows(k).Cells(30).Value 'BackColor tagi
                ' Cell 30 picks BackColor the same way and also loads the background image from
                ' cell 14 or cell 13 along with the matching color; an empty path keeps the
                ' current image.
                If sec_int > -1 Then


                    If DataGridView1.Rows(k).Cells(30).Tag = "" Then
                        If Val(Tag_Creator.DataGridView1.Rows(sec_int).Cells(3).Value) <= 0 Then
                            obje.BackColor = DataGridView1.Item(1, k).Style.BackColor
                            If DataGridView1.Rows(k).Cells(14).Value <> "" Then
                                obje.BackgroundImage = Image.FromFile(DataGridView1.Rows(k).Cells(14).Value)
                            End If

                        Else
                            obje.BackColor = DataGridView1.Item(0, k).Style.BackColor
                            If DataGridView1.Rows(k).Cells(13).Value <> "" Then
                                obje.BackgroundImage = Image.FromFile(DataGridView1.Rows(k).Cells(13).Value)
                            End If
                        End If
                    Else
                        If CBool(CompareResult(DataGridView1.Rows(k).Cells(30).Tag, sec_int)) = True Then
                            obje.BackColor = DataGridView1.Item(1, k).Style.BackColor
                            If DataGridView1.Rows(k).Cells(14).Value <> "" Then
                                obje.BackgroundImage = Image.FromFile(DataGridView1.Rows(k).Cells(14).Value)
                            End If
                        Else
                            obje.BackColor = DataGridView1.Item(0, k).Style.BackColor
                            If DataGridView1.Rows(k).Cells(13).Value <> "" Then
                                obje.BackgroundImage = Image.FromFile(DataGridView1.Rows(k).Cells(13).Value)
                            End If

                        End If
                    End If


                End If
                '------------------------------------------
            End If

            ' The tool strip check uses the full name in cell 0 rather than the six-character
            ' prefix.
            If DataGridView1.Rows(k).Cells(0).Value.ToString.StartsWith("ToolSt") Then
                toolstrip_refresh_ilk()
            End If


            If obje_name = "Recipe" Then
                recipe_value_yaz()
            End If
            If obje_name = "Chart_" Then
                ' Charts get no value update above; they are redrawn here instead.
                grafik_yenile()
            End If


            ' Skips the handler below on a row that ran without error.
            Continue For
obje_hata:
            ' The error is shown with the object's name as the title.
            MessageBox.Show(Err.Description, obje.name)

            If obje_name = "Chart_" Then
                ' A failing chart is flagged in DissableGrfIndex at its row index.
                DissableGrfIndex(k) = True
            End If

            ' Clears the active error so the handler can catch a failure in a later row.
            On Error GoTo -1
            Continue For

        Next

        ' End of a normal pass.
        refresh_blok = False


        Exit Sub
hata:
        ' Outer failures are shown, and the flag is cleared so it does not stay set after an error
        ' here.
        MsgBox(Err.Description)

        refresh_blok = False


    End Sub


End Class
