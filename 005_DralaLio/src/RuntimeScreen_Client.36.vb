Imports System.Drawing.Printing

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row index where the next printed page resumes. PrintPage sets it when a page fills up, and
    ''' BeginPrint and the Preview and Print menu handlers reset it to 0.
    ''' </summary>
    Dim PrintStep As Integer
    ''' <summary>
    ''' Page counter that PrintPage raises before drawing anything, so the first page shows "Page
    ''' No: 1".
    ''' </summary>
    Dim pageno As Integer
    ''' <summary>
    ''' FIFO queue of web commands that WebControlTimer_Tick drains one entry per tick. Each entry
    ''' is a string whose fields are separated by "¶".
    ''' </summary>
    Friend WebControlCommand As ArrayList
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' If the row's tag in cell 1 is a standard tag, only "ScreenName" is acted on and every other
    ''' standard tag is ignored. Non-standard tags are handed to RuntimeScreen.val_gir. For example,
    ''' Val_ "Main" becomes {"OpenScreen","Main"} for ScreenBulAc, while "A/B" would split into
    ''' three parts. Any error jumps to hata and ends silently.
    ''' </summary>
    Private Sub val_gir(ByVal Tag_row As Integer, ByVal Val_ As String, ByVal DegistirenIp As String)
        On Error GoTo hata
        If Tag_Creator.Standart_Tag(Tag_Creator.DataGridView1.Rows(Tag_row).Cells(1).Value) Then
            If Tag_Creator.DataGridView1.Rows(Tag_row).Cells(1).Value <> "ScreenName" Then
                Exit Sub
            End If
            If Tag_Creator.DataGridView1.Rows(Tag_row).Cells(1).Value = "ScreenName" Then
                Dim istenen As String = "OpenScreen" & "/" & Val_
                Dim ekran_isim() As String = Split(istenen, "/")
                ScreenBulAc(ekran_isim)
                Exit Sub
            End If
        End If
        RuntimeScreen.val_gir(Tag_row, Val_, DegistirenIp)
hata:
    End Sub
    ''' <summary>
    ''' Does nothing while RuntimeAçık is False. Otherwise it refreshes the screen items and ActiveX
    ''' properties bound to tag row index.
    ''' </summary>
    Friend Sub val_geldi(ByVal index As Integer)
        On Error GoTo hata
        If RuntimeAçık = False Then Exit Sub
        ' The cell holds "\"-separated entries, and the loop stops one short, so the piece after
        ' the last "\" is skipped. For example, "Label3/-1/Text\" splits into
        ' {"Label3/-1/Text",""} and only index 0 is read.
        Dim val_ph() As String = Split(Tag_Creator.DataGridView1.Rows(index).Cells(me_remote_screen_no).Value, "\")
        For a As Integer = 0 To val_ph.Length - 2
            Dim val_ph2() As String = Split(val_ph(a), "/")
            ' Entries with fewer than three "/" parts are skipped. A second part of -1 routes to
            ' refresh_sub_val_change without that part. A non-numeric second part makes the
            ' comparison raise an error, which abandons the rest of the method at hata.
            If val_ph2.Length > 2 Then
                If val_ph2(1) = -1 Then
                    refresh_sub_val_change(index, val_ph2(0), val_ph2(2))
                Else
                    toolstrip_refresh(index, val_ph2(0), val_ph2(1), val_ph2(2))
                End If
            End If
        Next
        Dim obje As Object
        ' ActiveXTagRowIndex, ActiveXTagQueryTable and ActiveXObject are read as parallel lists by
        ' position. Every position whose row equals index gets its named property set by
        ' reflection, with the value converted by ArgObjeYap to that property's type name. A
        ' Nothing result leaves that property unchanged.
        If ActiveXTagRowIndex.Count > 0 Then
            Dim pozisyon As Integer = ActiveXTagRowIndex.IndexOf(index)
            Do While pozisyon > -1
                obje = RuntimeScreen.ArgObjeYap(index, ActiveXTagQueryTable(pozisyon).PropertyType.Name)
                If Not obje Is Nothing Then
                    ActiveXObject(pozisyon).GetType().GetProperty(ActiveXTagQueryTable(pozisyon).Name).SetValue(ActiveXObject(pozisyon), obje, Nothing)
                End If
                pozisyon += 1
                ' Ends the search once past the last position, so IndexOf is never called with a
                ' start index equal to Count.
                If pozisyon >= ActiveXTagRowIndex.Count Then Exit Do
                pozisyon = ActiveXTagRowIndex.IndexOf(index, pozisyon)
            Loop
        End If
        Exit Sub
hata:
    End Sub
    ' Every print run, the preview's and a print from the preview alike, starts at the first row
    ' and page 1.
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintStep = 0
        pageno = 0
    End Sub
    ''' <summary>
    ''' Draws one page: a title taken from cell 18 of Last_obje's row in DataGridView1, the current
    ''' time, the page number, the column headers, and then Last_obje's rows starting at PrintStep.
    ''' Every column advances the x position by its width times 1.1 rounded, so a 100-pixel column
    ''' takes 110.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim textBrush As SolidBrush = New SolidBrush(Color.Blue)
        pageno = pageno + 1
        Dim eskiRenk_ As Color
        Dim leftMargin, PageHeight, k As Integer
        Dim topMargin As Integer
        Dim PenAB As Pen
        Dim PenAB2 As Pen
        Dim i As Integer
        ' Uses the margins and printable height chosen in page setup. If reading them throws, it
        ' falls back to this page's MarginBounds.
        Try
            leftMargin = PageSetupDialog1.PageSettings.Margins.Left
            topMargin = PageSetupDialog1.PageSettings.Margins.Top
            PageHeight = PageSetupDialog1.PageSettings.PrintableArea.Height

        Catch ex As Exception
            leftMargin = e.MarginBounds.X
            topMargin = e.MarginBounds.Y
            PageHeight = e.MarginBounds.Height
        End Try
        ' k keeps the starting left margin so each row can return to it after the header and cells
        ' have moved leftMargin right.
        k = leftMargin
        PenAB = New Pen(Color.Gray)
        PenAB2 = New Pen(Color.Gray)
        e.Graphics.DrawString(DataGridView1.Rows(obje_satır_bul_2(Last_obje.Name)).Cells(18).Value, New Font("arial", 12, FontStyle.Regular), textBrush, leftMargin, topMargin)
        topMargin = topMargin + 22
        e.Graphics.DrawString(Now, New Font("arial", 12, FontStyle.Regular), textBrush, leftMargin, topMargin)
        e.Graphics.DrawString("Page No: " & pageno, New Font("arial", 12, FontStyle.Regular), textBrush, e.PageBounds.Right - 250, topMargin)
        topMargin = topMargin + 22
        For i = 0 To Last_obje.ColumnCount - 1
            e.Graphics.DrawString(Last_obje.Columns(i).HeaderText, Last_obje.Font, textBrush, leftMargin, topMargin)
            leftMargin = leftMargin + CInt(Last_obje.Columns(i).Width * 1.1)
        Next
        For j As Integer = PrintStep To Last_obje.RowCount - 1
            topMargin = topMargin + Last_obje.Rows(j).Height
            ' The row's height is added before the check. With PageHeight 1000, topMargin 990 and
            ' a 22-pixel row, 1012 > 1000, so row j is left undrawn and becomes the first row of
            ' the next page.
            If topMargin > PageHeight Then
                e.HasMorePages = True
                PrintStep = j
                Exit Sub
            End If
            leftMargin = k

            ' Each row is drawn in the ForeColor of its first cell. A color whose ARGB is 0, as an
            ' unset color is, would print invisibly, so it becomes black.
            textBrush.Color = Last_obje.Item(0, j).Style.ForeColor
            eskiRenk_ = textBrush.Color
            If eskiRenk_.ToArgb = 0 Then textBrush.Color = Color.Black
            PenAB.Color = textBrush.Color
            For i = 0 To Last_obje.ColumnCount - 1
                ' A gray rule 2 pixels above each cell separates the rows.
                e.Graphics.DrawLine(PenAB2, leftMargin, topMargin - 2, leftMargin + CInt(Last_obje.Columns(i).Width * 1.1), topMargin - 2)
                e.Graphics.DrawString(Last_obje.Rows(j).Cells(i).Value, Last_obje.Font, textBrush, leftMargin, topMargin)
                leftMargin = leftMargin + CInt(Last_obje.Columns(i).Width * 1.1)
            Next
        Next
        ' Reached only after the last row fits, which ends the print run.
        e.HasMorePages = False
    End Sub

    Private Sub PreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewToolStripMenuItem.Click
        Try
            PrintStep = 0
            pageno = 0
            PrintPreviewDialog1.Document = PrintDocument1
            PrintPreviewDialog1.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try

    End Sub
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Try
            PrintStep = 0
            pageno = 0
            PrintDialog1.AllowSomePages = True
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            Dim dresult As DialogResult = PrintDialog1.ShowDialog()
            If (dresult = System.Windows.Forms.DialogResult.OK) Then
                PrintDocument1.Print()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Starts from a fresh PageSettings each time, so earlier choices are not preloaded. On OK, the
    ''' settings are copied to PrintDocument1 and PrintDialog1 so that later previews and prints use
    ''' them.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PageSetupToolStripMenuItem.Click
        PageSetupDialog1.PageSettings = New PageSettings
        PageSetupDialog1.PrinterSettings = PrintDocument1.PrinterSettings
        PageSetupDialog1.ShowNetwork = False
        Dim result As DialogResult = PageSetupDialog1.ShowDialog()
        If (result = System.Windows.Forms.DialogResult.OK) Then
            Dim InformationString() As Object = New Object() {PageSetupDialog1.PageSettings.Margins, PageSetupDialog1.PageSettings.PaperSize, _
            PageSetupDialog1.PageSettings.Landscape, _
            PageSetupDialog1.PrinterSettings.PrinterName, _
            PageSetupDialog1.PrinterSettings.PrintRange}
            PrintDocument1.PrinterSettings = PageSetupDialog1.PrinterSettings
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            PrintDialog1.PrinterSettings = PageSetupDialog1.PrinterSettings

        End If

    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel1.Click
        RuntimeScreen.PlcErrorList()
    End Sub

    Private Sub ToolStripStatusLabel2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel2.Click
        RuntimeScreen.ServerErrList()
    End Sub

    ''' <summary>
    ''' Standard tag values are written only after the Login dialog returns OK.
    ''' </summary>
    Private Sub ToolStripStatusLabel3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel3.Click
        If Login.ShowDialog = Windows.Forms.DialogResult.OK Then
            RuntimeScreen.StandartTagValYaz()
        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next means a command that fails still reaches RemoveAt and is dropped rather
    ''' than retried every tick. An entry starting "WebClick" needs three more fields; any other
    ''' entry is treated as a set command needing four.
    ''' </summary>
    Private Sub WebControlTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebControlTimer.Tick
        On Error Resume Next
        If WebControlCommand.Count > 0 Then
            Dim x() As String = Split(WebControlCommand(0), "¶")
            If x(0) = "WebClick" Then
                Webclick(x(1), x(2), x(3))
            Else
                WebSet(x(1), x(2), x(3), x(4))
            End If
            WebControlCommand.RemoveAt(0)
            ' Frees the list's spare capacity once the queue is empty.
            If WebControlCommand.Count = 0 Then WebControlCommand.TrimToSize()
        End If
    End Sub
    ''' <summary>
    ''' When obje_sec accepts Name, the work is done on obje. The web user recorded while the click
    ''' runs is the given user, or, if blank, the text before ":" in ip, so "host:port" yields
    ''' "host".
    ''' </summary>
    Private Sub Webclick(ByVal Name As String, ByVal ip As String, ByVal user As String)
        If obje_sec(Name) Then
            HttpRequestScreenName = "DevamXxXDevam"
            Dim User_ip_port() As String = Split(ip, ":")
            If user = "" Then
                RuntimeScreen.WebUserInfo = User_ip_port(0)
            Else
                RuntimeScreen.WebUserInfo = user
            End If
            If ObjeEnableCheckForWeb(obje, user) = False Then GoTo cık
            Dim e As New MouseEventArgs(MouseButtons.Left, -1, 0, 0, 0)
            obje_MouseDown_Click(obje, e)
            ' obje_sec is called again before each later step, so MouseUp and the toggle act on
            ' Name's object even if the MouseDown handler changed obje.
            If obje_sec(Name) Then obje_MouseUp_Click(obje, e)

            ' Check and radio objects are toggled here after the simulated click.
            If Name.StartsWith("Check") Or Name.StartsWith("Radio") Then
                If obje_sec(Name) Then
                    If obje.Checked Then
                        obje.Checked = False
                    Else
                        obje.Checked = True
                    End If
                End If
            End If
        End If
' Reached both normally and when ObjeEnableCheckForWeb refuses, so WebUserInfo is cleared on every
' path that sets it.
cık:
        RuntimeScreen.WebUserInfo = ""
    End Sub
    Private Sub WebSet(ByVal Name As String, ByVal ip As String, ByVal user As String, ByVal val As String)
        ' A value the object refuses still clears the web user at cık, so later local changes are
        ' not logged under that user.
        On Error GoTo cık
        If obje_sec(Name) Then
            Dim User_ip_port() As String = Split(ip, ":")
            If user = "" Then
                RuntimeScreen.WebUserInfo = User_ip_port(0)
            Else
                RuntimeScreen.WebUserInfo = user
            End If
            If ObjeEnableCheckForWeb(obje, user) = False Then GoTo cık
            ' The kind of object is chosen by the prefix of its name, and any other prefix is
            ' ignored.
            If obje.Name.StartsWith("HScroll") Or obje.Name.StartsWith("VScroll") Then
                obje.Value = val
            ElseIf obje.Name.StartsWith("Numeri") Then
                Dim objee As NumericUpDown = obje
                ' Out-of-range values for a numeric box are ignored silently rather than clamped.
                If val <= Convert.ToDouble(objee.Maximum) And val >= Convert.ToDouble(objee.Minimum) Then
                    obje.Value = val
                End If
            ElseIf obje.Name.StartsWith("DateTi") Then
                ' Date and text values arrive with "%20" for spaces, which BoslukAl turns back
                ' into spaces first.
                val = BoslukAl(val)
                obje.Value = val
            ElseIf obje.Name.StartsWith("TextBo") Then
                val = BoslukAl(val)
                obje.Text = val
                Dim e As New MouseEventArgs(MouseButtons.Left, -1, 0, 0, 0)
                ' obje_Validated is called directly because assigning Text does not by itself
                ' raise Validated.
                obje_Validated(obje, e)
            End If
        End If
cık:
        RuntimeScreen.WebUserInfo = ""
    End Sub
    ''' <summary>
    ''' Only "%20" is decoded; any other "%" sequence is kept as is. For example, "a%20b%41" becomes
    ''' "a b%41": at the "%" the next two characters are "20", so a space is added and s skips past
    ''' them. A trailing "%2" lacks two following characters and is kept. An empty val leaves the
    ''' loop unrun and returns Nothing.
    ''' </summary>
    Function BoslukAl(ByVal val As String)
        Dim Alinan As String
        For s As Integer = 1 To val.ToString.Length
            If Mid(val, s, 1) = "%" Then
                If val.ToString.Length >= s + 2 Then
                    If Mid(val, s + 1, 2) = "20" Then
                        Alinan = Alinan & " "
                        s = s + 2
                    Else
                        Alinan = Alinan & Mid(val, s, 1)
                    End If
                Else
                    Alinan = Alinan & Mid(val, s, 1)
                End If
            Else
                Alinan = Alinan & Mid(val, s, 1)
            End If
        Next
        Return Alinan
    End Function
End Class
