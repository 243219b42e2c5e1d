' Runs a script DLL for this runtime screen form, either on a BackgroundWorker or directly on the
' calling thread. The direct path loads the assembly and creates a DralaLio.MainClass instance. It
' fills that instance's public fields from host state and tag grid rows, calls Load, then copies
' results back: AnaSayfa objects by assignment, changed tag values through val_gir, and a
' requested screen change through ScreenBulAc. Tag fields are matched to grid rows by their order
' among the non-reserved public fields, and the row indices from the first successful run are
' cached in ScriptName and ScriptTagId.
Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves a script name to its DLL and runs it in the background or directly. A direct run
    ''' fills the public fields of DralaLio.MainClass, calls Load, then writes changed fields back. Any
    ''' failure before opening a screen adds the DLL to ScriptBlocked.
    ''' </summary>
    Friend Sub script_run(ByVal Script_name As String)
        ' Set True when a row-index array for this DLL was already cached, so the fill loop reuses
        ' it instead of looking tag names up again.
        Dim kayith_sts As Boolean
        Dim date_data As Date
        Dim single_data As Single
        Dim short_data As Int16
        Dim integer32_data As Int32
        ' Holds, for the n-th non-reserved field in GetFields order, the DataGridView1 row of the
        ' tag with that name.
        Dim selected_tagid() As Integer
        Dim tagval_data As Boolean
        Dim int_modul_name As System.Reflection.Assembly
        Dim form_instance As Object
        Dim script_obje As Object
        ' Receives the ScreenName field after Load; a value other than this form's caption asks
        ' for a screen switch.
        Dim GCObject_Name As String
        Dim scrptnm As String
        Dim var_cnt As Integer
        Dim script_dll_index As Integer
        Dim myfld As System.Reflection.FieldInfo
        Dim myfld_form_instance As System.Reflection.FieldInfo

        ' An empty name returns before the error handler is armed, so it can never block anything.
        If Script_name = "" Then Exit Sub
        On Error GoTo L1
        scrptnm = Script_name
        ' Drops the last four characters of the opened project file name and treats the result as
        ' a folder. For example, "plant.xyz" and script "Pump" give "plant\Pump", the key searched
        ' in Script_Name_List.
        Script_name = Mid(AnaSayfa.OpenFileDialog1.FileName, 1, AnaSayfa.OpenFileDialog1.FileName.Length - 4) & "\" & Script_name
        ' Script_Name_List and Script_Dll_List are parallel arrays, so the index found here
        ' selects the DLL path on the next lines. A name that is not listed returns silently.
        script_dll_index = Array.IndexOf(AnaSayfa.Script_Name_List, Script_name)
        If script_dll_index < 0 Then Exit Sub
        Script_name = AnaSayfa.Script_Dll_List(script_dll_index)
        ' A DLL that failed before stays in ScriptBlocked and is skipped with no message on every
        ' later call.
        If ScriptBlocked.IndexOf(Script_name) > -1 Then Exit Sub
        If Script_name = "" Then Exit Sub
        ' A missing file only shows a message and is not added to ScriptBlocked, so it is checked
        ' again on the next call.
        If Not My.Computer.FileSystem.FileExists(Script_name) Then
            MessageBox.Show("Script Not Found: " & Script_name)
            Exit Sub
        End If
        ' Background scripts are keyed by the short name in RunScriptName, so a second call for a
        ' name already in that list returns without starting another worker.
        If AnaSayfa.ScriptRunTypeGet(scrptnm) Then
            If RunScriptName.IndexOf(scrptnm) = -1 Then
                RunScriptName.Add(scrptnm)
            Else
                Exit Sub
            End If
            Dim bckScript1 As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
            bckScript1.WorkerSupportsCancellation = True
            AddHandler bckScript1.DoWork, AddressOf Me.ScriptBackWork_DoWork
            AddHandler bckScript1.RunWorkerCompleted, AddressOf ScriptBackWork_RunWorkerCompleted
            ' The worker receives this ArrayList as its argument, and each value is identified
            ' only by its position. Inserting or reordering entries shifts every later index that
            ' the DoWork handler reads.
            Dim script_var As New ArrayList
            script_var.Add(Script_name)
            script_var.Add(scrptnm)
            script_var.Add(Tag_Creator.DataGridView1)
            script_var.Add(DralaLio.Tag_Creator.TagTableTagName)
            script_var.Add(DralaLio.Tag_Creator.TagTableTagValue)
            script_var.Add(AnaSayfa.password)
            script_var.Add(AnaSayfa.account_name)
            script_var.Add(AnaSayfa.StTag_Alarm)
            script_var.Add(DralaLio.AnaSayfa.PlcConnectionFault)
            script_var.Add(AnaSayfa.SmsOrEmailFault)
            script_var.Add(AnaSayfa.ServerConnectionFault)
            script_var.Add(AnaSayfa.DralaLioScadaObject_1)
            script_var.Add(AnaSayfa.DralaLioScadaObject_2)
            script_var.Add(AnaSayfa.DralaLioScadaObject_3)
            script_var.Add(AnaSayfa.DralaLioScadaObject_4)
            script_var.Add(AnaSayfa.DralaLioScadaObject_5)
            script_var.Add(AnaSayfa.DralaLioScadaObject_6)
            script_var.Add(AnaSayfa.DralaLioScadaObject_7)
            script_var.Add(AnaSayfa.DralaLioScadaObject_8)
            script_var.Add(AnaSayfa.DralaLioScadaObject_9)
            script_var.Add(AnaSayfa.DralaLioScadaObject_10)
            ' PlcErrorList is called here, so the worker gets the result as it was at start, not a
            ' live call.
            script_var.Add(AnaSayfa.PlcErrorList())

            script_var.Add(ObjeNameList)
            script_var.Add(ScreenObjectList)
            script_var.Add(Tag_Creator.RWTagValue)
            script_var.Add(Tag_Creator.RowCountSqlTable)
            script_var.Add(Tag_Creator.PlcCommInterface)
            script_var.Add(Tag_Creator.ScadaScreen)

            bckScript1.RunWorkerAsync(script_var)
            Exit Sub
        End If
        ' From here until the error handler is switched, any failure jumps to L1 and blocks the
        ' DLL.
        int_modul_name = System.Reflection.Assembly.LoadFrom(Script_name)
        ' CreateInstance gives Nothing when the DLL has no DralaLio.MainClass type. The GetType call
        ' below then fails, and the DLL is blocked.
        form_instance = int_modul_name.CreateInstance("DralaLio.MainClass")
        ' With zero grid rows, the bound is -1, which gives an empty array, so the first tag field
        ' then raises an index error.
        ReDim selected_tagid(Tag_Creator.DataGridView1.RowCount - 1)
        ' ScriptName and ScriptTagId are parallel lists keyed by DLL path. A hit reuses the stored
        ' index array; a miss leaves kayith_sts at its False default.
        If ScriptName.Count = 0 Then
            kayith_sts = False
        Else
            Dim int_i As Integer = ScriptName.IndexOf(Script_name)
            If int_i > -1 Then
                selected_tagid = ScriptTagId(int_i)
                kayith_sts = True
            End If
        End If
        ' Each public field is handled once. Reserved names get host values, and every other name
        ' counts as a tag field and takes the next slot of selected_tagid. The cached array stays
        ' correct only while the DLL lists its fields in the same order.
        For Each myfld_form_instance In form_instance.GetType.GetFields()
            Dim mystr As String = myfld_form_instance.Name
            Select Case mystr
                Case "ScadaScreen"
                    myfld_form_instance.SetValue(form_instance, Tag_Creator.ScadaScreen)
                Case "RWTagValue"
                    myfld_form_instance.SetValue(form_instance, Tag_Creator.RWTagValue)
                Case "ObjectNameOfActiveScreen"
                    myfld_form_instance.SetValue(form_instance, ObjeNameList)
                Case "ObjectOfActiveScreen"
                    myfld_form_instance.SetValue(form_instance, ScreenObjectList)
                Case "RowCountSqlTable"
                    myfld_form_instance.SetValue(form_instance, Tag_Creator.RowCountSqlTable)
                Case "PlcCommInterface"
                    myfld_form_instance.SetValue(form_instance, Tag_Creator.PlcCommInterface)
                Case "PlcCommError"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.PlcErrorList())
                Case "DralaLioScadaObject_1"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_1)
                Case "DralaLioScadaObject_2"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_2)
                Case "DralaLioScadaObject_3"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_3)
                Case "DralaLioScadaObject_4"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_4)
                Case "DralaLioScadaObject_5"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_5)
                Case "DralaLioScadaObject_6"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_6)
                Case "DralaLioScadaObject_7"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_7)
                Case "DralaLioScadaObject_8"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_8)
                Case "DralaLioScadaObject_9"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_9)
                Case "DralaLioScadaObject_10"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.DralaLioScadaObject_10)
                Case "TagValueTable"
                    myfld_form_instance.SetValue(form_instance, DralaLio.Tag_Creator.TagTableTagValue)
                Case "TagNameTable"
                    myfld_form_instance.SetValue(form_instance, DralaLio.Tag_Creator.TagTableTagName)
                Case "PasswordTag"
                    ' The password is converted to Int16 before SetValue, so the field must accept
                    ' a Short.
                    short_data = AnaSayfa.password
                    myfld_form_instance.SetValue(form_instance, short_data)
                ' Each PasswordLevelN is True when the password is at least N. For example,
                ' password 3 sets levels 1 to 3 True and 4 to 10 False.
                Case "PasswordLevel1"
                    If AnaSayfa.password >= 1 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel2"
                    If AnaSayfa.password >= 2 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel3"
                    If AnaSayfa.password >= 3 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel4"
                    If AnaSayfa.password >= 4 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel5"
                    If AnaSayfa.password >= 5 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel6"
                    If AnaSayfa.password >= 6 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel7"
                    If AnaSayfa.password >= 7 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel8"
                    If AnaSayfa.password >= 8 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel9"
                    If AnaSayfa.password >= 9 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "PasswordLevel10"
                    If AnaSayfa.password >= 10 Then
                        myfld_form_instance.SetValue(form_instance, True)
                    Else
                        myfld_form_instance.SetValue(form_instance, False)
                    End If
                Case "UserName"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.account_name)
                Case "Now"
                    ' Now, NowDate and NowTime are taken at separate moments and use the current
                    ' culture's short date and long time formats.
                    myfld_form_instance.SetValue(form_instance, Now)
                Case "NowDate"
                    myfld_form_instance.SetValue(form_instance, Now.ToShortDateString)
                Case "NowTime"
                    myfld_form_instance.SetValue(form_instance, Now.ToLongTimeString)
                Case "Alarm"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.StTag_Alarm)
                Case "PlcConnectionFault"
                    myfld_form_instance.SetValue(form_instance, DralaLio.AnaSayfa.PlcConnectionFault)
                Case "SmsOrEmailFault"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.SmsOrEmailFault)
                Case "ServerConnectionFault"
                    myfld_form_instance.SetValue(form_instance, AnaSayfa.ServerConnectionFault)
                Case "ScreenName"
                    ' The script sees this form's caption and may overwrite it to request another
                    ' screen; the read-back loop picks that up.
                    myfld_form_instance.SetValue(form_instance, Me.Text)
                Case Else
                    var_cnt = var_cnt + 1
                    If kayith_sts = False Then
                        ' Array.IndexOf gives -1 when no tag has this field's name. The grid
                        ' access just below then fails, and the DLL is blocked.
                        selected_tagid(var_cnt - 1) = Array.IndexOf(DralaLio.Tag_Creator.TagTableTagName, myfld_form_instance.Name)
                    End If
                    ' Column 2 holds the tag's type name and column 3 its current value. A type
                    ' name matching no case leaves the field at its default, but var_cnt still
                    ' advances so later fields keep their slots.
                    Select Case Tag_Creator.DataGridView1.Item(2, selected_tagid(var_cnt - 1)).Value
                        Case "Boolean"
                            ' Val reads leading digits, so "0" or text with no number gives False,
                            ' while "1" or "5" gives True.
                            If Val(Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value) = 0 Then
                                tagval_data = False
                            Else
                                tagval_data = True
                            End If
                            myfld_form_instance.SetValue(form_instance, tagval_data)
                        Case "Signed int16"
                            ' The cell value is converted implicitly. A value outside the target
                            ' range, such as 40000 for a signed 16-bit tag, throws and blocks the
                            ' DLL.
                            short_data = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                            myfld_form_instance.SetValue(form_instance, short_data)
                        Case "Usigned int16"
                            Dim Ushort_data As UInt16 = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                            myfld_form_instance.SetValue(form_instance, Ushort_data)
                        Case "Signed int32"
                            integer32_data = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                            myfld_form_instance.SetValue(form_instance, integer32_data)
                        Case "Usigned int32"
                            Dim Uinteger32_data As UInt32 = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                            myfld_form_instance.SetValue(form_instance, Uinteger32_data)
                        Case "Floatpoint"
                            single_data = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                            myfld_form_instance.SetValue(form_instance, single_data)
                        Case "Date Time"
                            date_data = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                            myfld_form_instance.SetValue(form_instance, date_data)
                        Case "String"
                            ' An empty cell is passed as an empty string instead of being
                            ' converted with ToString.
                            If Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value <> "" Then
                                myfld_form_instance.SetValue(form_instance, Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value.ToString)
                            Else
                                myfld_form_instance.SetValue(form_instance, "")
                            End If
                    End Select
            End Select
        Next
        ' Load is called by name with no arguments. If the type has no such method, the call fails
        ' and the DLL is blocked. Whatever Load changes in the fields is read back below.
        script_obje = form_instance.GetType.InvokeMember("Load", Reflection.BindingFlags.InvokeMethod, Nothing, form_instance, Nothing)
        ' Resetting the counter makes the read-back visit tag fields in the same order as the fill
        ' loop, so the n-th tag field maps to the same grid row again.
        var_cnt = 0
        Dim scrpt_data As String
        ' Only the DralaLioScadaObject fields, ScreenName and tag fields are read back. Empty cases
        ' skip the other reserved names, and VB Case blocks never fall through.
        For Each myfld In form_instance.GetType.GetFields
            Dim mystr As String = myfld.Name
            Select Case mystr
                Case "ScadaScreen"
                Case "RWTagValue"
                Case "ObjectNameOfActiveScreen"
                Case "ObjectOfActiveScreen"
                Case "RowCountSqlTable"
                Case "PlcCommInterface"
                Case "PlcCommError"
                Case "DralaLioScadaObject_1"
                    ' The field's current object is written back, so a script may replace the
                    ' shared AnaSayfa object, not only change it.
                    AnaSayfa.DralaLioScadaObject_1 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_2"
                    AnaSayfa.DralaLioScadaObject_2 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_3"
                    AnaSayfa.DralaLioScadaObject_3 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_4"
                    AnaSayfa.DralaLioScadaObject_4 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_5"
                    AnaSayfa.DralaLioScadaObject_5 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_6"
                    AnaSayfa.DralaLioScadaObject_6 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_7"
                    AnaSayfa.DralaLioScadaObject_7 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_8"
                    AnaSayfa.DralaLioScadaObject_8 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_9"
                    AnaSayfa.DralaLioScadaObject_9 = myfld.GetValue(form_instance)
                Case "DralaLioScadaObject_10"
                    AnaSayfa.DralaLioScadaObject_10 = myfld.GetValue(form_instance)
                Case "TagValueTable"
                Case "TagNameTable"
                Case "PasswordTag"
                Case "PasswordLevel1"
                Case "PasswordLevel2"
                Case "PasswordLevel3"
                Case "PasswordLevel4"
                Case "PasswordLevel5"
                Case "PasswordLevel6"
                Case "PasswordLevel7"
                Case "PasswordLevel8"
                Case "PasswordLevel9"
                Case "PasswordLevel10"
                Case "UserName"
                Case "Now"
                Case "NowDate"
                Case "NowTime"
                Case "Alarm"
                Case "PlcConnectionFault"
                Case "SmsOrEmailFault"
                Case "ServerConnectionFault"
                Case "ScreenName"
                    ' Assigning to a String converts whatever the script left in the field.
                    GCObject_Name = myfld.GetValue(form_instance)
                Case Else
                    var_cnt = var_cnt + 1
                    ' The grid value is read as a string and compared with the field after VB's
                    ' implicit conversion. For example, a cell holding "12" and a field set to 15
                    ' differ, so val_gir receives the row index and the new value; equal values
                    ' cause no write.
                    scrpt_data = Tag_Creator.DataGridView1.Item(3, selected_tagid(var_cnt - 1)).Value
                    If scrpt_data <> myfld.GetValue(form_instance) Then
                        val_gir(selected_tagid(var_cnt - 1), myfld.GetValue(form_instance), "")
                    End If
            End Select
        Next
        ' Only a run that reached this point without error records its index array, so a failing
        ' run never leaves a partial cache.
        If kayith_sts = False Then
            ScriptName.Add(Script_name)
            ScriptTagId.Add(selected_tagid)
        End If
        ' From here on, errors leave through L0 without a message and without blocking the DLL.
        On Error GoTo L0
        ' For example, ScreenName "Boiler" on a form titled "Main" becomes "OpenScreen/Boiler",
        ' which splits into {"OpenScreen", "Boiler"} for ScreenBulAc. A name containing "/" yields
        ' extra parts.
        If GCObject_Name <> "" And GCObject_Name <> Me.Text Then
            GCObject_Name = "OpenScreen/" & GCObject_Name
            Dim ObjectAdi() As String = Split(GCObject_Name, "/")
            ScreenBulAc(ObjectAdi)
        End If
L0:
        Exit Sub
L1:
        ' The membership check keeps each DLL path in ScriptBlocked at most once, and the entry
        ' makes the early return near the top skip this DLL from then on.
        If ScriptBlocked.IndexOf(Script_name) = -1 Then
            ScriptBlocked.Add(Script_name)
        End If
        MessageBox.Show("This Script Blocked: " & Err.Description, Script_name)
    End Sub

End Class
