' Lets the user edit the rows of a function grid by double-clicking a cell. Column 0 names the
' method kind, and columns 1 and 2 hold its settings. Each kind opens a shared dialog instance
' that is refilled from this form's combo boxes or other forms' lists, then pre-selected from the
' row before it is shown. On OK the row is rewritten in the text format the next double-click
' parses back, or removed if "NotSet" was chosen. ConstantTextCheck checks constants against the
' trigger tag's type held by Tag_Creator.
Partial Public Class Fonsiyon
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        ' Header cells report RowIndex -1; leaving here keeps Rows(-1) from being read.
        If e.RowIndex = -1 Then Exit Sub
        ' The kind is kept as Object, so the string comparisons below are late-bound; an "ActiveX
        ' Method" row matches no action and the double-click does nothing.
        Dim secilen_method As Object = DataGridView1.Rows(e.RowIndex).Cells(0).Value

        If secilen_method = "ActiveX Method" Then
        ElseIf secilen_method = "E-mail" Or secilen_method = "Sms" Then
            ' Any column except the kind column opens the dialog for E-mail and Sms rows.
            If e.ColumnIndex >= 1 Then

                ' The array is sized Count - 1 because VB bounds are inclusive. Setting
                ' SelectedIndex to 0 below needs at least one item in the list.
                Dim kopyala(Me.SmsTagSeçInput.Items.Count - 1) As String
                Me.SmsTagSeçInput.Items.CopyTo(kopyala, 0)
                SmsMailDialog.SmsTagSeçInput.Items.Clear()
                SmsMailDialog.SmsTagSeçInput.Items.AddRange(kopyala)
                SmsMailDialog.SmsTagSeçInput.SelectedIndex = 0

                If DataGridView1.Rows(e.RowIndex).Cells(0).Value = "Sms" Then

                    SmsMailDialog.Text = "Sms Dialog"
                    SmsMailDialog.Label3.Text = "Sms List"

                    SmsMailDialog.SmsSeç.Items.Clear()
                    SmsMailDialog.SmsSeç.Items.Add("NotSet")
                    ' "NotSet" is added first so it sits at index 0 ahead of the entries copied
                    ' from ControlPanel; choosing it means the row is removed.
                    For i As Integer = 0 To ControlPanel.ComboBox14.Items.Count - 1
                        SmsMailDialog.SmsSeç.Items.Add(ControlPanel.ComboBox14.Items(i).ToString)
                    Next

                Else

                    SmsMailDialog.Text = "E-mail Dialog"
                    SmsMailDialog.Label3.Text = "Mail List"
                    SmsMailDialog.SmsSeç.Items.Clear()
                    SmsMailDialog.SmsSeç.Items.Add("NotSet")
                    For i As Integer = 0 To ControlPanel.ComboBox15.Items.Count - 1
                        SmsMailDialog.SmsSeç.Items.Add(ControlPanel.ComboBox15.Items(i).ToString)
                    Next

                End If

                Dim sms_mail() As String
                ' Column 2 has the form "name:number", e.g. "Group1:0" splits to {"Group1","0"},
                ' and only the name part is used to pre-select.
                sms_mail = Split(DataGridView1.Rows(e.RowIndex).Cells(2).Value, ":")
                SmsMailDialog.SmsSeç.SelectedItem = sms_mail(0)

                SmsMailDialog.SmsList.Text = DataGridView1.Rows(e.RowIndex).Cells(1).Value

                ' Only OK applies changes; any other result leaves the row as it was.
                If SmsMailDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    ' Unlike the tag branches, removal here happens without a confirmation prompt.
                    If SmsMailDialog.SmsSeç.Text = "NotSet" Then
                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = SmsMailDialog.SmsList.Text
                        ' The suffix is rebuilt as ":0", so any earlier number after the colon is
                        ' replaced.
                        DataGridView1.Rows(e.RowIndex).Cells(2).Value = SmsMailDialog.SmsSeç.Text & ":0"

                    End If
                End If
            End If
        ElseIf secilen_method = "Sound" Then

            ' Sound rows have one setting, the wave name in column 1.
            If e.ColumnIndex = 1 Then

                SoundDialog.ComboBox3.Items.Clear()

                SoundDialog.ComboBox3.Items.Add("NotSet")

                ' The choices are AnaSayfa.WaveList, listed after "NotSet" so the same removal
                ' rule applies.
                For i As Integer = 0 To AnaSayfa.WaveList.Length - 1
                    SoundDialog.ComboBox3.Items.Add(AnaSayfa.WaveList(i))
                Next

                SoundDialog.ComboBox3.SelectedItem = DataGridView1.Rows(e.RowIndex).Cells(1).Value

                If SoundDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If SoundDialog.ComboBox3.Text = "NotSet" Then
                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = SoundDialog.ComboBox3.Text
                    End If

                End If

            End If

        ElseIf secilen_method = "ConsToTag" Then

            ' For ConsToTag, column 2 is the target tag and column 1 the constant written to it.
            If e.ColumnIndex = 2 Then

                Dim kopyala(Me.ConstantTagSeç.Items.Count - 1) As String
                Me.ConstantTagSeç.Items.CopyTo(kopyala, 0)
                TagDialog.ComboBox1.Items.Clear()

                TagDialog.ComboBox1.Items.AddRange(kopyala)
                TagDialog.ComboBox1.SelectedItem = DataGridView1.Rows(e.RowIndex).Cells(2).Value

                If TagDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    If TagDialog.ComboBox1.Text = "NotSet" Then

                        ' Answering anything but Yes exits with the row unchanged, even though the
                        ' dialog returned OK.
                        If MsgBox("Are you sure? This function will be deleted", vbYesNo) <> MsgBoxResult.Yes Then Exit Sub

                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                        Exit Sub
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells(2).Value = TagDialog.ComboBox1.Text
                        ' After the tag changes, the existing constant is rechecked against the
                        ' new tag's type so column 1 stays consistent with column 2.
                        Dim constant As String = DataGridView1.Rows(e.RowIndex).Cells(1).Value
                        constant = ConstantTextCheck(DataGridView1.Rows(e.RowIndex).Cells(2).Value, constant)
                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = constant

                    End If
                End If

            ElseIf e.ColumnIndex = 1 Then


                ' The box opens offset up and left of the mouse. InputBox gives an empty string on
                ' Cancel, and that value is still passed to ConstantTextCheck and written back.
                Dim constant As String = InputBox("Please set constant value.", "Constant Value", DataGridView1.Rows(e.RowIndex).Cells(1).Value, MousePosition.X - 180, MousePosition.Y - 150)
                constant = ConstantTextCheck(DataGridView1.Rows(e.RowIndex).Cells(2).Value, constant)
                DataGridView1.Rows(e.RowIndex).Cells(1).Value = constant


            End If


        ElseIf secilen_method = "TagToTag" Then


            ' TagToTag uses two lists: column 1 picks from TagTagSeçInput and column 2 from
            ' TagTagSeçOutput.
            If e.ColumnIndex = 1 Then
                Dim kopyala(Me.TagTagSeçInput.Items.Count - 1) As String
                Me.TagTagSeçInput.Items.CopyTo(kopyala, 0)
                TagDialog.ComboBox1.Items.Clear()

                TagDialog.ComboBox1.Items.AddRange(kopyala)
                TagDialog.ComboBox1.SelectedItem = DataGridView1.Rows(e.RowIndex).Cells(1).Value

                If TagDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If TagDialog.ComboBox1.Text = "NotSet" Then
                        If MsgBox("Are you sure? This function will be deleted", vbYesNo) <> MsgBoxResult.Yes Then Exit Sub

                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                        Exit Sub
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = TagDialog.ComboBox1.Text

                    End If
                End If
            ElseIf e.ColumnIndex = 2 Then

                Dim kopyala(Me.TagTagSeçOutput.Items.Count - 1) As String
                Me.TagTagSeçOutput.Items.CopyTo(kopyala, 0)

                TagDialog.ComboBox1.Items.Clear()
                TagDialog.ComboBox1.Items.AddRange(kopyala)
                TagDialog.ComboBox1.SelectedItem = DataGridView1.Rows(e.RowIndex).Cells(2).Value

                If TagDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    If TagDialog.ComboBox1.Text = "NotSet" Then

                        If MsgBox("Are you sure? This function will be deleted", vbYesNo) <> MsgBoxResult.Yes Then Exit Sub

                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                        Exit Sub
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells(2).Value = TagDialog.ComboBox1.Text

                    End If
                End If

            End If

        ElseIf secilen_method = "Script" Or secilen_method = "CreateReport" Or secilen_method = "PrintDocument" Then

            ' The three kinds share QuickReplaceDialog; Tip passes the kind so the dialog can
            ' adapt, and the chosen value comes back through Result.
            If e.ColumnIndex = 1 Then

                QuickReplaceDialog.OldValue = DataGridView1.Rows(e.RowIndex).Cells(1).Value
                QuickReplaceDialog.Tip = DataGridView1.Rows(e.RowIndex).Cells(0).Value


                If QuickReplaceDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    If QuickReplaceDialog.Result = "NotSet" Then
                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = QuickReplaceDialog.Result
                    End If
                End If
            End If
        ElseIf secilen_method = "PrintScreen" Then

            If e.ColumnIndex >= 1 Then


                PrintScreenDialog.PrintScreenDoldur(True)
                PrintScreenDialog.ComboBox2.SelectedItem = DataGridView1.Rows(e.RowIndex).Cells(1).Value
                ' Column 2 has three parts separated by backslashes, e.g. "A\2\Landscape" gives
                ' {"A","2","Landscape"}. The code indexes all three parts, and the middle part is
                ' converted implicitly to the NumericUpDown value.
                Dim secilen() As String = Split(DataGridView1.Rows(e.RowIndex).Cells(2).Value, "\")
                PrintScreenDialog.ComboBox1.SelectedItem = secilen(0)
                PrintScreenDialog.NumericUpDown1.Value = secilen(1)

                ' Any third part other than "Portrait" selects RadioButton2.
                If secilen(2) = "Portrait" Then PrintScreenDialog.RadioButton1.Checked = True Else PrintScreenDialog.RadioButton2.Checked = True


                If PrintScreenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If PrintScreenDialog.ComboBox2.SelectedItem = "NotSet" Then
                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))

                    Else

                        Dim Result As String


                        ' The result is rebuilt in the same three-part backslash format that the
                        ' split above reads.
                        Result = PrintScreenDialog.ComboBox1.SelectedItem & "\" & PrintScreenDialog.NumericUpDown1.Value & "\"

                        If PrintScreenDialog.RadioButton1.Checked = True Then Result = Result & "Portrait" Else Result = Result & "Landscape"


                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = PrintScreenDialog.ComboBox2.Text
                        DataGridView1.Rows(e.RowIndex).Cells(2).Value = Result

                    End If
                End If


            End If

        ElseIf secilen_method = "OpenScreen" Then

            If e.ColumnIndex >= 1 Then


                ' OpenScreen passes both columns to the dialog, since column 2 holds the window
                ' mode as well as column 1 the screen.
                QuickReplaceDialog.OldValue = DataGridView1.Rows(e.RowIndex).Cells(1).Value
                QuickReplaceDialog.OldValue2 = DataGridView1.Rows(e.RowIndex).Cells(2).Value
                QuickReplaceDialog.Tip = DataGridView1.Rows(e.RowIndex).Cells(0).Value
                If QuickReplaceDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then


                    If QuickReplaceDialog.Result = "NotSet" Then
                        DataGridView1.Rows.Remove(DataGridView1.Rows(e.RowIndex))
                        Exit Sub
                    Else
                        ' "Existing" is the default mode kept for Exit Screen, Previous Screen and
                        ' ShutDown, which skip the uniqueness check below.
                        Dim Result As String = "Existing"
                        Dim existing_check As Boolean = False

                        ' Login forces the existing-window check. Any other result is treated as a
                        ' screen name, and ScreenMethod then asks how to open it.
                        If QuickReplaceDialog.Result = "Login" Then
                            existing_check = True
                        ElseIf QuickReplaceDialog.Result = "Exit Screen" Then
                        ElseIf QuickReplaceDialog.Result = "Previous Screen" Then
                        ElseIf QuickReplaceDialog.Result = "ShutDown" Then
                        Else

                            ' Abort leaves the row untouched. Yes picks "Dialog" or "NewWindow"
                            ' from CheckBox1, and No asks for the existing window, which needs the
                            ' check.
                            Select Case ScreenMethod.ShowDialog()
                                Case Windows.Forms.DialogResult.Abort
                                    Exit Sub
                                Case Windows.Forms.DialogResult.Yes
                                    If ScreenMethod.CheckBox1.Checked = True Then
                                        Result = "Dialog"
                                    Else
                                        Result = "NewWindow"
                                    End If
                                Case Windows.Forms.DialogResult.No
                                    existing_check = True

                            End Select
                        End If

                        ' Every other OpenScreen row is scanned; if one already has a column 2
                        ' starting with "Existing", the edit is refused and nothing is written.
                        If existing_check Then
                            For i As Integer = 0 To DataGridView1.RowCount - 1
                                If i <> e.RowIndex Then
                                    If DataGridView1.Rows(i).Cells(0).Value.ToString.EndsWith("OpenScreen") Then
                                        If DataGridView1.Rows(i).Cells(2).Value.ToString.StartsWith("Existing") Then
                                            MsgBox("Only one 'Open Screen In Existing Window' function possible!")
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                            Result = "Existing"
                        End If
                        ' Column 1 gets the dialog result and column 2 the mode worked out above.
                        DataGridView1.Rows(e.RowIndex).Cells(1).Value = QuickReplaceDialog.Result
                        DataGridView1.Rows(e.RowIndex).Cells(2).Value = Result

                    End If
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Returns Object, since no type is declared. The trigger tag is looked up first among
    ''' Tag_Creator.TagTableTagName, then among Tag_Creator.standarttag. An unknown tag or a failed
    ''' check gives 0, and a passing check gives Tag_Creator.Ret_Sayi.
    ''' </summary>
    Function ConstantTextCheck(ByVal TriggerTageName As String, ByVal ConsStr As String)
        ' Any runtime error here is swallowed, and execution goes on at the next statement instead
        ' of reaching the caller.
        On Error Resume Next

        ' Array.IndexOf returns -1 when the name is absent, which moves the search on to the
        ' standard tags.
        Dim Index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, TriggerTageName)

        If Index = -1 Then
            Index = Array.IndexOf(Tag_Creator.standarttag, TriggerTageName)

            If Index = -1 Then
                Return 0
            End If

            ' For standard tags the type comes from StandartTagTip at the same index as the name
            ' in standarttag.
            If Tag_Creator.integer_kontrol(Tag_Creator.StandartTagTip(Index), ConsStr) = False Then

                Return 0
            Else
                Return Tag_Creator.Ret_Sayi
            End If
        Else

            ' The index in TagTableTagName is used as a row of Tag_Creator.DataGridView1, whose
            ' column 2 gives the type, so the two must stay in the same order.
            If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(Index).Cells(2).Value, ConsStr) = False Then

                Return 0
            Else
                Return Tag_Creator.Ret_Sayi
            End If
        End If

        ' Every branch above returns, so this line is reached only when an error resumes execution
        ' past those Return statements.
        Return ConsStr
    End Function
End Class
