' Runtime event handlers let an operator edit screen controls, each bound to a row of
' DataGridView1 (or of TSDatagrid for TS drop-downs) whose column 20 names a row in
' Tag_Creator.DataGridView1. A mouse-down highlights the control and, when ControlPanel.CheckBox2
' is checked, opens OnScreenKey or AnaSayfa.OskStart for input. Return or leaving a text box runs
' obje_Validated, which clamps the number to configured limits and hands off to text_num_value to
' write through val_gir. The display is then rebuilt from the tag, and ColorReturn restores the
' configured colours and clears aktif_obje. obje_yap_blok and aktif_obje are shared by all
' handlers.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Friend WithEvents TSDatagrid As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' While True, every handler here returns at once, so nothing typed or picked is written to
    ''' tags.
    ''' </summary>
    Dim obje_yap_blok As Boolean
    ''' <summary>
    ''' One-shot flag: the next obje_Validated call clears it and returns without writing.
    ''' </summary>
    Dim ValueBlok As Boolean

    Private Sub obje_Text_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim clik_sec As Boolean
        Dim obje_row, tag_row As Integer
        Dim seld() As String
        If obje_yap_blok = True Then Exit Sub
        ' clik_sec marks a repeat click on the already active object; it is only used in the
        ' branch without the numeric pad.
        If aktif_obje = sender.name Then
            clik_sec = True
        End If
        aktif_obje = sender.name
        If sender.ReadOnly = True Then Exit Sub ' read only butonlara dokunulamaz

        ' Highlight colours mark the control as being edited; ColorReturn later puts back the
        ' configured ones.
        sender.Backcolor = Color.AliceBlue
        sender.Forecolor = Color.Black

        If ControlPanel.CheckBox2.Checked = True Then 'Numerik klavye kullanılacak
            If sender.name.ToString.StartsWith("TextBo") = True Then
                obje_row = obje_satır_bul(sender.name)
                ' Column 20 holds the Tag_Creator row bound to this object, or -1 when unbound.
                If DataGridView1.Rows(obje_row).Cells(20).Value <> -1 Then ' Yani tagcreatorde atanmış bir obje ismi varsa 
                    tag_row = DataGridView1.Rows(obje_row).Cells(20).Value
                    If tag_row >= Tag_Creator.DataGridView1.RowCount Then 'Bazenbilgisayar Texbox idlerini kaydedemiyor.
                        ' Bu ıcın kodlardan sonra kapatıldı recipe kapat aç sonra duzeldi.
                    Else
                        ' Text and date tags go to the full on-screen keyboard instead; this path
                        ' returns without ColorReturn, so the highlight stays.
                        If Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value = "Date Time" Or Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value = "String" Then
                            AnaSayfa.OskStart()
                            Exit Sub
                        End If
                        ' Only the first space-separated token is offered for editing, so a text
                        ' such as "12.5 bar" opens the pad with "12.5".
                        seld = Split(sender.Text, " ")
                        OnScreenKey.TextBox1.Text = seld(0)
                        If OnScreenKey.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            If IsNumeric(OnScreenKey.TextBox1.Text) Then

                                ' Non-numeric pad input is dropped; accepted input is written,
                                ' logged, and the box redisplays the stored tag value through
                                ' TextGetir.
                                val_gir(tag_row, OnScreenKey.TextBox1.Text, "")
                                RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), OnScreenKey.TextBox1.Text)
                                sender.Text = TextGetir(obje_row, tag_row)
                            End If

                        End If
                    End If
                    ColorReturn(sender, obje_row)
                End If

            End If

            If sender.name.ToString.StartsWith("Numeri") = True Then
                obje_row = obje_satır_bul(sender.name)
                tag_row = DataGridView1.Rows(obje_row).Cells(20).Value
                OnScreenKey.TextBox1.Text = sender.Value
                If OnScreenKey.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If IsNumeric(OnScreenKey.TextBox1.Text) Then
                        ' Pad input outside the control's Minimum to Maximum range is ignored,
                        ' e.g. 150 against Maximum 100 leaves Value unchanged.
                        If OnScreenKey.TextBox1.Text <= sender.Maximum And OnScreenKey.TextBox1.Text >= sender.Minimum Then
                            sender.Value = OnScreenKey.TextBox1.Text
                            val_gir(tag_row, sender.Value, "")
                        End If

                    End If
                End If
                ColorReturn(sender, obje_row)
            End If
        Else
            If sender.name.ToString.StartsWith("TextBo") = True Then
                ' The first click selects all text for overwriting; a second click on the same box
                ' leaves the caret where it was placed.
                If clik_sec = False Then
                    sender.SelectAll()
                    sender.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Column 30 (back colour) and column 29 (fore colour) name a Tag_Creator row whose column 3
    ''' value picks the style of column 1 when zero and of column 0 otherwise; -1 always uses column
    ''' 1. Example: a tag value of "5" gives column 0's colour.
    ''' </summary>
    Private Sub ColorReturn(ByVal Sender As Object, ByVal obje_row As Integer)

        ' Any error jumps to the label, which also runs on normal completion, so aktif_obje is
        ' cleared in every case and the next click counts as a first click.
        On Error GoTo hata
        Dim obje_number As Integer
        If DataGridView1.Rows(obje_row).Cells(30).Value <> -1 Then

            obje_number = DataGridView1.Rows(obje_row).Cells(30).Value
            If Val(Tag_Creator.DataGridView1.Rows(obje_number).Cells(3).Value) = 0 Then
                Sender.BackColor = DataGridView1.Item(1, obje_row).Style.BackColor

            Else
                Sender.BackColor = DataGridView1.Item(0, obje_row).Style.BackColor

            End If
        Else
            Sender.BackColor = DataGridView1.Item(1, obje_row).Style.BackColor
        End If

        If DataGridView1.Rows(obje_row).Cells(29).Value <> -1 Then
            obje_number = DataGridView1.Rows(obje_row).Cells(29).Value

            If Val(Tag_Creator.DataGridView1.Rows(obje_number).Cells(3).Value) = 0 Then
                Sender.ForeColor = DataGridView1.Item(1, obje_row).Style.ForeColor

            Else
                Sender.ForeColor = DataGridView1.Item(0, obje_row).Style.ForeColor

            End If
        Else
            Sender.ForeColor = DataGridView1.Item(1, obje_row).Style.ForeColor
        End If
hata:
        aktif_obje = ""

    End Sub

#Region "KeyDown Procedure"
    Private Sub obje_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim obje_row, tag_row As Integer
        If obje_yap_blok = True Then Exit Sub
        If sender.ReadOnly = True Then Exit Sub
        ' Escape abandons the edit: colours are restored and the text is reloaded from the tag
        ' without writing.
        If e.KeyCode = Keys.Escape Then
            obje_row = obje_satır_bul(sender.name)
            ColorReturn(sender, obje_row)
            If DataGridView1.Rows(obje_row).Cells(20).Value > -1 Then
                tag_row = DataGridView1.Rows(obje_row).Cells(20).Value
                sender.Text = TextGetir(obje_row, tag_row)
            End If
        Else
            sender.Backcolor = Color.AliceBlue
            sender.Forecolor = Color.Black

            aktif_obje = sender.name
            If e.KeyCode <> Keys.Return Then Exit Sub
            ' Return writes a text box's value as leaving it does, through obje_Validated (Mono's
            ' ContainerControl.Validate raises nothing); a NumericUpDown commits by validation.
            If TypeOf sender Is TextBox Then obje_Validated(sender, EventArgs.Empty) Else Me.Validate()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Runs when a control loses focus, or on Return; writes the entered value unless ValueBlok or
    ''' obje_yap_blok suppresses it.
    ''' </summary>
    Private Sub obje_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim obje_row, tag_row As Integer
        Dim seld(), seld2() As String
        Dim degisti As Boolean
        If ValueBlok = True Then
            ValueBlok = False
            Exit Sub
        End If
        If obje_yap_blok = True Then Exit Sub


        obje_row = obje_satır_bul(sender.name)
        tag_row = DataGridView1.Rows(obje_row).Cells(20).Value

        If tag_row <> -1 Then
            ' Boolean, String and Date Time tags skip the range clamp below and are checked only
            ' by text_num_value.
            If Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString = "Boolean" Or Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString = "String" Or Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString = "Date Time" Then
                text_num_value(sender) 'ok
                RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), sender.Text)
                Exit Sub
            End If
        End If


        ' Column 16 holds ';'-separated limits, field 2 the minimum and field 3 the maximum, with
        ' "NAN" disabling either; at least four fields are needed. Example: "a;b;0;100" with text
        ' "150 bar" becomes "100 bar".
        If DataGridView1.Rows(obje_row).Cells(16).Value <> "" Then

            seld = Split(DataGridView1.Rows(obje_row).Cells(16).Value, ";")
            seld2 = Split(sender.Text, " ")

            If seld(2).ToString.ToUpper <> "NAN" Then
                If Val(seld2(0)) < Val(seld(2)) Then
                    seld2(0) = seld(2)
                    degisti = True
                End If
            End If

            If seld(3).ToString.ToUpper <> "NAN" Then
                If Val(seld2(0)) > Val(seld(3)) Then
                    seld2(0) = seld(3)
                    degisti = True
                End If
            End If

            If degisti = True Then
                If seld2.Length > 1 Then
                    ' Only the second token is kept after the clamped number, so the unit suffix
                    ' survives the rewrite.
                    sender.Text = seld2(0) & " " & seld2(1)
                Else
                    sender.Text = seld2(0)
                End If
            End If

            text_num_value(sender) 'ok
            ' The logged value is the clamped number without its unit suffix.
            RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), seld2(0))
        Else
            text_num_value(sender) 'ok
            RuntimeScreen.UserEvent(Me.Text, sender.Name, ToolTip1.GetToolTip(sender), sender.Text)
        End If
    End Sub

    ''' <summary>
    ''' Writes the control's value to its tag through val_gir and rebuilds the display; any error
    ''' ends the method silently before ColorReturn runs.
    ''' </summary>
    Private Sub text_num_value(ByVal sender As Object)
        Dim obje_row, tag_row As Integer
        On Error GoTo hata
        If sender.ReadOnly = True Then Exit Sub
        obje_row = obje_satır_bul(sender.name)

        If DataGridView1.Rows(obje_row).Cells(20).Value = -1 Then Exit Sub
        tag_row = DataGridView1.Rows(obje_row).Cells(20).Value

        If sender.name.ToString.StartsWith("TextBo") Then
            If Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString = "Boolean" Or Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString = "String" Or Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value.ToString = "Date Time" Then
                ' integer_kontrol checks the text against the tag type; whether it passes or not,
                ' the box is reset to the tag's stored value in column 3, so rejected input simply
                ' disappears.
                If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value, sender.Text) = True Then
                    val_gir(tag_row, sender.Text, "")
                    sender.Text = Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value
                Else
                    sender.Text = Tag_Creator.DataGridView1.Rows(tag_row).Cells(3).Value
                End If
            Else
                Dim metin() As String
                metin = Split(sender.Text, " ")
                ' Numeric tags validate only the first token, then TextGetir rebuilds the display
                ' text from the tag.
                If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value, metin(0)) = True Then
                    val_gir(tag_row, metin(0), "")
                    sender.Text = TextGetir(obje_row, tag_row)
                Else
                    sender.Text = TextGetir(obje_row, tag_row)
                End If
            End If

        Else
            ' Controls that are not text boxes are written from their Value property.
            val_gir(tag_row, sender.Value, "")

        End If
        ColorReturn(sender, obje_row)
hata:
    End Sub

#Region "TS_object Events"
    ''' <summary>
    ''' Drop-down objects are looked up in TSDatagrid; String tags store the selected item text,
    ''' other types store the selected index. Nothing is written while refresh_blok is set.
    ''' </summary>
    Private Sub TS_obje_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If refresh_blok = True Then Exit Sub
        If obje_yap_blok = True Then Exit Sub
        On Error GoTo hata
        Dim obje_row, tag_row As Integer

        obje_row = TS_obje_satır_bul(sender.name)
        If TSDatagrid.Rows(obje_row).Cells(20).Value <> -1 Then
            tag_row = TSDatagrid.Rows(obje_row).Cells(20).Value

            If Tag_Creator.DataGridView1.Rows(tag_row).Cells(2).Value = "String" Then
                RuntimeScreen.UserEvent(Me.Text, sender.Name, sender.ToolTipText, sender.SelectedItem.ToString)
                ' For the last Tag_Creator row the method returns right after writing, so
                ' UpDownSelect is not called.
                If (tag_row = (Me.Tag_Creator.DataGridView1.RowCount - 1)) Then 'passszword kaydetme
                    val_gir(tag_row, sender.SelectedItem.ToString, "")

                    Exit Sub
                End If
                val_gir(tag_row, sender.SelectedItem.ToString, "")
            Else
                RuntimeScreen.UserEvent(Me.Text, sender.Name, sender.ToolTipText, sender.SelectedIndex)
                val_gir(tag_row, sender.SelectedIndex, "")

            End If

        End If
        ' Column 28 of the object's row is passed on to UpDownSelect.
        UpDownSelect(sender, TSDatagrid.Rows(obje_row).Cells(28).Value, False)
        Exit Sub
' Errors are shown to the operator in a message box rather than ignored.
hata:
        MsgBox(Err.Description)
    End Sub
#End Region

End Class
