''' <summary>
''' Lets the user pick, import, play or record a sound, keeping each as a .sfl file in
''' AnaSayfa.project_folder and appending its name to both ComboBox3 and AnaSayfa.WaveList. Playback
''' and recording use the Windows MCI string interface. Playback opens the file under the alias
''' "movie" and requests a notify message, which WndProc catches to re-enable the buttons and close
''' the device. Recording opens the alias "capture", sets SesKayıt and starts Timer1; the first
''' tick, or a click on Button15, saves the capture under the name typed in ComboBox3. While either
''' is running, Button13, Button14 and Button16 stay disabled.
''' </summary>
Public Class SoundDialog

    ''' <summary>
    ''' A nonzero return is an MCI error code; the return string is a caller-supplied buffer whose
    ''' size is given in uReturnLength.
    ''' </summary>
    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
    ' Flags for the mciSendString function. 
    Const MM_MCINOTIFY As Integer = &H3B9 ' = 953 
    ''' <summary>
    ''' WndProc compares the notify message's WParam against these; only success has handling.
    ''' </summary>
    Const MCI_NOTIFY_SUCCESS As Integer = &H1 ' = 1 
    Const MCI_NOTIFY_SUPERSEDED As Integer = &H2 ' = 2 
    Const MCI_NOTIFY_ABORTED As Integer = &H4 ' = 4 
    Const MCI_NOTIFY_FAILURE As Integer = &H8 ' = 8 

    ''' <summary>
    ''' True from a successful "record capture" until Button15_Click saves or abandons it, and
    ''' decides whether Button15 saves a capture or only closes playback.
    ''' </summary>
    Private SesKayıt As Boolean

    ''' <summary>
    ''' Accepts only a name already in the list; "NotSet" must be confirmed first and must still be
    ''' in the list.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim tmp_ind As Integer

        If ComboBox3.Text = "" Then
            MsgBox("Sound file not select!")
            Exit Sub
        End If
        If ComboBox3.Text = "NotSet" Then
            If MsgBox("Are you sure? This function will be deleted", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        For tmp_ind = 0 To ComboBox3.Items.Count - 1
            If ComboBox3.Items(tmp_ind) = ComboBox3.Text Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
                Exit Sub
            End If
        Next
        MsgBox("Sound name invalid!")

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim soundName As String
        Dim i As Integer
        Dim tmp_str() As String
        On Error GoTo hata

        Dim openDialog = New OpenFileDialog
        If openDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmp_str = Split(openDialog.FileName, "\")
            soundName = tmp_str(tmp_str.Length - 1)
            ' Trims the last four characters as the extension, e.g. "C:\snd\beep.wav" splits to
            ' "beep.wav" and becomes "beep"; a name shorter than four characters makes Mid fail
            ' and jumps to hata.
            soundName = Mid(soundName, 1, soundName.Length - 4)
            For i = 0 To ComboBox3.Items.Count - 1
                ' Case is ignored, so "Beep" is rejected when "beep" is listed.
                If String.Equals(CStr(ComboBox3.Items.Item(i)), soundName, StringComparison.OrdinalIgnoreCase) Then
                    MsgBox("This sound file already exists!")
                    Exit Sub
                End If
            Next

            FileCopy(openDialog.FileName, AnaSayfa.project_folder & "\" & soundName & ".sfl")
            ComboBox3.Items.Add(soundName)
            ComboBox3.SelectedItem = soundName
            ' Grows the array by one and keeps its contents; with length 3 the new name lands at
            ' index 3. WaveList must already exist.
            ReDim Preserve AnaSayfa.WaveList(AnaSayfa.WaveList.Length)
            AnaSayfa.WaveList(AnaSayfa.WaveList.Length - 1) = soundName
        End If
        Exit Sub
hata:
        MessageBox.Show(Err.Description, "Sound file can not adding!")
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        If ComboBox3.Text = "" Then Exit Sub

        Button13.Enabled = False
        Button14.Enabled = False
        Button16.Enabled = False
        Dim dosyaadi As String
        Dim playString As String
        Dim returnString As String = 0
        On Error GoTo hata
        ' Quotes keep a path containing spaces as one MCI argument.
        dosyaadi = """" & AnaSayfa.project_folder & "\" & ComboBox3.Text & ".sfl" & """"
        ' The device type is named explicitly instead of leaving MCI to infer it from the .sfl
        ' extension.
        playString = "open " & dosyaadi & " type mpegvideo alias movie"
        mciSendString(playString, returnString, 0, 0)
        playString = "play movie notify"
        ' Passing the form handle makes MCI post MM_MCINOTIFY here when playback ends, and that is
        ' what re-enables the buttons.
        mciSendString(playString, returnString, 0, Me.Handle)
        Exit Sub
hata:
        MessageBox.Show(Err.Description, "Sound file can not playing!")

    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Check for the message when the file has finished playing, then 
        ' close the file. 
        If m.Msg = MM_MCINOTIFY Then
            ' WParam carries the notify status flag.
            Select Case m.WParam.ToInt32()
                Case MCI_NOTIFY_SUCCESS
                    Button13.Enabled = True
                    Button14.Enabled = True
                    Button16.Enabled = True

                    Dim Retvalue As String = 0
                    ' Frees the "movie" alias so the next play can open it again.
                    mciSendString("close movie", Retvalue, 0, 0)
                Case MCI_NOTIFY_SUPERSEDED

                Case MCI_NOTIFY_ABORTED

                Case MCI_NOTIFY_FAILURE

            End Select
        End If
        ' Every message, handled or not, still goes to the base form.
        MyBase.WndProc(m)
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim tmp_ind As Integer

        Dim hWndParent As Long
        Dim strCommand As String
        Dim strErrorBuffer As String
        On Error GoTo hata


        If ComboBox3.Text = "" Then
            MsgBox("You must write new sound name!")
            Exit Sub
        End If
        For tmp_ind = 0 To ComboBox3.Items.Count - 1
            ' Unlike OK, recording requires a name not yet in the list.
            If ComboBox3.Items(tmp_ind) = ComboBox3.Text Then
                MsgBox("You must write new sound name!")
                Exit Sub
            End If
        Next
        Button13.Enabled = False
        Button14.Enabled = False
        Button16.Enabled = False
        ' CLear the error buffer. 
        strErrorBuffer = Space(128)
        ' Open a new .wav audio file for recording under the "capture" alias. 
        strCommand = "open new type waveaudio alias capture"
        ' hWndParent is never assigned, so it is 0 and no notification is requested; the result of
        ' open is unchecked and a failure shows up at "record".
        mciSendString(strCommand, strErrorBuffer, 128, hWndParent)
        ' Record to the open file under the "capture" alias. 
        strCommand = "record capture"
        If mciSendString(strCommand, strErrorBuffer, 128, hWndParent) <> 0 Then
            ' Closing the alias lets a later attempt reopen "capture".
            mciSendString("close capture", strErrorBuffer, 128, hWndParent)
            Button13.Enabled = True
            Button14.Enabled = True
            Button16.Enabled = True
            MsgBox("Sound file can not creating!")
            Exit Sub
        End If

        SesKayıt = True

        ' Recording runs until Timer1 first ticks or Button15 is clicked.
        Timer1.Enabled = True
        Exit Sub
hata:
        MessageBox.Show(Err.Description, "Sound file can not creating!")

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the tick stops the recording once.
        Timer1.Enabled = False
        Button15.PerformClick()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim hWndParent As Long
        Dim strCommand As String
        Dim strErrorBuffer As String
        On Error GoTo hata
        Timer1.Enabled = False
        Button13.Enabled = True
        Button14.Enabled = True
        Button16.Enabled = True

        If SesKayıt = False Then
            hWndParent = 0
            ' With no recording active, this only closes any playback, ending it early.
            mciSendString("close movie", 0, 0, 0)
        Else
            ' Create a new buffer to hold any error messages. 
            strErrorBuffer = Space(128)
            ' Save the captured audio to a file. 
            strCommand = "save capture " & """" & AnaSayfa.project_folder & "\" & ComboBox3.Text & ".sfl" & """"
            ' The save writes the captured audio to the .sfl path for the typed name; a nonzero
            ' result discards the capture.
            If mciSendString(strCommand, strErrorBuffer, 128, hWndParent) <> 0 Then
                mciSendString("close capture", strErrorBuffer, 128, hWndParent)
                SesKayıt = False
                MsgBox("Sound file can not creating!")
                Exit Sub
            End If
            ' Close the file. 
            strCommand = "close capture"
            mciSendString(strCommand, strErrorBuffer, 128, hWndParent)
            strCommand = "close movie"
            mciSendString(strCommand, 0, 0, 0)
            SesKayıt = False

            ' The name is listed and added to WaveList only after the save succeeded.
            ComboBox3.Items.Add(ComboBox3.Text)
            ComboBox3.SelectedItem = ComboBox3.Text
            ReDim Preserve AnaSayfa.WaveList(AnaSayfa.WaveList.Length)
            AnaSayfa.WaveList(AnaSayfa.WaveList.Length - 1) = ComboBox3.Text
        End If
        Exit Sub
hata:
        MessageBox.Show(Err.Description, "Sound file can not close!")

    End Sub

End Class
