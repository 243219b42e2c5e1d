' Handles the end of a background script run, whose result array holds the script name, a result
' object, tag row indices, a screen-change flag and a screen name. The result object's public
' fields are read by reflection: the ten DralaLioScadaObject fields are copied back to AnaSayfa,
' ScreenName may open another screen, and other unlisted fields are written to tags whose values
' changed. Unless the runtime is closed, the script's name is finally removed from RunScriptName.
Imports System.Drawing.Drawing2D
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Script names; this handler removes the finished script's name, checking IndexOf first.
    ''' </summary>
    Dim RunScriptName As System.Collections.ArrayList

    Private Sub ScriptBackWork_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error GoTo Hata22
        If AnaSayfa.RuntimeAcik = False Then Exit Sub
        ' Too few results jump straight to the cleanup label, which still removes the script name.
        If e.Result.Count < 2 Then GoTo Hata22
        Dim _ScriptName As String = e.Result(0)
        Dim _ScreenName As String
        Dim DralaLioScadaObjectLocal = e.Result(1)
        Dim ChangeScreen As Boolean
        Dim Dongu2 As Integer
        Dim ScriptTag(Tag_Creator.DataGridView1.RowCount - 1) As Integer
        ' The array sized from the grid's row count is replaced outright by the returned index
        ' array.
        ScriptTag = e.Result(2)
        ChangeScreen = e.Result(3)
        Dim ScriptEkrani As String
        ' Only when no screen change was requested are the script's screen and tag indices
        ' appended to ScriptName and ScriptTagId.
        If ChangeScreen = False Then
            ScriptEkrani = e.Result(4)
            ScriptName.Add(ScriptEkrani)
            ScriptTagId.Add(ScriptTag)
        End If
        For Each Field As System.Reflection.FieldInfo In DralaLioScadaObjectLocal.GetType().GetFields
            Select Case Field.Name
                ' These listed system fields are skipped.
                Case "ScadaScreen", "RWTagValue", "ObjectNameOfActiveScreen", "ObjectOfActiveScreen", "RowCountSqlTable", "PlcCommInterface", "PlcCommError"
                Case "DralaLioScadaObject_1"
                    AnaSayfa.DralaLioScadaObject_1 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_2"
                    AnaSayfa.DralaLioScadaObject_2 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_3"
                    AnaSayfa.DralaLioScadaObject_3 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_4"
                    AnaSayfa.DralaLioScadaObject_4 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_5"
                    AnaSayfa.DralaLioScadaObject_5 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_6"
                    AnaSayfa.DralaLioScadaObject_6 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_7"
                    AnaSayfa.DralaLioScadaObject_7 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_8"
                    AnaSayfa.DralaLioScadaObject_8 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_9"
                    AnaSayfa.DralaLioScadaObject_9 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "DralaLioScadaObject_10"
                    AnaSayfa.DralaLioScadaObject_10 = Field.GetValue(DralaLioScadaObjectLocal)
                Case "TagValueTable", "TagNameTable", "PasswordTag", "PasswordLevel1", "PasswordLevel2", "PasswordLevel3"
                Case "PasswordLevel4", "PasswordLevel5", "PasswordLevel6", "PasswordLevel7", "PasswordLevel8", "PasswordLevel9"
                Case "PasswordLevel10", "UserName", "Now", "NowDate", "NowTime", "Alarm", "PlcConnectionFault", "SmsOrEmailFault", "ServerConnectionFault"
                Case "ScreenName"
                    _ScreenName = Field.GetValue(DralaLioScadaObjectLocal)
                ' Each remaining field is matched by position. For example, the third unlisted
                ' field gives Dongu2 = 3 and uses ScriptTag(2) as its grid row. The field order
                ' must therefore match the index array.
                Case Else
                    Dongu2 = Dongu2 + 1
                    Dim ValueTagCheck As String
                    ValueTagCheck = Tag_Creator.DataGridView1.Rows(ScriptTag(Dongu2 - 1)).Cells(3).Value
                    ' A value is written only when it differs from the grid's column 3 text.
                    If ValueTagCheck <> Field.GetValue(DralaLioScadaObjectLocal) Then
                        val_gir(ScriptTag(Dongu2 - 1), Field.GetValue(DralaLioScadaObjectLocal), "")
                    End If
            End Select
        Next
        ' From here an error jumps to HATA2, so a failed screen open still clears the script name.
        On Error GoTo HATA2
        If _ScreenName <> "" And _ScreenName <> Me.Text Then
            ' For example, Main becomes OpenScreen/Main, which is split into {OpenScreen, Main}
            ' for ScreenBulAc.
            _ScreenName = "OpenScreen/" & _ScreenName
            Dim SeperatingChar2() As String
            SeperatingChar2 = Split(_ScreenName, "/")
            ScreenBulAc(SeperatingChar2)
        End If
HATA2:
        If RunScriptName.IndexOf(_ScriptName) > -1 Then
            RunScriptName.Remove(_ScriptName)
        End If
HATA22:
        ' HATA2 falls through to here. The name is reread from e.Result(0) because an early jump
        ' can leave _ScriptName unset, and from here on errors are ignored.
        On Error Resume Next
        Dim FinishScriptname As String
        FinishScriptname = e.Result(0)
        If RunScriptName.IndexOf(FinishScriptname) > -1 Then
            RunScriptName.Remove(FinishScriptname)
        End If
    End Sub

End Class
