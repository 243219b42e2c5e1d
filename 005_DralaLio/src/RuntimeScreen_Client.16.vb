' Runs the action list attached to a runtime screen's controls when a mouse-up arrives, and prints
' a snapshot of the screen panel. fare_up splits an encoded action string into entries and
' dispatches each one by its kind. An entry may write tag values through val_gir, run a script or
' ActiveX method, queue an SMS, send mail, print, build a report, open a screen or play a sound,
' and most kinds then log through RuntimeScreen.UserEvent with the label from gettoltip.
' PrintScreen captures the panel into memoryImage, which the PrintPage handler then draws, so the
' two share that field.
Option Strict Off
Imports System.Net.Mail

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

#Region "Degiskeinler"

    ''' <summary>
    ''' Gates fare_up: while False, every incoming action string is ignored.
    ''' </summary>
    Friend RuntimeAçık As Boolean
    ''' <summary>
    ''' Set instead of opening a window when the form's Tag is "Web"; it holds the target screen
    ''' name with ".html" appended.
    ''' </summary>
    Friend HttpRequestScreenName As String
    ''' <summary>
    ''' Snapshot shared between PrintScreen and the PrintPage handler; the previous one is disposed
    ''' only when the next snapshot replaces it.
    ''' </summary>
    Private memoryImage As Bitmap
#End Region

    ''' <summary>
    ''' Declared WithEvents so PrintDocument2_PrintPage can be wired through its Handles clause.
    ''' </summary>
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' fonksiyon holds entries separated by Chr(2), each written as "Kind/argument" with argument
    ''' fields separated by "\". The loop stops one short of the last element, so the string is
    ''' expected to end with Chr(2): "ConsToTag/invert\5" &amp; Chr(2) splits into that entry and an
    ''' empty string, and only the entry runs. Any error not caught locally shows its description
    ''' and abandons the remaining entries.
    ''' </summary>
    Friend Sub fare_up(ByVal sender As Object, ByVal fonksiyon As String)
        On Error GoTo hata
        If RuntimeAçık = False Then Exit Sub
        Dim degerler() As String = Split(fonksiyon, Chr(2))
        For i As Integer = 0 To degerler.Length - 2
            ' MouseUp entries are markers, not actions, so they are skipped.
            If degerler(i) = "MouseUp" Then Continue For
            Dim parca() As String = Split(degerler(i), "/")
            If parca(0) = "ActiveX Method" Then
                Dim obje As Object = ActiveXMethodRun(parca(1))
                If obje Is Nothing = False Then
                    ' Boolean results are stored as "1" or "0", the same text form the invert
                    ' branch below tests; any other result is stored through ToString.
                    If obje.GetType.ToString = "System.Boolean" Then
                        If CBool(obje) = True Then
                            val_gir(LastIndex, "1", "")
                        Else
                            val_gir(LastIndex, "0", "")
                        End If
                    Else
                        val_gir(LastIndex, obje.ToString, "")
                    End If
                End If
                RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), parca(1))
            ElseIf parca(0) = "ConsToTag" Then
                Dim carray() As String = Split(parca(1), "\")
                ' A tag index of -1 means no tag was chosen; with Option Strict Off the text is
                ' compared numerically.
                If carray(1) <> -1 Then
                    Dim index As Integer = CInt(carray(1))
                    ' invert writes "0" when column 3 holds anything other than "0", and "1"
                    ' otherwise; a current value of "7" therefore becomes "0".
                    If carray(0) = "invert" Then
                        If Tag_Creator.DataGridView1.Rows(index).Cells(3).Value <> "0" Then
                            val_gir(index, "0", "")
                        Else
                            val_gir(index, "1", "")
                        End If
                    Else
                        val_gir(index, carray(0), "")
                    End If
                    ' When the sender is the form itself, the event is logged under
                    ' AlarmView/Function rather than a control name and tooltip; the branches
                    ' below follow the same rule.
                    If sender.name = Me.Name Then
                        RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", Tag_Creator.DataGridView1.Rows(index).Cells(1).Value & ":" & carray(0))
                    Else
                        RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), Tag_Creator.DataGridView1.Rows(index).Cells(1).Value & ":" & carray(0))
                    End If
                End If
            ElseIf parca(0) = "TagToTag" Then
                Dim carray() As String = Split(parca(1), "\")
                ' carray(0) is the source row and carray(1) the destination row; the source's
                ' column 3 value is copied unchanged.
                If carray(0) <> -1 And carray(1) <> -1 Then
                    Dim index As Integer = CInt(carray(1))
                    val_gir(index, Tag_Creator.DataGridView1.Rows(carray(0)).Cells(3).Value, "")
                    If sender.name = Me.Name Then
                        RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", Tag_Creator.DataGridView1.Rows(carray(0)).Cells(1).Value & ">" & Tag_Creator.DataGridView1.Rows(index).Cells(1).Value & ":" & carray(0))
                    Else
                        RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), Tag_Creator.DataGridView1.Rows(carray(0)).Cells(1).Value & ">" & Tag_Creator.DataGridView1.Rows(index).Cells(1).Value & ":" & carray(0))
                    End If
                End If
            ElseIf parca(0) = "Script" Then
                script_run(parca(1))
                If sender.name = Me.Name Then
                    RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", parca(1))
                Else
                    RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), parca(1))
                End If
            ElseIf parca(0) = "Sms" Then
                If AnaSayfa.Professional Then
                    ' All four SMS settings must be filled in; otherwise the status label and
                    ' SmsOrEmailFault flag the problem and nothing is queued.
                    If ControlPanel.ComboBox13.Text = "" Or ControlPanel.ComboBox12.Text = "" Or ControlPanel.ComboBox11.Text = "" Or ControlPanel.ComboBox9.Text = "" Then
                        ToolStripStatusLabel6.Visible = True
                        AnaSayfa.SmsOrEmailFault = True
                    Else
                        If ControlPanel.CheckBox4.Checked = True Then
                            ' When CheckBox4 is on, TextBox12 must be numeric; otherwise the fault
                            ' is flagged and Continue For moves to the next entry.
                            If Not IsNumeric(ControlPanel.TextBox12.Text) Then
                                ToolStripStatusLabel6.Visible = True
                                AnaSayfa.SmsOrEmailFault = True
                                Continue For
                            End If
                        End If
                        Dim body As String = Now.ToString & " "
                        ' Every element except the last is a tag row whose label (column 1) and
                        ' value (column 3) are appended to the body; the last is the recipient.
                        ' For "3\8\-1\R", rows 3 and 8 are appended, the -1 is skipped and R is
                        ' the recipient.
                        Dim carray() As String = Split(parca(1), "\")
                        For k As Integer = 0 To carray.Length - 2
                            If carray(k) <> -1 Then
                                body &= Tag_Creator.DataGridView1.Rows(carray(k)).Cells(1).Value & ": " & Tag_Creator.DataGridView1.Rows(carray(k)).Cells(3).Value & " "
                            End If
                        Next
                        ' SmsList holds at most 1000 entries; once SmsCnt reaches 1000, further
                        ' messages are neither queued nor logged.
                        If RuntimeScreen.SmsCnt < 1000 Then
                            If sender.name = Me.Name Then
                                RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", carray(carray.Length - 1))
                            Else
                                RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), carray(carray.Length - 1))
                            End If
                            ' Row 0 of SmsList holds the recipient and row 1 the text, both at
                            ' column SmsCnt.
                            RuntimeScreen.SmsList(0, RuntimeScreen.SmsCnt) = carray(carray.Length - 1)
                            RuntimeScreen.SmsList(1, RuntimeScreen.SmsCnt) = body
                            RuntimeScreen.SmsCnt += 1
                        End If
                    End If
                Else
                    MsgBox("You have not professional license! You can not using sms feature.")
                    ToolStripStatusLabel6.Visible = True
                    AnaSayfa.SmsOrEmailFault = True
                End If
            ElseIf parca(0) = "E-mail" Then
                If AnaSayfa.Professional Then
                    ' Switches to a local handler so that a mail failure sets SmsOrEmailFault and
                    ' resumes at geç instead of abandoning the whole action list.
                    On Error GoTo hata1
                    If ControlPanel.TextBox19.Text = "" Or ControlPanel.TextBox17.Text = "" Or ControlPanel.TextBox14.Text = "" Or ControlPanel.TextBox13.Text = "" Or ControlPanel.TextBox15.Text = "" Then
                        AnaSayfa.SmsOrEmailFault = True
                        ' The outer handler must be restored before Continue For; otherwise later
                        ' entries would still jump to hata1.
                        On Error GoTo hata
                        Continue For
                    End If
                    ' The body is sent as HTML (IsBodyHtml below), with "</div>" after each line.
                    Dim body As String = Now.ToString & vbNewLine & "</div>"
                    Dim carray() As String = Split(parca(1), "\")
                    For k As Integer = 0 To carray.Length - 2
                        If carray(k) <> -1 Then
                            body &= Tag_Creator.DataGridView1.Rows(carray(k)).Cells(1).Value & ": " & Tag_Creator.DataGridView1.Rows(carray(k)).Cells(3).Value & vbNewLine & "</div>"
                        End If
                    Next
                    ' Only the text before the first ":" of the last element is used as the
                    ' recipient address.
                    Dim ads() As String = Split(carray(carray.Length - 1), ":")
                    Dim message As MailMessage = New MailMessage(ControlPanel.TextBox19.Text, ads(0), ControlPanel.TextBox17.Text, body)
                    Dim sifre As System.Net.NetworkCredential = New System.Net.NetworkCredential(ControlPanel.TextBox14.Text, ControlPanel.TextBox13.Text)
                    Dim smtp As SmtpClient = New SmtpClient(ControlPanel.TextBox15.Text, CInt(ControlPanel.NumericUpDown10.Value))
                    message.IsBodyHtml = True
                    message.Priority = MailPriority.High
                    smtp.EnableSsl = ControlPanel.CheckBox5.Checked
                    ' Credentials is assigned after UseDefaultCredentials, so the account from
                    ' TextBox14 and TextBox13 replaces the default credentials.
                    smtp.UseDefaultCredentials = True
                    smtp.Credentials = sifre
                    Dim token As Object = message
                    AddHandler smtp.SendCompleted, AddressOf SmtpClient_OnCompleted
                    ' SendAsync returns at once, passing the message as the user token to
                    ' SmtpClient_OnCompleted, so the event below is logged before sending
                    ' finishes.
                    smtp.SendAsync(message, token)
                    If sender.name = Me.Name Then
                        RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", ads(0))
                    Else
                        RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), ads(0))
                    End If
                    ' On success the handler label is skipped; both paths reach geç, which
                    ' reinstates hata for the next entry.
                    GoTo geç
hata1:
                    AnaSayfa.SmsOrEmailFault = True
                    Resume geç
geç:
                    On Error GoTo hata
                Else
                    MsgBox("You have not professional license! You can not using e-mail feature.")
                    AnaSayfa.SmsOrEmailFault = True
                End If
            ElseIf parca(0) = "PrintDocument" And Me.Tag <> "Web" Then
                If AnaSayfa.Professional Then
                    My.Forms.PrintPanel.PanelYazdır(parca(1))
                    If sender.name = Me.Name Then
                        RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", parca(1))
                    Else
                        RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), parca(1))
                    End If
                Else
                    MsgBox("You have not professional license! You can not using Print document feature.")
                End If
            ElseIf parca(0) = "CreateReport" Then
                If AnaSayfa.Professional Then
                    CreateReport(parca(1))
                    If sender.name = Me.Name Then
                        RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", parca(1))
                    Else
                        RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), parca(1))
                    End If
                Else
                    MsgBox("You have not professional license! You can not using Reporting feature.")
                End If
            ElseIf parca(0) = "PrintScreen" Then
                If AnaSayfa.Professional Then
                    PrintScreen(parca(1))
                    ' Only the first "\" field, the name, goes into the log text.
                    Dim array() As String = Split(parca(1), "\")
                    If sender.name = Me.Name Then
                        RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", array(0) & " Printing")
                    Else
                        RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), array(0) & " Printing")
                    End If
                Else
                    MsgBox("You have not professional license! You can not using Print document feature.")
                End If
            ElseIf parca(0) = "OpenScreen" Then
                If Me.Tag <> "Web" Then
                    ' For names ending in "Dialog" the event is logged before ScreenBulAc runs;
                    ' for others it is logged after.
                    If parca(1).ToString.EndsWith("Dialog") Then
                        Dim array() As String = Split(parca(1), "\")
                        If sender.name = Me.Name Then
                            RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", array(0))
                        Else
                            RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), array(0))
                        End If
                        ScreenBulAc(parca)
                    Else
                        ScreenBulAc(parca)
                        ' parca is reused to hold the split argument; nothing later in this
                        ' iteration reads the original entry.
                        parca = Split(parca(1), "\")
                        If sender.name = Me.Name Then
                            RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", parca(0))
                        Else
                            RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), parca(0))
                        End If
                    End If
                Else
                    ' On a web form no window opens; the target name is only recorded in
                    ' HttpRequestScreenName.
                    Dim carray() As String = Split(parca(1), "\")
                    HttpRequestScreenName = carray(0) & ".html"
                End If
            ElseIf parca(0) = "Sound" Then
                RuntimeScreen.SoundCal(parca(1))
                If sender.name = Me.Name Then
                    RuntimeScreen.UserEvent(Me.Text, "AlarmView", "Function", parca(1))
                Else
                    RuntimeScreen.UserEvent(Me.Text, sender.Name, gettoltip(sender), parca(1))
                End If
            End If
        Next
        Exit Sub
' Reached by any error not handled locally; the remaining entries are not run.
hata:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' str carries "\"-separated fields: a name, the printer name, the DPI, and "Landscape" or
    ''' anything else for portrait. The panel is rendered to a bitmap of its own size, the DPI is
    ''' applied, and the page is printed synchronously. On Error Resume Next lets a missing field or
    ''' a printer error skip that step instead of stopping.
    ''' </summary>
    Friend Sub PrintScreen(ByVal str As String)
        On Error Resume Next
        Dim array() As String = Split(str, "\")

        Dim bitmap As New Bitmap(Panelim.Width, Panelim.Height)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bitmap)
        Panelim.DrawToBitmap(bitmap, Panelim.ClientRectangle)

        ' DrawImage at a point honours this resolution, so an 800-pixel-wide panel printed at 200
        ' DPI comes out 4 inches wide.
        bitmap.SetResolution(CSng(array(2)), CSng(array(2)))
        ' The old snapshot is disposed only once the new one exists; memoryImage must stay alive
        ' because PrintPage draws it during Print().
        If memoryImage IsNot Nothing Then memoryImage.Dispose()
        memoryImage = bitmap
        If array(3) = "Landscape" Then
            PrintDocument2.DefaultPageSettings.Landscape = True
        Else
            PrintDocument2.DefaultPageSettings.Landscape = False
        End If
        PrintDocument2.PrinterSettings.PrinterName = array(1)

        PrintDocument2.Print()
        g.Dispose()

    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' The whole snapshot goes on a single page from the top-left corner, without being fitted
        ' to the page size.
        e.HasMorePages = False
        e.Graphics.DrawImage(memoryImage, 0, 0)
    End Sub

    ''' <summary>
    ''' Returns the label logged with user events: controls whose name starts with "TS" supply their
    ''' own ToolTipText, and all others are looked up in ToolTip1. The return type is implicitly
    ''' Object, and sender is used late-bound.
    ''' </summary>
    Function gettoltip(ByVal sender As Object)
        If sender.Name.ToString.StartsWith("TS") Then
            Return sender.ToolTipText.ToString
        Else
            Return ToolTip1.GetToolTip(sender)
        End If
    End Function
End Class
