' Runs a runtime screen form whose refresh reads this screen's settings from a row of the main
' page's grid, then walks its own object grid and updates each object according to its name
' prefix. Only the first refresh applies the timer interval, background image, symbol visibility
' and web-page layout, guarded by ilk_acilis. The helpers share the row index obje_satır and the
' object obje chosen by obje_sec, so obje_satır is set before each helper is called. refresh_blok
' stays True while a refresh is running and is set back to False before refresh_sub returns.
Partial Public Class RuntimeScreen_Client
    Inherits Form

    ''' <summary>
    ''' Time of the last refresh that got past the time check; only its Second and Minute are
    ''' compared.
    ''' </summary>
    Dim old_time As DateTime
    ''' <summary>
    ''' Row index of this screen in AnaSayfa.DataGridView1, from which the interval, background
    ''' image and script are read.
    ''' </summary>
    Friend screen_satır_no As Integer
    ''' <summary>
    ''' Used minus 9 as the index into RuntimeScreen.RemoteScreen_Arr.
    ''' </summary>
    Dim me_remote_screen_no As Integer
    Dim refresh_blok As Boolean
    Dim ScreenObjectList As ArrayList
    Dim SymbolObjeList As ArrayList
    ''' <summary>
    ''' Parallel to SymbolObjeList: entry i holds the visibility applied to symbol i on the first
    ''' refresh.
    ''' </summary>
    Dim SymbolVisibleList As ArrayList
    Dim WebVisibleObject As ArrayList

    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Reads properties of the ActiveX object in row obje_satır and writes each value to its mapped
    ''' tag through val_gir; any error is shown in a message box.
    ''' </summary>
    Private Sub ActiveXPropertyVal()
        On Error GoTo hata
        If Me.DataGridView1.Rows(obje_satır).Cells(0).Value.ToString.StartsWith("Active") = True Then
            If Me.DataGridView1.Rows(obje_satır).Cells(16).Value <> "" Then
                If obje_sec(Me.DataGridView1.Rows(obje_satır).Cells(0).Value) Then
                    Dim property_list_row() As String
                    Dim k As Integer
                    ' Cell 16 holds Chr(2)-separated entries of the form
                    ' "Object.Property,.../Direction/TagName".
                    property_list_row = Split(Me.DataGridView1.Rows(obje_satır).Cells(16).Value, Chr(2))
                    Dim property_list_tag_row As New ArrayList
                    Dim property_list_val As New ArrayList
                    ' The piece after the last Chr(2) is never processed, so the loop stops at
                    ' Length - 2.
                    For k = 0 To property_list_row.Length - 2 ' ">=" İşareti olduğundan dolayı  - 2 denilmesi  gerekir yoksa toplamak yapmaz
                        Dim row_to_split() As String = Split(property_list_row(k), "/")
                        ' Only entries whose direction starts with "Read" are copied from the
                        ' object to a tag; entries whose tag name is not in TagTableTagName are
                        ' skipped.
                        If row_to_split(1).StartsWith("Read") = True Then
                            Dim tag_name_row As Integer
                            tag_name_row = Array.IndexOf(Tag_Creator.TagTableTagName, row_to_split(2))
                            If tag_name_row > -1 Then
                                ' For "TextBox1.Visible,Write2" the comma split keeps
                                ' "TextBox1.Visible" and the dot split makes index 1 "Visible",
                                ' the property read by reflection.
                                Dim property_tag_name() As String = Split(row_to_split(0), ",") ' TextBox1.Visible , Write2
                                property_tag_name = Split(property_tag_name(0), ".") ' TextBox1    Visible,Write2
                                If obje.GetType.GetProperty(property_tag_name(1)).CanRead = True Then
                                    Dim val As Object = obje.GetType.GetProperty(property_tag_name(1)).GetValue(obje, Nothing)
                                    Dim val_ As String
                                    If val IsNot Nothing Then
                                        ' Booleans are written as "1" or "0"; a property value of
                                        ' Nothing writes nothing.
                                        If val.GetType.ToString = "System.Boolean" Then
                                            If val Then
                                                val_ = "1"
                                            Else
                                                val_ = "0"
                                            End If
                                        Else
                                            val_ = val.ToString
                                        End If
                                        property_list_tag_row.Add(tag_name_row)
                                        property_list_val.Add(val_)
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' Tag rows and values are collected first and written in the same order once
                    ' every entry has been read.
                    For k = 0 To property_list_tag_row.Count - 1
                        val_gir(CInt(property_list_tag_row.Item(k)), CStr(property_list_val.Item(k)), "")
                    Next
                End If
            End If
        End If
        Exit Sub
hata:
        MsgBox(Err.Description)
    End Sub

    Friend Sub refresh_sub()
        ' Errors in the first-refresh setup are skipped line by line rather than stopping the
        ' refresh.
        On Error Resume Next
        Dim i As Integer
        Dim ctrl As Object
        Dim ekran_obje As Object
        If ilk_acilis = False Then ' ilk açılışta oluyor.
            ' Cell 14 gives the timer interval in milliseconds and cell 7 gives an image file
            ' path; an empty path clears the background.
            Me.RefreshTimer.Interval = CInt(Me.AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(14).Value)
            If Me.AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(7).Value <> "" Then
                Me.Panelim.BackgroundImage = Image.FromFile(Me.AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(7).Value)
            Else
                Me.Panelim.BackgroundImage = Nothing
            End If
            For i = 0 To Me.SymbolObjeList.Count - 1
                If Me.SymbolVisibleList(i) = True Then
                    Me.SymbolObjeList(i).Visible = True
                Else
                    Me.SymbolObjeList(i).Visible = False
                End If
            Next i
            ' On a web screen, controls in WebVisibleObject are hidden and every object not named
            ' "Draw..." is sent behind the shapes.
            If Me.Tag = "Web" Then ' Web sayfasını açıyorsa
                For Each ctrl In Me.WebVisibleObject ' Web sayfasında görünen bütün tüm objeleri görünmez hale getiriyor.
                    ctrl.Visible = False ' Web sayfadaki bütün objeleri önceki konumlarına getirmek için yapılıyor.
                Next
                For Each ekran_obje In Me.ScreenObjectList
                    If ekran_obje.name.ToString.StartsWith("Draw") = False Then ' Eğer obje bir şekli yani çizgi çember kutu vs gibi şey değilse direk obje demektir.
                        ekran_obje.SendToBack()
                        ' arkaya atıyoruz ,SymbolFactory objeleri zoomda büyütülürken donmalara neden oluyordu
                    End If
                Next
            End If
            If RuntimeScreen.RemoteScreen_Arr(me_remote_screen_no - 9).Tag = "Web" Then
                make_html()
            End If
            ilk_acilis = True
        End If
        On Error GoTo hata
        ' Set True for the rest of the refresh; every return path below sets it back to False.
        refresh_blok = True
        ' The cell 12 script runs on every call, before the time check.
        If Me.AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(12).Value <> "NotSet" Then
            script_run(Me.AnaSayfa.DataGridView1.Rows(screen_satır_no).Cells(12).Value)
        End If
        ' Object refresh is skipped when the second matches but the minute differs: old 10:05:30
        ' and now 10:06:30 returns early, while now 10:05:31 proceeds and stores the new time.
        If DateAndTime.Now.Second = old_time.Second And DateAndTime.Now.Minute <> old_time.Minute Then
            refresh_blok = False
            Exit Sub
        Else
            old_time = DateAndTime.Now
        End If
        For i = 0 To DataGridView1.RowCount - 1
            ' Re-armed on each row so that one failing object reports its error and the loop moves
            ' on to the next row.
            On Error GoTo hata_
            If Me.DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("Active") = True Then
                obje_satır = i
                ActiveXPropertyVal()
            End If
            If Me.DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("AlarmV") = True Then
                If obje_sec(Me.DataGridView1.Rows(i).Cells(0).Value) = False Then
                    Continue For ' obje yoksa iptal
                End If
                obje_satır = i
                ' Alarm objects are given the current password level and account name before
                ' refreshing, and only visible ones refresh.
                If obje.password_level <> Me.AnaSayfa.password Then obje.password_level = Me.AnaSayfa.password
                obje.UserName = Me.AnaSayfa.account_name
                If obje.Visible Then obje.RefreshFromScada()
            End If
            If Me.DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("Recipe") = True Then
                If obje_sec(Me.DataGridView1.Rows(i).Cells(0).Value) = False Then
                    Continue For ' obje yoksa iptal
                End If
                obje_satır = i
                If obje.Visible Then recipe_value_yaz()
            End If
            If Me.DataGridView1.Rows(i).Cells(0).Value.ToString.StartsWith("Chart_") = True Then
                If obje_sec(Me.DataGridView1.Rows(i).Cells(0).Value) = False Then
                    Continue For ' obje yoksa iptal
                End If
                obje_satır = i
                If obje.Visible Then grafik_yenile()
            End If
            ' Skips the handler block on a normal pass.
            Continue For
hata_:
            MessageBox.Show(Err.Description, obje.name)
            ' Clears the active error so the handler can catch an error again on the next row.
            On Error GoTo -1
        Next i
        On Error GoTo hata
        ' Status labels copy visibility and text from RuntimeScreen so that this screen shows the
        ' same status.
        ToolStripStatusLabel1.Visible = Me.RuntimeScreen.ToolStripStatusLabel1.Visible
        ToolStripStatusLabel2.Visible = Me.RuntimeScreen.ToolStripStatusLabel2.Visible
        ToolStripStatusLabel3.Visible = Me.RuntimeScreen.ToolStripStatusLabel3.Visible
        ToolStripStatusLabel6.Visible = Me.RuntimeScreen.ToolStripStatusLabel6.Visible
        Me.ToolStripStatusLabel7.Text = Me.RuntimeScreen.ToolStripStatusLabel7.Text
        Me.ToolStripStatusLabel7.BackColor = Me.RuntimeScreen.ToolStripStatusLabel7.BackColor
        Me.ToolStripStatusLabel3.Text = Me.RuntimeScreen.ToolStripStatusLabel3.Text
        GoTo bitis
hata:
        MsgBox(Err.Description)
bitis:
        ' Reached on success and after the hata message, so the flag is cleared in both cases.
        refresh_blok = False
    End Sub

End Class
