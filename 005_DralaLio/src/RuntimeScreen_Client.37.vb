' Decides whether a runtime-screen object is enabled for a web user, and zooms the Panelim panel
' with the mouse wheel. The enable check reads the object's tag row and any condition text. It
' compares either the user's password level or a tag value, and CompareResultForWebUser evaluates
' the condition. Wheel events add up their deltas in LastDelta and restart a timer. The timer tick
' turns the total into notches, scales the panel and the fonts by the change from the old level,
' and moves the scroll bars toward MousePos. Zoom level 0, or a click on ToolStripStatusLabel5,
' leads to OrgSize, which undoes the product kept in zmOran and restores the saved ZoomInfoArr
' entries.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    Enum CanonicalDataTypes As Short
        CanonDtEmpty = 0
        CanonDtNull = 1
        CanonDtShort = 2
        CanonDtLong = 3
        CanonDtFloat = 4
        CanonDtDouble = 5
        CanonDtCurrency = 6
        CanonDtDateTime = 7
        CanonDtString = 8
        CanonDtDispatch = 9
        CanonDtError = 10
        CanonDtBool = 11
        CanonDtVariant = 12
        CanonDtDecimal = 13
        CanonDtRecord = 14
        CanonDtUnknown = 15
        CanonDtChar = 16
        CanonDtByte = 17
        CanonDtWord = 18
        CanonDtDWord = 19
    End Enum

    ''' <summary>
    ''' Holds one control's saved height, width, location and font size, together with the control
    ''' itself, so that OrginalSizeOfControls can put it back.
    ''' </summary>
    Private Structure ZoomInfo
        Dim Height As Single
        Dim Width As Single
        Dim Location As Point
        Dim Font As Single
        Dim Obje As Object
    End Structure
    ''' <summary>
    ''' Net wheel notches from the original size: positive is zoomed in, negative is zoomed out.
    ''' </summary>
    Private zmLevel As Integer
    ''' <summary>
    ''' Wheel delta added up since the last timer tick, then reset to 0 by each tick.
    ''' </summary>
    Private LastDelta As Integer
    Private MousePos As Point
    ''' <summary>
    ''' Overrides OnMouseWheel without calling the base, so the panel does not scroll on wheel
    ''' events.
    ''' </summary>
    Class WheelessPanel
        Inherits Panel
        Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        End Sub
    End Class

    ''' <summary>
    ''' Returns True when the object should be enabled. Cell 21 of the object's row holds a tag
    ''' index, and its Tag holds an optional condition.
    ''' </summary>
    Function ObjeEnableCheckForWeb(ByVal sender As Object, ByVal user As String)
        On Error Resume Next
        Dim num As Integer
        num = ObjeNameList.IndexOf(sender.Name)
        Dim TagNumer As Integer = Me.DataGridView1.Rows(num).Cells(21).Value
        ' -1 means the object has no tag, so it is always enabled.
        If TagNumer = -1 Then
            Return True
        End If

        If Me.Tag_Creator.DataGridView1.Rows(TagNumer).Cells(1).Value.ToString.StartsWith("PasswordLevel") Then
            ' Stops before the grid's last row and looks for the row whose first cell matches the
            ' user.
            For i As Integer = 0 To Me.ControlPanel.DataGridView1.RowCount - 2
                If Me.ControlPanel.DataGridView1.Rows(i).Cells(0).Value = user Then
                    Dim PassLevel As Integer = Me.ControlPanel.DataGridView1.Rows(i).Cells(2).Value
                    Dim Ostr As String = Me.Tag_Creator.DataGridView1.Rows(TagNumer).Cells(1).Value
                    ' "PasswordLevel" is 13 characters, so "PasswordLevel3" gives Mid from
                    ' character 14, which is "3".
                    Dim PassResult As Integer = CInt(Mid(Ostr, 14, Ostr.Length - 13))
                    Dim dizin As Integer
                    ' dizin is 1 when the user's level is high enough and 0 when it is not, and it
                    ' is passed on as the value the condition tests.
                    If PassResult <= PassLevel Then
                        dizin = 1
                    Else
                        dizin = 0
                    End If
                    If DataGridView1.Rows(num).Cells(21).Tag = "" Then
                        If PassResult <= PassLevel Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' CompareResultForWebUser returns False when the condition holds, so the
                        ' object is enabled exactly when the condition is met.
                        If CompareResultForWebUser(DataGridView1.Rows(num).Cells(21).Tag, dizin) Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return False
                End If
            Next
        Else
            If DataGridView1.Rows(num).Cells(21).Tag = "" Then
                ' With no condition, a non-password tag enables the object when its column-3 value
                ' is above 0.
                If Val(Tag_Creator.DataGridView1.Rows(TagNumer).Cells(3).Value) <= 0 Then
                    Return False
                Else
                    Return True
                End If

            Else
                If CompareResult(DataGridView1.Rows(num).Cells(21).Tag, TagNumer) Then
                    Return False
                Else
                    Return True
                End If
            End If

        End If
        ' Reached when no ControlPanel row matches the user, so an unknown user gets a disabled
        ' object.
        Return False
    End Function
    ''' <summary>
    ''' Returns False when the comparison holds and True when it fails, which the caller inverts.
    ''' </summary>
    Function CompareResultForWebUser(ByVal query As String, ByVal PassResult As String)
        On Error Resume Next
        ' The condition text is three Chr(2)-separated fields: a source ("Tag" or anything else),
        ' a tag name or literal, and an operator code.
        Dim Data() As String = Split(query, Chr(2))
        If Data.Length < 3 Then
            Return False
        End If
        If Data(0) = "Tag" Then
            Dim Index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, Data(1))
            If Index = -1 Then
                Return False
            End If
            ' Operator codes: 0 equal, 1 greater, 2 greater-or-equal, 3 less, 4 less-or-equal, 5
            ' not equal. PassResult is the left side.
            Select Case Data(2)
                Case "0" 'Eşit
                    If PassResult = ValueObject(Index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "1" 'Büyük
                    If PassResult > ValueObject(Index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "2" 'Büyük Eşit
                    If PassResult >= ValueObject(Index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "3" 'Küçük
                    If PassResult < ValueObject(Index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "4" 'Küçük Eşit
                    If PassResult <= ValueObject(Index) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "5" 'Eşit Değil
                    If PassResult <> ValueObject(Index) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        Else
            ' Not a tag condition: PassResult is compared with the literal in the second field,
            ' and both are strings.
            Select Case Data(2)
                Case "0" 'Eşit
                    If PassResult = Data(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "1" 'Büyük
                    If PassResult > Data(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "2" 'Büyük Eşit
                    If PassResult >= Data(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "3" 'Küçük
                    If PassResult < Data(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "4" 'Küçük Eşit
                    If PassResult <= Data(1) Then
                        Return False
                    Else
                        Return True
                    End If
                Case "5" 'Eşit Değil
                    If PassResult <> Data(1) Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        End If
        ' An operator code outside 0 to 5 ends here, and the caller then enables the object.
        Return False
    End Function

    ''' <summary>
    ''' Zooming works only while CheckBox16 on ControlPanel is checked. Each call only adds up delta
    ''' and restarts a timer, and the timer does the scaling.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        On Error Resume Next
        If Me.ControlPanel.CheckBox16.Checked = False Then Exit Sub
        ' Width -1 marks that the original panel size has not been recorded. The first wheel event
        ' records it and resets the zoom state.
        If PanelimOrgSize.Width = -1 Then
            PanelimOrgSize.Width = Panelim.DisplayRectangle.Width
            PanelimOrgSize.Height = Panelim.DisplayRectangle.Height
            LastDelta = 0
            zmLevel = 0
        End If
        ' Wheel events outside the panel's width and height are ignored.
        If e.Location.X < 0 Then Exit Sub
        If e.Location.X > Panelim.Width Then Exit Sub
        If e.Location.Y < 0 Then Exit Sub
        If e.Location.Y > Panelim.Height Then Exit Sub
        LastDelta += e.Delta
        If LastDelta > 0 Then
            If ToolStripStatusLabel5.Visible = False Then ToolStripStatusLabel5.Visible = True
            ' Turning the timer off and on again restarts its interval, so quick notches are
            ' gathered into one tick.
            ZoomInTimer.Enabled = False
            ZoomInTimer.Enabled = True
            ZoomOutTimer.Enabled = False
        Else
            If LastDelta < 0 Then
                If ToolStripStatusLabel5.Visible = False Then ToolStripStatusLabel5.Visible = True
                ZoomInTimer.Enabled = False
                ZoomOutTimer.Enabled = False
                ZoomOutTimer.Enabled = True
            Else
                ' Deltas that cancel out to 0 stop both timers, so no zoom happens.
                ZoomInTimer.Enabled = False
                ZoomOutTimer.Enabled = False
                ZoomOutTimer.Enabled = False
            End If
        End If
        MousePos = e.Location
    End Sub
    ''' <summary>
    ''' Applies the gathered zoom-in. The desktop window is locked from repainting until the last
    ''' line, so the rescaling is not drawn in steps.
    ''' </summary>
    Private Sub ZoomInTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ZoomInTimer.Tick
        On Error Resume Next
        ZoomInTimer.Enabled = False
        ZoomOutTimer.Enabled = False

        LockWindowUpdate(GetDesktopWindow())

        OlcekButon.Visible = True

        Dim eski As Integer = zmLevel
        ' One notch is 120 delta, so +240 raises the level by 2.
        zmLevel += LastDelta / 120

        If zmLevel = 0 Then

            OrgSize()
        Else
            Dim i As Integer
            ' Each level step multiplies the scale by 1 + lines/50. With 3 scroll lines the factor
            ' is 1.06.
            Dim tmpval As Integer = SystemInformation.MouseWheelScrollLines
            Dim a As Double = 100
            Dim b As Double = 100
            Dim NewVal As Double
            ' NewVal is the factor raised to (new level - old level). From level 0 to 2: a=100,
            ' b=112.36, NewVal=1.1236.
            If zmLevel > 0 Then
                For i = 1 To zmLevel
                    If eski >= i Then
                        a += a * (tmpval / 50)
                    End If
                    b += b * (tmpval / 50)
                Next
                For i = eski To -1
                    b += b * (tmpval / 50)
                Next
                NewVal = b / a
            Else
                For i = eski To -1
                    a += a * (tmpval / 50)
                    If zmLevel <= i Then
                        b += b * (tmpval / 50)
                    End If
                Next
                NewVal = a / b
            End If

            Panelim.Scale(NewVal)
            FontSizeOfControls(NewVal)
            ' zmOran keeps the running product of all scalings, and OrgSize divides it out.
            zmOran *= NewVal

            ' Moving the scroll by MousePos*(NewVal-1) keeps the point under the cursor roughly in
            ' place. At X=200 and NewVal 1.06 the scroll moves 12 pixels.
            If Panelim.HorizontalScroll.Visible = True Then
                Dim val As Integer = Panelim.HorizontalScroll.Value + MousePos.X * (NewVal - 1)
                If val < 0 Then val = 0
                Panelim.HorizontalScroll.Value = val
            End If
            If Panelim.VerticalScroll.Visible = True Then
                Dim val As Integer = Panelim.VerticalScroll.Value + MousePos.Y * (NewVal - 1)
                If val < 0 Then val = 0
                Panelim.VerticalScroll.Value = val
            End If
        End If
        LastDelta = 0
        OlcekButon.Visible = False
        LockWindowUpdate(0&)
    End Sub
    ''' <summary>
    ''' Mirror of ZoomInTimer_Tick for a negative gathered delta.
    ''' </summary>
    Private Sub ZoomOutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ZoomOutTimer.Tick
        On Error Resume Next
        ZoomInTimer.Enabled = False
        ZoomOutTimer.Enabled = False

        LockWindowUpdate(GetDesktopWindow())

        OlcekButon.Visible = True

        Dim eski As Integer = zmLevel
        ' Same as adding LastDelta/120. A delta of -120 lowers the level by 1.
        zmLevel -= (LastDelta * -1) / 120

        If zmLevel = 0 Then

            OrgSize()
        Else
            Dim i As Integer
            Dim tmpval As Integer = SystemInformation.MouseWheelScrollLines
            Dim a As Double = 100
            Dim b As Double = 100
            Dim NewVal As Double

            ' NewVal is again the factor raised to (new level - old level). From 2 to 1 with
            ' factor 1.06: a=112.36, b=106, NewVal≈0.943.
            If zmLevel > 0 Then
                For i = 1 To eski
                    a += a * (tmpval / 50)
                    If i <= zmLevel Then
                        b += b * (tmpval / 50)
                    End If
                Next
                NewVal = b / a
            Else
                For i = zmLevel To -1
                    If eski <= i Then
                        a += a * (tmpval / 50)
                    End If
                    b += b * (tmpval / 50)
                Next
                For i = 1 To eski
                    b += b * (tmpval / 50)
                Next
                NewVal = a / b
            End If
            Dim val As Integer = 0
            Dim val1 As Integer = 0
            ' The scroll is set here while the panel still has its larger content, before Scale
            ' shrinks it.
            If Panelim.HorizontalScroll.Visible = True Then
                val = Panelim.HorizontalScroll.Value - (MousePos.X - MousePos.X * NewVal)
                If val < 0 Then val = 0
                Panelim.HorizontalScroll.Value = val
            End If

            If Panelim.VerticalScroll.Visible = True Then
                val1 = Panelim.VerticalScroll.Value - (MousePos.Y - MousePos.Y * NewVal)
                If val1 < 0 Then val1 = 0
                Panelim.VerticalScroll.Value = val1
            End If

            Panelim.Scale(NewVal)
            FontSizeOfControls(NewVal)
            zmOran *= NewVal

        End If

        LastDelta = 0
        OlcekButon.Visible = False
        LockWindowUpdate(0&)
    End Sub
    ''' <summary>
    ''' Puts the panel back at its original scale by applying the inverse of zmOran, then resets the
    ''' level and the product.
    ''' </summary>
    Private Sub OrgSize()
        On Error Resume Next

        ' Nothing has been zoomed until OnMouseWheel has recorded the original size.
        If PanelimOrgSize.Width = -1 Then Exit Sub
        Dim Oran As Double
        Oran = 1 / zmOran
        zmOran = 1
        zmLevel = 0
        Dim NewValWith As Double

        Dim Hor As Integer = Panelim.HorizontalScroll.Value
        Dim poos As Point
        Dim Ver As Integer = Panelim.VerticalScroll.Value
        ' Scrolls to the origin before scaling. poos is still (0,0) when OlcekButon is placed at
        ' it.
        Panelim.HorizontalScroll.Value = 0
        Panelim.VerticalScroll.Value = 0

        Panelim.Scale(Oran)
        OlcekButon.Location = poos
        OlcekButon.Height = 23
        OlcekButon.Width = 75

        ' Restores the exact saved sizes, locations and fonts, so rounding left over from repeated
        ' scaling does not stay.
        OrginalSizeOfControls()

        ToolStripStatusLabel5.Visible = False

        ' Turns Oran into its distance from 1. With zmOran 1.25, Oran is 0.8 and becomes 0.2.
        If Oran > 1 Then
            Oran -= 1
        Else
            Oran = 1 - Oran
        End If
        NewValWith = Hor
        If Panelim.HorizontalScroll.Visible = True Then
            NewValWith -= MousePos.X * Oran
            If NewValWith < 0 Then NewValWith = 0
            poos.X = NewValWith
        End If
        Dim NewValheight As Double = Ver
        If Panelim.VerticalScroll.Visible = True Then
            NewValheight -= MousePos.Y * Oran
            If NewValheight < 0 Then NewValheight = 0
            poos.Y = NewValheight
        End If
        ' The new scroll is the old one minus MousePos times that distance, kept at 0 or above.
        Panelim.AutoScrollPosition = poos
    End Sub

    ''' <summary>
    ''' Multiplies each tracked control's current font size, so repeated calls compound just as
    ''' zmOran does.
    ''' </summary>
    Private Sub FontSizeOfControls(ByVal Zm As Double)
        On Error Resume Next
        Dim i As Integer
        Dim a As System.Drawing.Font
        For i = 0 To ZoomInfoArr.Count - 1
            a = ZoomInfoArr(i).Obje.Font
            ' The new font keeps the family and style and scales the size.
            ZoomInfoArr(i).Obje.Font = New System.Drawing.Font(a.FontFamily, CSng(a.Size * Zm), a.Style)
        Next
    End Sub
    ''' <summary>
    ''' Copies each saved entry back onto its control, changing only the values that differ.
    ''' </summary>
    Private Sub OrginalSizeOfControls()
        On Error Resume Next
        Dim i As Integer
        Dim a As ZoomInfo
        Dim Font As Font
        For i = 0 To ZoomInfoArr.Count - 1
            ' The structure copy still points at the same control, so setting the Obje values
            ' changes the real control.
            a = ZoomInfoArr(i)
            If a.Obje.Font.Size <> a.Font Then
                Font = a.Obje.Font
                a.Obje.Font = New Font(Font.FontFamily, a.Font, Font.Style)
            End If
            If a.Obje.Height <> a.Height Then a.Obje.Height = a.Height
            If a.Obje.Width <> a.Width Then a.Obje.Width = a.Width
            If a.Obje.Location <> a.Location Then a.Obje.Location = a.Location
        Next
    End Sub

    ''' <summary>
    ''' Resets the zoom, using the current scroll offsets as the anchor. At zoom 2 with scroll 400,
    ''' OrgSize sets the scroll to 200.
    ''' </summary>
    Private Sub ToolStripStatusLabel5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel5.Click
        On Error Resume Next
        LockWindowUpdate(GetDesktopWindow())

        OlcekButon.Visible = True
        MousePos.X = Panelim.HorizontalScroll.Value
        MousePos.Y = Panelim.VerticalScroll.Value

        OrgSize()
        OlcekButon.Visible = False
        LockWindowUpdate(0&)
    End Sub
End Class
