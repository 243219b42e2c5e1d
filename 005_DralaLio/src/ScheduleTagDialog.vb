''' <summary>
''' A dialog for editing a schedule condition held in ComStr as three fields joined by Chr(2): a
''' kind, a value or target tag name, and a comparison index from 0 to 5 taken from RadioButton3 to
''' RadioButton8. The kind is "Con" for a constant value and "Tag" for a target tag. The caller
''' fills ComStr before showing the form, and Load splits it to restore the controls. OK checks the
''' entries against Tag_Creator's tag table and standard tags, rebuilds ComStr and closes with
''' DialogResult.OK. Cancel closes and leaves ComStr as it was.
''' </summary>
Public Class ScheduleTagDialog
    Friend ComStr As String
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim t As Integer
        ' A "NotSet" source forces constant mode, so no target tag is checked.
        If ComboBox2.Text = "NotSet" Then RadioButton1.Checked = True
        If RadioButton1.Checked = True Then
            ' The source name is looked up in the table tag names first, then in the standard
            ' tags, and t indexes whichever array matched.
            t = Array.IndexOf(Tag_Creator.TagTableTagName, ComboBox2.Text)
            If t = -1 Then
                t = Array.IndexOf(Tag_Creator.standarttag, ComboBox2.Text)
                If t = -1 Then
                    MsgBox(ComboBox2.Text & " Source Tag cannot found!")
                    Exit Sub
                Else
                    ' For a standard tag, the type passed to integer_kontrol is StandartTagTip at
                    ' the same index as the name in standarttag.
                    If Tag_Creator.integer_kontrol(Tag_Creator.StandartTagTip(t), TextBox2.Text) = False Then
                        MsgBox("Invalid value!")
                        Exit Sub
                    End If
                End If
            Else
                ' For a table tag, the type comes from column 2 of the grid row at index t, so
                ' TagTableTagName must list tags in the same order as the DataGridView1 rows.
                If Tag_Creator.integer_kontrol(CStr(Tag_Creator.DataGridView1.Rows(t).Cells(2).Value), TextBox2.Text) = False Then
                    MsgBox("Invalid value!")
                    Exit Sub
                End If
            End If
            ' The text box is overwritten with Tag_Creator.Ret_Sayi, so ComStr stores that value
            ' rather than the raw entry.
            TextBox2.Text = Tag_Creator.Ret_Sayi
            ' From here t holds the comparison index instead of the tag index; Load checks
            ' RadioButton4 by default, which gives 1.
            If RadioButton3.Checked = True Then t = 0
            If RadioButton4.Checked = True Then t = 1
            If RadioButton5.Checked = True Then t = 2
            If RadioButton6.Checked = True Then t = 3
            If RadioButton7.Checked = True Then t = 4
            If RadioButton8.Checked = True Then t = 5
            ' For example, the value 25 with RadioButton5 checked gives "Con" & Chr(2) & "25" &
            ' Chr(2) & "2".
            ComStr = "Con" & Chr(2) & TextBox2.Text & Chr(2) & t
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                MsgBox("Source and Target Tag is same!")
                Exit Sub
            End If
            ' The source only has to exist; its index is overwritten by the target lookup, and
            ' only the target name goes into ComStr.
            t = Array.IndexOf(Tag_Creator.TagTableTagName, ComboBox2.Text)
            If t = -1 Then
                t = Array.IndexOf(Tag_Creator.standarttag, ComboBox2.Text)
                If t = -1 Then
                    MsgBox(ComboBox2.Text & " Source Tag cannot found!")
                    Exit Sub
                End If
            End If
            t = Array.IndexOf(Tag_Creator.TagTableTagName, ComboBox1.Text)
            If t = -1 Then
                t = Array.IndexOf(Tag_Creator.standarttag, ComboBox1.Text)
                If t = -1 Then
                    MsgBox(ComboBox1.Text & " Target Tag cannot found!")
                    Exit Sub
                End If
            End If
            If RadioButton3.Checked = True Then t = 0
            If RadioButton4.Checked = True Then t = 1
            If RadioButton5.Checked = True Then t = 2
            If RadioButton6.Checked = True Then t = 3
            If RadioButton7.Checked = True Then t = 4
            If RadioButton8.Checked = True Then t = 5
            ' For example, target "NowTime" with RadioButton3 checked gives "Tag" & Chr(2) &
            ' "NowTime" & Chr(2) & "0".
            ComStr = "Tag" & Chr(2) & ComboBox1.Text & Chr(2) & t
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only one input is active at a time: the constant value in constant mode, the target tag
    ''' otherwise.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TextBox2.Enabled = True
            ComboBox1.Enabled = False
        Else
            TextBox2.Enabled = False
            ComboBox1.Enabled = True
        End If
    End Sub
    Private Sub ScheduleTagDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim compS, compT As String
        ComboBox2.Items.Clear()
        ComboBox1.Items.Clear()
        ' Fixed system tag names come before the table tags in the target list; the source list
        ' gets only "NotSet" and the table tags.
        ComboBox1.Items.Add("PasswordTag")
        ComboBox1.Items.Add("PasswordLevel1")
        ComboBox1.Items.Add("PasswordLevel2")
        ComboBox1.Items.Add("PasswordLevel3")
        ComboBox1.Items.Add("PasswordLevel4")
        ComboBox1.Items.Add("PasswordLevel5")
        ComboBox1.Items.Add("PasswordLevel6")
        ComboBox1.Items.Add("PasswordLevel7")
        ComboBox1.Items.Add("PasswordLevel8")
        ComboBox1.Items.Add("PasswordLevel9")
        ComboBox1.Items.Add("PasswordLevel10")
        ComboBox1.Items.Add("UserName")
        ComboBox1.Items.Add("Now")
        ComboBox1.Items.Add("NowDate")
        ComboBox1.Items.Add("NowTime")
        ComboBox1.Items.Add("Alarm")
        ComboBox1.Items.Add("PlcConnectionFault")
        ComboBox1.Items.Add("SmsOrEmailFault")
        ComboBox1.Items.Add("ServerConnectionFault")
        ComboBox1.Items.Add("ScreenName")
        ' The copy is sized from the grid row count, so TagTableTagName must not be longer than
        ' RowCount; with zero rows the array is empty and sorting is skipped.
        Dim newArry(Tag_Creator.DataGridView1.RowCount - 1) As String
        System.Array.Copy(Tag_Creator.TagTableTagName, newArry, Tag_Creator.TagTableTagName.Length)
        If newArry.Length > 0 Then System.Array.Sort(newArry)
        ComboBox1.Items.AddRange(newArry)
        ComboBox2.Items.Add("NotSet")
        ComboBox2.Items.AddRange(newArry)
        ComboBox2.SelectedItem = ComboBox2.Text
        ' These are the defaults: comparison 1, constant mode, value 0. They stay in place unless
        ' ComStr splits into exactly three fields.
        RadioButton4.Checked = True
        RadioButton1.Checked = True
        TextBox2.Text = 0
        Dim lines() As String = Split(ComStr, Chr(2))
        If lines.Length = 3 Then
            ComboBox1.Text = ""
            TextBox2.Text = ""
            ' Any first field other than "Con" is treated as tag mode, and a comparison field
            ' outside 0 to 5 leaves RadioButton4 checked.
            If lines(0) = "Con" Then
                RadioButton1.Checked = True
                TextBox2.Text = lines(1)
                compT = lines(2)
                If compT = CStr(0) Then
                    RadioButton3.Checked = True
                ElseIf compT = CStr(1) Then
                    RadioButton4.Checked = True
                ElseIf compT = CStr(2) Then
                    RadioButton5.Checked = True
                ElseIf compT = CStr(3) Then
                    RadioButton6.Checked = True
                ElseIf compT = CStr(4) Then
                    RadioButton7.Checked = True
                ElseIf compT = CStr(5) Then
                    RadioButton8.Checked = True
                End If
            Else
                RadioButton2.Checked = True
                ComboBox1.SelectedItem = lines(1)
                compS = lines(2)
                If compS = CStr(0) Then
                    RadioButton3.Checked = True
                ElseIf compS = CStr(1) Then
                    RadioButton4.Checked = True
                ElseIf compS = CStr(2) Then
                    RadioButton5.Checked = True
                ElseIf compS = CStr(3) Then
                    RadioButton6.Checked = True
                ElseIf compS = CStr(4) Then
                    RadioButton7.Checked = True
                ElseIf compS = CStr(5) Then
                    RadioButton8.Checked = True
                End If
            End If

        End If
    End Sub

End Class
