' Runs a compiled script assembly on a background worker: it loads the assembly from a file,
' creates its DralaLio.MainClass object, fills that object's public fields with screen, tag, user
' and alarm data, then calls its Load method. The DoWork argument is a fixed-position array of 28
' values, and e.Result returns the loaded object with its bookkeeping. ScriptName and ScriptTagId
' act as a cache keyed by script file name, so a script seen before reuses its tag-row lookup. Any
' error at any step jumps to one handler, which adds the file to ScriptBlocked and reports the
' error.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parallel to ScriptName: the entry at the same index is the Integer array that maps each
    ''' script variable field to its row in the tag grid.
    ''' </summary>
    Friend ScriptTagId As ArrayList
    ''' <summary>
    ''' Script file names whose tag-row index arrays are cached in ScriptTagId at the matching
    ''' position.
    ''' </summary>
    Friend ScriptName As ArrayList

    Private Sub ScriptBackWork_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim v As Boolean
        Dim GuiObjectsCount As Integer
        ' Every failure below jumps to L0, including bad argument casts, a missing file, a missing
        ' Load method and an out-of-range grid row.
        On Error GoTo L0
        Dim ReturnCode As New ArrayList
        ' The caller must pack e.Argument in exactly this order (0 to 27), because each value is
        ' read by position and converted by late binding.
        Dim ScriptFileName As String = e.Argument(0)
        Dim ScriptImagePath As String = e.Argument(1)
        Dim DGV_TagId_ScriptName As DataGridView = e.Argument(2)
        Dim TagName() As String = e.Argument(3)
        Dim TagValue() As String = e.Argument(4)
        Dim PasswordLevel As Integer = e.Argument(5)
        Dim UserName As String = e.Argument(6)
        Dim AlarmCode As Integer = e.Argument(7)
        Dim PlcConnectionFault As Boolean = e.Argument(8)
        Dim SmsOrEmailFault As Boolean = e.Argument(9)
        Dim ServerConnectionFault As Boolean = e.Argument(10)
        Dim DralaLioScadaObject_1 As Object = e.Argument(11)
        Dim DralaLioScadaObject_2 As Object = e.Argument(12)
        Dim DralaLioScadaObject_3 As Object = e.Argument(13)
        Dim DralaLioScadaObject_4 As Object = e.Argument(14)
        Dim DralaLioScadaObject_5 As Object = e.Argument(15)
        Dim DralaLioScadaObject_6 As Object = e.Argument(16)
        Dim DralaLioScadaObject_7 As Object = e.Argument(17)
        Dim DralaLioScadaObject_8 As Object = e.Argument(18)
        Dim DralaLioScadaObject_9 As Object = e.Argument(19)
        Dim DralaLioScadaObject_10 As Object = e.Argument(20)
        Dim PlcCommError() As String = e.Argument(21)
        Dim ObjectNameOfActiveScreen As ArrayList = e.Argument(22)
        Dim ObjectOfActiveScreen As ArrayList = e.Argument(23)
        Dim RWTagValue As Object = e.Argument(24)
        Dim RowCountSqlTable As Object = e.Argument(25)
        Dim PlcCommInterface As Object = e.Argument(26)
        Dim ScadaScreen As Object = e.Argument(27)

        Dim DralaLioScriptAssembly As System.Reflection.Assembly
        Dim DralaLioScriptObject As Object

        ' Loads the script file into the process; a missing or invalid file raises an error and
        ' sends control to L0.
        DralaLioScriptAssembly = Reflection.Assembly.LoadFrom(ScriptFileName)
        ' CreateInstance returns Nothing when the assembly has no DralaLio.MainClass type, so the
        ' GetType call below fails and the script is blocked.
        DralaLioScriptObject = DralaLioScriptAssembly.CreateInstance("DralaLio.MainClass")
        ' One slot per grid row; with zero rows the array is empty, so the first variable field
        ' would be out of range.
        Dim ScriptRowTagNameArrayIndex(DGV_TagId_ScriptName.RowCount - 1) As Integer

        ' v records whether a cached row-index array is used (True) or one is built from the tag
        ' names during this run (False).
        If Me.ScriptName.Count = 0 Then
            v = False
        Else
            'ScriptName daha önceden seçilmişse listeye eklenmez, Var olan index numarasını buler ve o indexteki ScriptRowTagNameArrayIndex dizisini alır
            Dim CellIndex As Integer = Me.ScriptName.IndexOf(ScriptFileName)
            If CellIndex > -1 Then
                ' The cached array is valid only if the script's variable fields are visited in
                ' the same order as when the array was first built.
                ScriptRowTagNameArrayIndex = Me.ScriptTagId(CellIndex)
                v = True 'Script daha önce çalıştırıldı 
            End If
        End If

        'Değişken Buluyor
        Dim ags As System.Reflection.FieldInfo() = DralaLioScriptObject.GetType().GetFields
        For Each ag As System.Reflection.FieldInfo In ags
            Select Case ag.Name
                Case "ScadaScreen"
                    ag.SetValue(DralaLioScriptObject, ScadaScreen)
                Case "RWTagValue"
                    ag.SetValue(DralaLioScriptObject, RWTagValue)
                Case "ObjectNameOfActiveScreen"
                    ag.SetValue(DralaLioScriptObject, ObjectNameOfActiveScreen)
                Case "ObjectOfActiveScreen"
                    ag.SetValue(DralaLioScriptObject, ObjectOfActiveScreen)
                Case "RowCountSqlTable"
                    ag.SetValue(DralaLioScriptObject, RowCountSqlTable)
                Case "PlcCommInterface"
                    ag.SetValue(DralaLioScriptObject, PlcCommInterface)
                Case "PlcCommError"
                    ag.SetValue(DralaLioScriptObject, PlcCommError)
                Case "DralaLioScadaObject_1"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_1)
                Case "DralaLioScadaObject_2"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_2)
                Case "DralaLioScadaObject_3"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_3)
                Case "DralaLioScadaObject_4"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_4)
                Case "DralaLioScadaObject_5"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_5)
                Case "DralaLioScadaObject_6"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_6)
                Case "DralaLioScadaObject_7"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_7)
                Case "DralaLioScadaObject_8"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_8)
                Case "DralaLioScadaObject_9"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_9)
                Case "DralaLioScadaObject_10"
                    ag.SetValue(DralaLioScriptObject, DralaLioScadaObject_10)
                Case "TagValueTable"
                    ag.SetValue(DralaLioScriptObject, TagValue)
                Case "TagNameTable"
                    ag.SetValue(DralaLioScriptObject, TagName)
                Case "PasswordTag"
                    ' Int16 conversion: a PasswordLevel above 32767 overflows and the script is
                    ' blocked through L0.
                    Dim tm As Int16
                    tm = PasswordLevel
                    ag.SetValue(DralaLioScriptObject, tm)
                ' Each PasswordLevelN flag is True when the user level is at least N; for example,
                ' level 3 sets PasswordLevel1 to PasswordLevel3 True and PasswordLevel4 to
                ' PasswordLevel10 False.
                Case "PasswordLevel1"
                    If PasswordLevel >= 1 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel2"
                    If PasswordLevel >= 2 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel3"
                    If PasswordLevel >= 3 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel4"
                    If PasswordLevel >= 4 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel5"
                    If PasswordLevel >= 5 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel6"
                    If PasswordLevel >= 6 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel7"
                    If PasswordLevel >= 7 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel8"
                    If PasswordLevel >= 8 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel9"
                    If PasswordLevel >= 9 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "PasswordLevel10"
                    If PasswordLevel >= 10 Then
                        ag.SetValue(DralaLioScriptObject, True)
                    Else
                        ag.SetValue(DralaLioScriptObject, False)
                    End If
                Case "UserName"
                    ag.SetValue(DralaLioScriptObject, UserName)
                ' Now, NowDate and NowTime are taken separately at the moment each field is
                ' reached, and the two strings use the current culture's formats.
                Case "Now"
                    ag.SetValue(DralaLioScriptObject, Now)
                Case "NowDate"
                    ag.SetValue(DralaLioScriptObject, Now.ToShortDateString)
                Case "NowTime"
                    ag.SetValue(DralaLioScriptObject, Now.ToLongTimeString)
                Case "Alarm"
                    ag.SetValue(DralaLioScriptObject, AlarmCode)
                Case "PlcConnectionFault"
                    ag.SetValue(DralaLioScriptObject, PlcConnectionFault)
                Case "SmsOrEmailFault"
                    ag.SetValue(DralaLioScriptObject, SmsOrEmailFault)
                Case "ServerConnectionFault"
                    ag.SetValue(DralaLioScriptObject, ServerConnectionFault)
                ' The script receives the caption of this form.
                Case "ScreenName"
                    ag.SetValue(DralaLioScriptObject, Me.Text)
                Case Else
                    ' Counts only fields that are not special names, so the third such field uses
                    ' slot 2 of ScriptRowTagNameArrayIndex.
                    GuiObjectsCount += 1
                    Dim blm As Boolean
                    Dim i16 As Int16
                    Dim Uinti16 As UInt16
                    Dim Inti32 As Int32
                    Dim UIinti32 As UInt32
                    Dim fl As Single
                    Dim dtm As Date

                    If v = False Then
                        ' Array.IndexOf returns -1 when no tag has the field's name; Rows(-1) then
                        ' raises an error, and the script is blocked.
                        ScriptRowTagNameArrayIndex(GuiObjectsCount - 1) = Array.IndexOf(TagName, ag.Name)
                    End If
                    ' Column 2 of the matched row holds the tag's type name and column 3 holds its
                    ' value; a type name not listed below leaves the field unset.
                    Select Case DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(2).Value
                        Case "Boolean"
                            ' Val gives 0 for "0" and for text with no leading number, so those
                            ' cells become False, while "1" or "5" becomes True.
                            If Val(DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value) = 0 Then
                                blm = False
                            Else
                                blm = True
                            End If
                            ag.SetValue(DralaLioScriptObject, blm)
                        Case "Signed int16"
                            ' Integer cells are converted by late binding; a value outside the
                            ' target range, such as 40000 for Signed int16, raises an overflow
                            ' that goes to L0.
                            i16 = DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value
                            ag.SetValue(DralaLioScriptObject, i16)
                        Case "Usigned int16"
                            Uinti16 = DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value
                            ag.SetValue(DralaLioScriptObject, Uinti16)
                        Case "Signed int32"
                            Inti32 = DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value
                            ag.SetValue(DralaLioScriptObject, Inti32)
                        Case "Usigned int32"
                            UIinti32 = DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value
                            ag.SetValue(DralaLioScriptObject, UIinti32)
                        Case "Floatpoint"
                            fl = DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value
                            ag.SetValue(DralaLioScriptObject, fl)
                        Case "Date Time"
                            dtm = DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value
                            ag.SetValue(DralaLioScriptObject, dtm)
                        Case "String"
                            ' A non-empty cell is passed as its ToString text; otherwise the field
                            ' is set to an empty string.
                            If DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value <> "" Then
                                ag.SetValue(DralaLioScriptObject, DGV_TagId_ScriptName.Rows(ScriptRowTagNameArrayIndex(GuiObjectsCount - 1)).Cells(3).Value.ToString)
                            Else
                                ag.SetValue(DralaLioScriptObject, "")
                            End If
                    End Select
            End Select
        Next
        ' Load is called by name with no arguments only after all fields are filled, so the script
        ' sees the injected values; an exception thrown inside Load also ends in L0.
        Dim m As Object = DralaLioScriptObject.GetType.InvokeMember("Load", Reflection.BindingFlags.InvokeMethod, Nothing, DralaLioScriptObject, Nothing)
        ' Success result layout: 0 image path, 1 script object, 2 row-index array, 3 the cached
        ' flag v, 4 script file name.
        ReturnCode.Add(ScriptImagePath)
        ReturnCode.Add(DralaLioScriptObject)
        ReturnCode.Add(ScriptRowTagNameArrayIndex)
        ReturnCode.Add(v)
        ReturnCode.Add(ScriptFileName)
        e.Result = ReturnCode
        ' Exit Sub keeps the success path from falling through into the error handler.
        Exit Sub
L0:
        ' The file name is added only once, so repeated failures of the same script leave a single
        ' entry.
        If Me.ScriptBlocked.IndexOf(ScriptFileName) = -1 Then
            Me.ScriptBlocked.Add(ScriptFileName)
        End If
        ' The error text is shown with the script file name as the caption.
        MessageBox.Show("This Script Blocked: " & Err.Description, ScriptFileName)
        ' The failure result holds only the image path, so a one-element result marks this path,
        ' against five elements on success.
        ReturnCode.Add(ScriptImagePath)
        e.Result = ReturnCode
    End Sub
End Class
