' Mouse handlers for the runtime screen's objects and the TS objects, plus a text-driven method
' runner. Mouse-down and mouse-up each go through a thin handler that filters the button and then
' a shared "_Click" routine. That routine finds the object's grid row by name and passes that
' row's cell value to UpDownSelect, with False on press and True on release. ActiveXMethodRun
' parses an "object\method(args)" or "object\tag=method(args)" string and calls the method through
' reflection, with each argument taken from a tag.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Reflection
Imports dbAutoTrack.PDFWriter

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes e as Object so the same path works for any sender. Right-clicking a chart opens the
    ''' ChartExport menu, and the left button forwards to UpDownSelect.
    ''' </summary>
    Friend Sub obje_MouseDown_Click(ByVal sender As Object, ByVal e As Object)

        Dim posi As Integer
        ' While obje_yap_blok is set, presses are ignored completely, including the context menu.
        If obje_yap_blok = True Then Return

        If sender.name.ToString.StartsWith("Chart_") = True Then

            If e.Button = MouseButtons.Right Then

                ' Runs the row lookup before obje_satır is read below.
                obje_satır_bul(sender.name)

                ' Zoom is offered only when series 0 has an X value type of 8, 9 or 10, its chart
                ' type is neither 15 nor 16, and DissableGrfIndex is False for this row.
                If ((sender.Series(0).XValueType = 8) Or (sender.Series(0).XValueType = 9) Or (sender.Series(0).XValueType = 10)) And sender.Series(0).Type <> 15 And sender.Series(0).Type <> 16 And DissableGrfIndex(obje_satır) = False Then

                    ZoomToolStripMenuItem.Visible = True

                Else

                    ZoomToolStripMenuItem.Visible = False

                End If

                ' Keeps the chart that was clicked, so a later menu action has something to work
                ' on.
                Last_obje = sender

                ' When cell 3 of the row holds the string "1", the Series menu item is hidden.
                If DataGridView1.Rows(obje_satır).Cells(3).Value = "1" Then
                    SeriesToolStripMenuItem.Visible = False
                Else
                    SeriesToolStripMenuItem.Visible = True
                End If

                ' Opens the menu at the cursor's screen position.
                ChartExport.Show(MousePosition)

            End If

        End If

        If e.Button = MouseButtons.Left Then
            posi = obje_satır_bul(sender.name)

            ' Rows at or beyond RowCount are skipped, so a lookup result outside the grid never
            ' indexes Rows.
            If posi < DataGridView1.RowCount Then UpDownSelect(sender, DataGridView1.Rows(posi).Cells(19).Value, False)
        End If

    End Sub

    Private Sub obje_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Because of Resume Next, an error such as a sender with no Select method is skipped, and
        ' the click is still recorded and forwarded.
        On Error Resume Next
        sender.Select()

        If e.Button = MouseButtons.Left Then
            ' Only left clicks on names with these prefixes are time-stamped.
            If sender.Name.ToString.StartsWith("Button") Or sender.Name.ToString.StartsWith("CheckB") Or sender.Name.ToString.StartsWith("RadioB") Or sender.Name.ToString.StartsWith("Pictur") Or sender.Name.ToString.StartsWith("Label_") Or sender.Name.ToString.StartsWith("TabCon") Or sender.Name.ToString.StartsWith("Symbol") Or sender.Name.ToString.StartsWith("Cutawa") Or sender.Name.ToString.StartsWith("Gauge_") Or sender.Name.ToString.StartsWith("Chart_") Or sender.Name.ToString.StartsWith("Drawin") Then


                ' ScreenObjectClickName and ScreenObjectClickDt are parallel lists keyed by "form
                ' text/object name". A first click appends to both lists, and a repeat click
                ' overwrites the stored time at the same index.
                Dim Scr_obje_cls_sira As Integer = RuntimeScreen.ScreenObjectClickName.IndexOf(Me.Text & "/" & sender.Name)

                If Scr_obje_cls_sira = -1 Then
                    RuntimeScreen.ScreenObjectClickName.Add(Me.Text & "/" & sender.Name)
                    RuntimeScreen.ScreenObjectClickDt.Add(Now)
                Else
                    RuntimeScreen.ScreenObjectClickDt(Scr_obje_cls_sira) = Now
                End If

            End If
        End If

        ' Every press reaches the shared routine, whatever the button or name.
        obje_MouseDown_Click(sender, e)

    End Sub


    ''' <summary>
    ''' Release counterpart of obje_MouseDown_Click, stopped by either obje_yap_blok or upblok.
    ''' </summary>
    Private Sub obje_MouseUp_Click(ByVal sender As Object, ByVal e As Object)
        Dim posi As Integer
        If obje_yap_blok = True Then Return
        If upblok = True Then Return

        ' On release a gauge becomes obje, aktif_obje is cleared, and gauge_value_yaz runs for its
        ' row before the usual UpDownSelect call.
        If sender.name.ToString.StartsWith("Gauge_") = True Then

            aktif_obje = ""
            obje = sender
            obje_satır_bul(sender.name)
            gauge_value_yaz(obje_satır)

        End If

        posi = obje_satır_bul(sender.name)

        If posi < DataGridView1.RowCount Then UpDownSelect(sender, DataGridView1.Rows(posi).Cells(19).Value, True)

    End Sub

    ''' <summary>
    ''' Only left-button releases reach obje_MouseUp_Click.
    ''' </summary>
    Private Sub obje_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button <> MouseButtons.Left Then Exit Sub

        obje_MouseUp_Click(sender, e)
    End Sub

    Private Sub TS_obje_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim posi As Integer
        If obje_yap_blok = True Then Return
        If upblok = True Then Return
        If e.Button <> MouseButtons.Left Then Return

        posi = TS_obje_satır_bul(sender.name)
        ' TS objects keep their value in cell 28 of TSDatagrid, while screen objects use cell 19
        ' of DataGridView1.
        If posi < TSDatagrid.RowCount Then UpDownSelect(sender, TSDatagrid.Rows(posi).Cells(28).Value, True)

    End Sub

    Private Sub TS_obje_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim posi As Integer
        If obje_yap_blok = True Then Return
        If e.Button = MouseButtons.Left Then
            ' A left press on a "TS_Prog" object returns here, before focus moves and before
            ' UpDownSelect runs.
            If sender.name.ToString.StartsWith("TS_Prog") Then Return
        End If
        On Error Resume Next
        ' Focus moves to ffultekk instead of the sender, and any error is skipped.
        ffultekk.Select()
        If e.Button = MouseButtons.Left Then
            posi = TS_obje_satır_bul(sender.name)
            If posi < TSDatagrid.RowCount Then UpDownSelect(sender, TSDatagrid.Rows(posi).Cells(28).Value, False)
        End If
    End Sub

    Private upblok As Boolean
    ''' <summary>
    ''' Set to the result tag's index after an "=" form call succeeds.
    ''' </summary>
    Private LastIndex As Integer

    ''[32748] & "\" & [32683] & "=ChartZoom(" & [17501] & ")"
    Public Function ActiveXMethodRun(ByVal source As String)
        On Error GoTo err_

        Dim prms_i, converted_args As Integer
        Dim arg_value As Object


        Dim ActXStr As String()
        Dim parts() As String
        Dim Reftab As Integer
        ' Example "Chart_1\ChartZoom(TagA)": parts(0) is "Chart_1" and parts(1) is
        ' "ChartZoom(TagA)".
        parts = Split(source, "\")


        ' Nothing is run if obje_sec returns False for the object name.
        If obje_sec(parts(0)) = True Then
            ActXStr = Split(parts(1), "=")

            If ActXStr.Length = 1 Then
                If ActXStr(0) <> "" Then
                    ' Cuts the last character, taken to be ")". "ChartZoom(TagA)" becomes
                    ' "ChartZoom(TagA", which splits into "ChartZoom" and "TagA". Text without "("
                    ' leaves no parts(1), and the error goes to err_.
                    ActXStr(0) = Mid(ActXStr(0), 1, ActXStr(0).Length - 1)
                    parts = Split(ActXStr(0), "(")
                    If parts(1) = "" Then
                        Dim method_info As System.Reflection.MethodInfo
                        ' An overloaded method name makes GetMethod throw, which also ends in
                        ' err_.
                        method_info = obje.GetType.GetMethod(parts(0))
                        If method_info IsNot Nothing Then
                            method_info.Invoke(obje, Nothing)
                            Return Nothing
                        End If
                    Else

                        Dim args_ As Object() = Nothing
                        ActXStr = Split(parts(1), ",")
                        Dim method_info As System.Reflection.MethodInfo = obje.GetType.GetMethod(parts(0))

                        If Not method_info Is Nothing Then
                            Dim param_infos As System.Reflection.ParameterInfo() = method_info.GetParameters()
                            ' Argument and parameter counts must match. Each argument is a tag
                            ' name, and ArgObjeYap receives that tag's index together with the
                            ' parameter type name.
                            If param_infos.Length = ActXStr.Length Then
                                ReDim args_(ActXStr.Length - 1)
                                For prms_i = 0 To ActXStr.Length - 1
                                    arg_value = RuntimeScreen.ArgObjeYap(Array.IndexOf(Tag_Creator.TagTableTagName, ActXStr(prms_i)), param_infos(prms_i).ParameterType.Name)
                                    If Not arg_value Is Nothing Then
                                        args_(prms_i) = arg_value
                                        converted_args = converted_args + 1
                                    End If
                                Next
                                ' If any argument converts to Nothing, the call is skipped
                                ' silently.
                                If converted_args = ActXStr.Length Then
                                    method_info.Invoke(obje, args_)
                                End If
                                Return Nothing
                            End If
                        End If
                    End If
                End If
                ' The one-part form never returns the method's result.
                Return Nothing
            End If


            ' Example "Chart_1\TagR=Get(TagA)": ActXStr holds "TagR" and "Get(TagA)", and the call
            ' goes ahead only if TagR is in the tag table. More than one "=" skips both forms and
            ' returns Nothing.
            If ActXStr.Length = 2 Then
                Reftab = Array.IndexOf(Tag_Creator.TagTableTagName, ActXStr(0))
                If Reftab > -1 Then
                    ActXStr(1) = Mid(ActXStr(1), 1, ActXStr(1).Length - 1)
                    parts = Split(ActXStr(1), "(")
                    If Not (parts(1) = "") Then

                        Dim args_ As Object() = Nothing
                        ActXStr = Split(parts(1), ",")
                        Dim method_info As System.Reflection.MethodInfo = obje.GetType.GetMethod(parts(0))

                        If Not method_info Is Nothing Then
                            Dim param_infos As System.Reflection.ParameterInfo() = method_info.GetParameters()
                            If param_infos.Length = ActXStr.Length Then
                                ReDim args_(ActXStr.Length - 1)
                                For prms_i = 0 To ActXStr.Length - 1

                                    arg_value = RuntimeScreen.ArgObjeYap(Array.IndexOf(Tag_Creator.TagTableTagName, ActXStr(prms_i)), param_infos(prms_i).ParameterType.Name)

                                    If Not arg_value Is Nothing Then
                                        args_(prms_i) = arg_value
                                        converted_args = converted_args + 1
                                    End If
                                Next
                                If converted_args = ActXStr.Length Then
                                    ' The result goes back to the caller, and LastIndex records
                                    ' TagR's index.
                                    Dim rvl As Object = method_info.Invoke(obje, args_)
                                    LastIndex = Reftab
                                    Return rvl
                                End If
                            End If
                        End If

                    Else
                        Dim method_info As System.Reflection.MethodInfo = obje.GetType.GetMethod(parts(0))
                        If Not method_info Is Nothing Then
                            ' The no-argument call runs only when the method takes no parameters.
                            If method_info.GetParameters.Length = 0 Then

                                Dim rvl As Object = method_info.Invoke(obje, Nothing)
                                LastIndex = Reftab
                                Return rvl
                            End If
                        End If
                    End If
                End If
            End If

        End If
        Return Nothing
' Shows the error text. The function then ends without a Return, so its result is Nothing.
err_:
        MsgBox(Err.Description)
    End Function

End Class
