' Lets the user bind the properties, methods and events of an object, found by reflection, to
' project tags and script files, and stores those bindings in three Chr(2)-separated text lists.
' Load reflects ActiveObject into PropertyGrid, MethodGrid and EventGrid and decodes the three
' list fields into DataGridView1. While decoding, it colours each binding Salmon when its tag or
' script can no longer be found. The tab-specific refresh routines and the ComboBox2 handler
' compose one binding at a time as text in TextBox2. Button1 writes that binding into the
' DataGridView1 row chosen by yer_bul. OK_Button re-encodes DataGridView1 back into the list
' fields, while Cancel leaves the fields exactly as Load read them.
Imports System.Reflection
Imports System.IO

Public Class ActivexForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without As, so it is an Object and members such as Name are late bound.
    ''' GetPropertyList reflects its runtime type, so a plain New Object shows only the members of
    ''' System.Object.
    ''' </summary>
    Friend ActiveObject = New Object
    ''' <summary>
    ''' Records end with Chr(2), and their fields are split by "/". Each record holds
    ''' "Obj.Name,Method", the comma-joined argument tags, the return tag and the full call text.
    ''' </summary>
    Friend MethodList As String
    ''' <summary>
    ''' Each record holds "Obj.Name,Property", the chosen direction ("Read Only", "Write Only" or
    ''' "Read Write") and the tag name.
    ''' </summary>
    Friend PropertyList As String
    ''' <summary>
    ''' Each record holds "Obj.Name,Event", the script file name and the event's parameter text.
    ''' </summary>
    Friend EventList As String
    ''' <summary>
    ''' Used only by DataGridView1_CellClick. It reads DataGridView1 column 19 and TSDatagrid column
    ''' 28 of this form as Chr(2)-terminated reference lists.
    ''' </summary>
    Friend MyParentForm As Screen

    ''' <summary>
    ''' Turns one byte value into a one-character string through the system default code page. CByte
    ''' raises an overflow outside 0 to 255. Because this shadows Chr inside the class, the code
    ''' below calls Strings.Chr explicitly.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim son(0) As Byte
        son(0) = CByte(i)
        Return System.Text.Encoding.Default.GetString(son, 0, 1)
    End Function

    ''' <summary>
    ''' Returns only the first byte of the default-code-page encoding, so a character that encodes
    ''' to several bytes yields its lead byte. The result comes back as a boxed Byte.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim son() As Byte
        son = System.Text.Encoding.Default.GetBytes(c)
        Return son(0)

    End Function

    Private Sub ActivexForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' From here on, a statement that raises an error, such as indexing a field that a short
        ' record lacks, is skipped and the next one runs. A malformed record can therefore leave a
        ' partly filled row.
        On Error Resume Next

        EventGrid.Rows.Clear()
        MethodGrid.Rows.Clear()
        PropertyGrid.Rows.Clear()
        DataGridView1.Rows.Clear()
        CheckBox1.Checked = False
        CheckBox2.Checked = False

        ComboBox1.Items.Clear()
        ComboBox1.SelectedIndex = -1
        ComboBox1.Enabled = False

        ComboBox2.Items.Clear()
        ' These fixed names come before the project tags. ComboBox2_SelectedIndexChanged ignores
        ' index 0, so selecting PasswordTag never composes a binding.
        ComboBox2.Items.Add("PasswordTag")
        ComboBox2.Items.Add("PasswordLevel1")
        ComboBox2.Items.Add("PasswordLevel2")
        ComboBox2.Items.Add("PasswordLevel3")
        ComboBox2.Items.Add("PasswordLevel4")
        ComboBox2.Items.Add("PasswordLevel5")
        ComboBox2.Items.Add("PasswordLevel6")
        ComboBox2.Items.Add("PasswordLevel7")
        ComboBox2.Items.Add("PasswordLevel8")
        ComboBox2.Items.Add("PasswordLevel9")
        ComboBox2.Items.Add("PasswordLevel10")
        ComboBox2.Items.Add("UserName")
        ComboBox2.Items.Add("Now")
        ComboBox2.Items.Add("NowDate")
        ComboBox2.Items.Add("NowTime")
        ComboBox2.Items.Add("Alarm")
        ComboBox2.Items.Add("PlcConnectionFault")
        ComboBox2.Items.Add("SmsOrEmailFault")
        ComboBox2.Items.Add("ServerConnectionFault")
        ComboBox2.Items.Add("ScreenName")
        Dim i As Integer

        ' son is sized from the tag grid's row count and receives TagTableTagName, then it is
        ' sorted. It serves both as ComboBox2's tag list and as the lookup set for the colour
        ' checks below.
        Dim son(Tag_Creator.DataGridView1.RowCount - 1) As String
        Array.Copy(Tag_Creator.TagTableTagName, son, Tag_Creator.TagTableTagName.Length)
        If son.Length > 0 Then Array.Sort(son)
        ComboBox2.Items.AddRange(son)

        ' Selecting index 0 fires ComboBox2_SelectedIndexChanged, which returns at once because
        ' the index is below 1.
        ComboBox2.SelectedIndex = 0

        TextBox1.Text = ""
        TextBox2.Text = ""


        RadioButton3.Checked = True
        Button1.Enabled = False

        ' GetPropertyList fills the three member grids. ScriptListesiYap must run before the event
        ' loop below, because that loop tests each script name against ComboBox3's items.
        GetPropertyList()
        ScriptListesiYap()

        Dim temp() As String
        ' Every record ends with Chr(2), so the last split element is empty, and that is why each
        ' loop stops at Length - 2. For example, "Obj.Speed,Property/Read Only/T1" & Chr(2) splits
        ' into two elements, so only i = 0 runs. An empty list gives one element and no
        ' iterations.
        temp = Split(PropertyList, Strings.Chr(2), , CompareMethod.Binary)

        For i = 0 To temp.Length - 2
            Dim temp2() As String
            temp2 = Split(temp(i), "/", , CompareMethod.Binary)
            ' Property rows leave column 3 blank and have no "Cross Reference" text, so the
            ' cross-reference click does nothing for them.
            DataGridView1.Rows.Add(temp2(0), temp2(1), temp2(2), "")
            DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Cyan
            ' A property row is Cyan and turns Salmon only when its tag is in neither the project
            ' tags nor Tag_Creator.standarttag.
            If Array.IndexOf(son, temp2(2)) = -1 Then
                If Array.IndexOf(Tag_Creator.standarttag, temp2(2)) = -1 Then
                    DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
                End If
            End If
        Next

        temp = Split(MethodList, Strings.Chr(2), , CompareMethod.Binary)
        For i = 0 To temp.Length - 2
            Dim temp2() As String
            temp2 = Split(temp(i), "/", , CompareMethod.Binary)
            ' Method rows get "Cross Reference" in column 4, which DataGridView1_CellClick
            ' requires before it searches.
            DataGridView1.Rows.Add(temp2(0), temp2(1), temp2(2), temp2(3), "Cross Reference")
            DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.SpringGreen
            If temp2(1) <> "" Then
                ' Argument tags are comma-separated in field 1. For "T1,T9" with T9 unknown, the
                ' row turns Salmon and GoTo Devam skips the return-tag check, because the row is
                ' already marked.
                If temp2(0).EndsWith(",Method") Then
                    Dim temp3() As String
                    temp3 = Split(temp2(1), ",", , CompareMethod.Binary)
                    For j = 0 To temp3.Length - 1
                        If Array.IndexOf(son, temp3(j)) = -1 Then
                            If Array.IndexOf(Tag_Creator.standarttag, temp3(j)) = -1 Then
                                DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
                                GoTo Devam
                            End If
                        End If
                    Next
                End If
            End If

            ' The return tag is checked only when present, since a Void call stores no return tag.
            If temp2(2) <> "" Then
                If Array.IndexOf(son, temp2(2)) = -1 Then
                    If Array.IndexOf(Tag_Creator.standarttag, temp2(2)) = -1 Then
                        DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
                    End If
                End If
            End If
Devam:
        Next

        temp = Split(EventList, Strings.Chr(2), , CompareMethod.Binary)
        For i = 0 To temp.Length - 2
            Dim temp2() As String
            temp2 = Split(temp(i), "/", , CompareMethod.Binary)
            ' Event rows put the script file name in column 1 and the parameter text in column 3,
            ' which matches the layout OK_Button reads back.
            DataGridView1.Rows.Add(temp2(0), temp2(1), "", temp2(2))
            DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Violet
            ' The row keeps its Violet colour only when its script file name equals one of the
            ' ComboBox3 items that ScriptListesiYap listed. Otherwise it falls through to Salmon.
            For k = 0 To ComboBox3.Items.Count - 1
                If ComboBox3.Items(k) = temp2(1) Then GoTo Oldu
            Next
            DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
Oldu:
        Next

        ' Runs the refresh for the tab that is already active, so the editing controls match the
        ' grid's initial current cell.
        Select Case TabControl1.SelectedIndex
            Case 0
                PropertyGrid_Refresh()
            Case 1
                MethodGrid_Refresh()
            Case 2
                EventGrid_Refresh()
        End Select


    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with the script files that sit in a folder named after the opened project
    ''' file.
    ''' </summary>
    Private Sub ScriptListesiYap()
        Dim main_folder As String
        Dim file_name As String = AnaSayfa.OpenFileDialog1.FileName
        ' With no project file chosen, ComboBox3 keeps whatever items it already had.
        If file_name = "" Then Exit Sub

        ' The folder is the project path with its last four characters removed. For example,
        ' "Proj\Plant.xyz" becomes "Proj\Plant\".
        main_folder = Mid(file_name, 1, file_name.Length - 4)
        main_folder = main_folder & "\"

        ComboBox3.Items.Clear()

        ' A missing folder makes GetFiles raise an error. Callers that use On Error Resume Next
        ' then skip the rest of this routine.
        For Each file_data As String In System.IO.Directory.GetFiles(main_folder)
            file_name = file_data
            ' The test matches the name ending without requiring a dot. Only the part after the
            ' last backslash is listed.
            If file_name.EndsWith("vbs") Or file_name.EndsWith("css") Then
                Dim temp() As String
                temp = Split(file_name, "\")
                ComboBox3.Items.Add(temp(temp.Length - 1))
            End If
        Next
        ' Clearing the selection keeps Button1 from being enabled by an earlier choice, because
        ' ComboBox3_SelectedIndexChanged enables it only for an index of 0 or above.
        ComboBox3.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Rebuilds the three lists from DataGridView1 and is the inverse of the decoding in Load. Each
    ''' row is classified by the suffix of column 0, and a row with none of the three suffixes is
    ''' dropped.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        PropertyList = ""
        MethodList = ""
        EventList = ""
        For i = 0 To DataGridView1.RowCount - 1
            ' The Method test comes first, which matters when a column-0 value could match more
            ' than one suffix.
            If DataGridView1.Rows(i).Cells(0).Value.ToString.EndsWith("Method") Then
                MethodList = MethodList & DataGridView1.Rows(i).Cells(0).Value & "/"
                MethodList = MethodList & DataGridView1.Rows(i).Cells(1).Value & "/"
                MethodList = MethodList & DataGridView1.Rows(i).Cells(2).Value & "/"
                ' Methods store columns 0 to 3 and properties store columns 0 to 2. Events store
                ' columns 0, 1 and 3, so each record has the field count that Load indexes.
                MethodList = MethodList & DataGridView1.Rows(i).Cells(3).Value & Strings.Chr(2)
            ElseIf DataGridView1.Rows(i).Cells(0).Value.ToString.EndsWith("Property") Then
                PropertyList = PropertyList & DataGridView1.Rows(i).Cells(0).Value & "/"
                PropertyList = PropertyList & DataGridView1.Rows(i).Cells(1).Value & "/"
                PropertyList = PropertyList & DataGridView1.Rows(i).Cells(2).Value & Strings.Chr(2)
            ElseIf DataGridView1.Rows(i).Cells(0).Value.ToString.EndsWith("Event") Then
                EventList = EventList & DataGridView1.Rows(i).Cells(0).Value & "/"
                EventList = EventList & DataGridView1.Rows(i).Cells(1).Value & "/"
                EventList = EventList & DataGridView1.Rows(i).Cells(3).Value & Strings.Chr(2)
            End If
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub GetPropertyList()

        ' Reflection on some members can raise errors, and those statements are skipped instead of
        ' stopping the grid fill.
        On Error Resume Next

        PropertyGrid.Rows.Clear()

        For Each pinfo As System.Reflection.PropertyInfo In ActiveObject.GetType.GetProperties
            ' The access label comes from CanRead and CanWrite. Button1 compares against these
            ' exact strings, so they must stay in sync.
            If pinfo.CanWrite And pinfo.CanRead Then
                PropertyGrid.Rows.Add(pinfo.Name, pinfo.PropertyType.Name, "Read Write")
            ElseIf pinfo.CanWrite Then
                PropertyGrid.Rows.Add(pinfo.Name, pinfo.PropertyType.Name, "Write Only")
            Else
                PropertyGrid.Rows.Add(pinfo.Name, pinfo.PropertyType.Name, "Read Only")
            End If
            ' Types outside the value_typ_conv list are coloured Salmon and hidden. The refresh
            ' routines treat the LightGreen colour as the sign that a member is usable, so the
            ' colour acts as state here.
            If value_typ_conv(pinfo.PropertyType.Name) Then
                PropertyGrid.Rows(PropertyGrid.RowCount - 1).DefaultCellStyle.BackColor = Color.LightGreen
            Else
                PropertyGrid.Rows(PropertyGrid.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
                PropertyGrid.Rows(PropertyGrid.RowCount - 1).Visible = False
            End If

        Next
        ' Sorting happens only after all rows exist, and it orders them by member name.
        If PropertyGrid.RowCount > 0 Then PropertyGrid.Sort(PropertyGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)


        MethodGrid.Rows.Clear()
        ' GetMethods also returns the accessor methods of properties and the add/remove methods of
        ' events, so these appear here beside ordinary methods.
        For Each pinfo As System.Reflection.MethodInfo In ActiveObject.GetType.GetMethods
            Dim strList As String = ""
            Dim usable As Boolean = True
            For Each parameteresinfo As System.Reflection.ParameterInfo In pinfo.GetParameters
                ' Once one parameter type fails, usable stays False and later parameters are no
                ' longer tested, although they are still listed.
                If usable Then usable = value_typ_conv_method(parameteresinfo.ParameterType.Name)
                strList = strList & parameteresinfo.Name & "(" & parameteresinfo.ParameterType.Name & "), "
            Next
            If strList <> "" Then
                ' The trailing ", " is cut off. Parameters a As Int32 and b As String give
                ' "a(Int32), b(String)", and after a later split on "," the second part keeps its
                ' leading space.
                MethodGrid.Rows.Add(pinfo.Name, Mid(strList, 1, strList.Length - 2), pinfo.ReturnType.Name)
            Else
                MethodGrid.Rows.Add(pinfo.Name, "", pinfo.ReturnType.Name)
            End If
            ' The return type goes through the same list, which also accepts "Void".
            If usable Then usable = value_typ_conv_method(pinfo.ReturnType.Name)
            If usable Then
                MethodGrid.Rows(MethodGrid.RowCount - 1).DefaultCellStyle.BackColor = Color.LightGreen
            Else
                MethodGrid.Rows(MethodGrid.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
                MethodGrid.Rows(MethodGrid.RowCount - 1).Visible = False
            End If
        Next
        If MethodGrid.RowCount > 0 Then MethodGrid.Sort(MethodGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        EventGrid.Rows.Clear()
        For Each tinfo As EventInfo In ActiveObject.GetType.GetEvents()
            ' The handler's parameters are read from the delegate's Invoke method, because an
            ' EventInfo does not list them directly.
            Dim DelegateMethodInfo As MethodInfo = tinfo.EventHandlerType.GetMethod("Invoke")
            Dim k As Integer
            Dim strList As String = ""
            k = 0
            For Each paraminfo As System.Reflection.ParameterInfo In DelegateMethodInfo.GetParameters
                k = k + 1
                strList = strList & paraminfo.Name & "(" & paraminfo.ParameterType.Name & "), "
            Next
            If strList <> "" Then
                EventGrid.Rows.Add(tinfo.Name, Mid(strList, 1, strList.Length - 2))
            Else
                EventGrid.Rows.Add(tinfo.Name, "")
            End If
            ' Events are not type-checked. Those with more than 10 handler parameters are coloured
            ' Salmon, and CheckBox3 decides whether they are visible.
            If k > 10 Then
                EventGrid.Rows(EventGrid.RowCount - 1).DefaultCellStyle.BackColor = Color.Salmon
                If CheckBox3.Checked Then
                    EventGrid.Rows(EventGrid.RowCount - 1).Visible = True
                Else
                    EventGrid.Rows(EventGrid.RowCount - 1).Visible = False
                End If
            Else
                EventGrid.Rows(EventGrid.RowCount - 1).DefaultCellStyle.BackColor = Color.LightGreen
            End If
        Next
        If EventGrid.RowCount > 0 Then EventGrid.Sort(EventGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    ''' <summary>
    ''' This is the whitelist of property types by Type.Name, so namespaces are ignored. It returns
    ''' a boxed Boolean.
    ''' </summary>
    Public Function value_typ_conv(ByVal inp As String)
        Select Case inp
            Case "Boolean"
                Return True
            Case "Byte"
                Return True
            Case "Decimal"
                Return True
            Case "Object"
                Return True
            Case "SByte"
                Return True
            Case "UInt16"
                Return True
            Case "Int16"
                Return True
            Case "UInt32"
                Return True
            Case "Int32"
                Return True
            Case "Single"
                Return True
            Case "String"
                Return True
            Case "DateTime"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' This is the property whitelist plus Nothing, "" and "Void", so that methods without
    ''' parameters or without a return value also pass.
    ''' </summary>
    Public Function value_typ_conv_method(ByVal inp As String)
        Select Case inp
            Case Nothing
                Return True
            Case ""
                Return True
            Case "Void"
                Return True
            Case "Boolean"
                Return True
            Case "Decimal"
                Return True
            Case "Object"
                Return True
            Case "Byte"
                Return True
            Case "SByte"
                Return True
            Case "UInt16"
                Return True
            Case "Int16"
                Return True
            Case "UInt32"
                Return True
            Case "Int32"
                Return True
            Case "Single"
                Return True
            Case "String"
                Return True
            Case "DateTime"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' When checked, every row is shown. When unchecked, the rows GetPropertyList coloured Salmon
    ''' are hidden again. CheckBox2 below does the same for MethodGrid.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        For i As Integer = 0 To PropertyGrid.RowCount - 1
            If CheckBox1.Checked Then
                PropertyGrid.Rows(i).Visible = True
            Else
                If PropertyGrid.Rows(i).DefaultCellStyle.BackColor = Color.Salmon Then PropertyGrid.Rows(i).Visible = False
            End If
        Next

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        For i As Integer = 0 To MethodGrid.RowCount - 1
            If CheckBox2.Checked Then
                MethodGrid.Rows(i).Visible = True
            Else
                If MethodGrid.Rows(i).DefaultCellStyle.BackColor = Color.Salmon Then MethodGrid.Rows(i).Visible = False
            End If
        Next

    End Sub

    Private Sub PropertyGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PropertyGrid.CurrentCellChanged
        PropertyGrid_Refresh()
    End Sub
    Public Sub PropertyGrid_Refresh()

        ' A Y value of -1 means there is no current cell, so every editing control is disabled.
        If PropertyGrid.CurrentCellAddress.Y = -1 Then
            ComboBox2.Enabled = False
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False
            Button1.Enabled = False

        Else
            TextBox2.Text = ""
            ' For a Salmon row only TextBox1 is cleared, and the other controls keep their
            ' previous enabled state.
            If PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).DefaultCellStyle.BackColor = Color.LightGreen Then
                TextBox1.Text = PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value
                ComboBox2.Enabled = True
                RadioButton1.Enabled = True
                RadioButton2.Enabled = True
                RadioButton3.Enabled = True
                If ComboBox2.SelectedIndex > -1 Then Button1.Enabled = True
            Else
                TextBox1.Text = ""
            End If
        End If

    End Sub


    Private Sub MethodGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MethodGrid.CurrentCellChanged
        MethodGrid_Refresh()
    End Sub
    ''' <summary>
    ''' Turns the current method into ComboBox1 entries, one for each parameter and one
    ''' "Return(Type)" entry for non-Void methods. For example, "a(Int32), b(String)" returning
    ''' Boolean yields "a(Int32)", " b(String)" and "Return(Boolean)".
    ''' </summary>
    Public Sub MethodGrid_Refresh()
        Dim i As Integer
        ' With no current cell nothing changes, unlike the property refresh.
        If MethodGrid.CurrentCellAddress.Y = -1 Then
        Else
            TextBox2.Text = ""
            ComboBox1.Items.Clear()
            If MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).DefaultCellStyle.BackColor = Color.LightGreen Then
                TextBox1.Text = MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(0).Value
                Dim temp() As String
                temp = Split(MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(1).Value, ",", , CompareMethod.Binary)
                For i = 0 To temp.Length - 1
                    If temp(i) <> "" Then ComboBox1.Items.Add(temp(i))
                Next
                If MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(2).Value <> "Void" And MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(2).Value <> "" Then ComboBox1.Items.Add("Return(" & MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(2).Value & ")")
                If ComboBox1.Items.Count > 0 Then
                    ComboBox1.SelectedIndex = 0
                    ComboBox1.Enabled = True
                Else
                    ComboBox1.Enabled = False
                End If

                TextBox2.Text = ""
                ' A method with no parameters and a Void return has nothing to bind. Its call
                ' text, such as "Reset()", is ready at once, so Button1 is enabled and ComboBox2
                ' is disabled.
                If ComboBox1.Items.Count = 0 Then
                    TextBox2.Text = MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(0).Value & "()"
                    Button1.Enabled = True
                    ComboBox2.Enabled = False
                Else
                    Button1.Enabled = False
                    ComboBox2.Enabled = True
                End If

            Else
                TextBox1.Text = ""
                ComboBox1.SelectedIndex = -1
                ComboBox1.Enabled = False
                Button1.Enabled = False
                TextBox2.Text = ""
                ' This fires the ComboBox2 handler, which exits because the index is below 1.
                ComboBox2.SelectedIndex = 0

            End If
        End If


    End Sub

    ''' <summary>
    ''' Composes the binding text in TextBox2 for the active tab after the user picks a tag. On the
    ''' method tab, earlier choices are read back from TextBox2 so that slots can be filled one at a
    ''' time.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next

        If ComboBox2.SelectedIndex < 1 Then Exit Sub

        If TabControl1.SelectedIndex = 0 Then
            ' The property's .NET type in column 1 must match the tag type before any text is
            ' built.
            If TagSecimKontrol(PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(1).Value) = False Then Exit Sub
            Button1.Enabled = True
            ' With tag T1 and property Speed, RadioButton1 gives "T1 = Speed" (read), RadioButton2
            ' gives "Speed = T1" (write) and RadioButton3 gives both lines. Button1 maps these to
            ' "Read Only", "Write Only" and "Read Write".
            If RadioButton1.Checked Then
                TextBox2.Text = ComboBox2.SelectedItem & " = " & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value

            ElseIf RadioButton2.Checked Then
                TextBox2.Text = PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & " = " & ComboBox2.SelectedItem
            ElseIf RadioButton3.Checked Then
                TextBox2.Text = ComboBox2.SelectedItem & " = " & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & vbCrLf
                TextBox2.Text = TextBox2.Text & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & " = " & ComboBox2.SelectedItem
            End If
        ElseIf TabControl1.SelectedIndex = 1 Then

            If ComboBox1.SelectedIndex = -1 Then Exit Sub

            Dim temp_op As String = "("
            Dim temp_name As String = "???"

            ' The previous text is split on spaces. For example, "R = M(T1,???)" gives the tokens
            ' "R", "=" and "M(T1,???)". Arguments are joined without spaces, which keeps this
            ' three-token shape.
            Dim temp3() As String = Split(TextBox2.Text, " ", , CompareMethod.Binary)
            If temp3(0) <> "" Then temp_name = temp3(0)
            Dim temp2() As String
            temp2 = Split(ComboBox1.SelectedItem, "(", , CompareMethod.Binary)
            ' temp2(0) becomes the type inside the parentheses of the selected slot. " b(String)"
            ' gives "String", and "Return(Boolean)" gives "Boolean".
            temp2(0) = Mid(temp2(1), 1, temp2(1).Length - 1)

            Dim temp() As String
            temp = Split(MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(1).Value, ",", , CompareMethod.Binary)

            ' Binding the return slot sets the name to the left of "=". Arguments are either
            ' reused from the earlier call text or set to "???" for each parameter when there is
            ' no earlier text.
            If ComboBox1.SelectedItem.ToString.StartsWith("Return(") Then

                If TagSecimKontrol(temp2(0)) Then
                    temp_name = ComboBox2.SelectedItem
                Else
                    temp_name = "???"
                End If

                If MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(1).Value <> "" Then
                    If temp3(0) = "" Then
                        For i As Integer = 0 To temp.Length - 1
                            temp_op = temp_op & "???,"
                        Next
                    Else
                        ' For earlier text "R = M(T1,???)", the third token gives "T1,???", so
                        ' temp_op becomes "(T1,???,".
                        temp = Split(temp3(2), "(", , CompareMethod.Binary)
                        temp_op = temp_op & Mid(temp(1), 1, temp(1).Length - 1) & ","
                    End If
                Else
                    ' With no parameters temp_op becomes "(,", and the trim below turns it into
                    ' "()".
                    temp_op = temp_op & ","
                End If

            Else
                Dim old_temp() As String
                ' Earlier arguments come from the last token. "M(T1,???)" gives "T1" and "???".
                ' When that token has no "(", old_temp keeps the whole token, which is then reused
                ' for position 0.
                old_temp = Split(temp3(temp3.Length - 1), "(", , CompareMethod.Binary)
                If old_temp.Length > 1 Then
                    old_temp(1) = Mid(old_temp(1), 1, old_temp(1).Length - 1)
                    old_temp = Split(old_temp(1), ",", , CompareMethod.Binary)
                End If

                For i As Integer = 0 To temp.Length - 1
                    ' Both sides come from splitting column 1 on ",", leading spaces included, so
                    ' the selected slot matches its parameter text exactly.
                    If temp(i) <> ComboBox1.SelectedItem Then
                        If old_temp.Length > i Then
                            temp_op = temp_op & old_temp(i) & ","
                        Else
                            temp_op = temp_op & "???,"
                        End If
                    Else
                        If TagSecimKontrol(temp2(0)) Then
                            temp_op = temp_op & ComboBox2.SelectedItem & ","
                        Else
                            temp_op = temp_op & "???,"
                        End If
                    End If
                Next
            End If
            ' temp_op always starts with "(", so this always runs and replaces the final comma
            ' with ")".
            If temp_op <> "" Then temp_op = Mid(temp_op, 1, temp_op.Length - 1) & ")"

            ' Before the return slot is bound, temp_name is whatever preceded the first space
            ' earlier, or "???" when there was no earlier text.
            If MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(2).Value <> "Void" Then
                TextBox2.Text = temp_name & " = " & MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(0).Value & temp_op
            Else
                TextBox2.Text = MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(0).Value & temp_op
            End If
            ' Any "?" still present, meaning an unbound argument or return, keeps Button1
            ' disabled.
            For i As Integer = 1 To TextBox2.Text.Length
                If Mid(TextBox2.Text, i, 1) = "?" Then
                    Button1.Enabled = False
                    Exit Sub
                End If
            Next
            Button1.Enabled = True

        End If


    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next


        Select Case TabControl1.SelectedIndex
            Case 0 'Property

                Dim temp_info As String = ""

                If RadioButton1.Checked Then
                    If PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(2).Value = "Read Only" Or PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(2).Value = "Read Write" Then
                        temp_info = "Read Only"
                    End If
                ElseIf RadioButton2.Checked Then
                    If PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(2).Value = "Write Only" Or PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(2).Value = "Read Write" Then
                        temp_info = "Write Only"
                    End If

                ElseIf RadioButton3.Checked Then
                    If PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(2).Value = "Read Write" Then
                        temp_info = "Read Write"
                    End If
                End If
                If temp_info = "" Then
                    MsgBox("Invalid Read or Write type")
                    Exit Sub
                End If


                ' The ",Property" suffix is what OK_Button uses to file the row into PropertyList.
                Dim temp_temp As String = ActiveObject.Name & "." & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & ",Property"
                ' yer_bul adds or inserts the target row next to the user's selection, so a
                ' binding can also be added to an empty grid.
                Dim temp As Integer = yer_bul()
                DataGridView1.Rows(temp).Cells(1).Value = temp_info
                DataGridView1.Rows(temp).Cells(0).Value = temp_temp
                DataGridView1.Rows(temp).Cells(2).Value = ComboBox2.SelectedItem
                DataGridView1.Rows(temp).Cells(3).Value = ""
                DataGridView1.Rows(temp).DefaultCellStyle.BackColor = Color.Cyan
            Case 1 'Method
                Dim temp_temp As String = ActiveObject.Name & "." & MethodGrid.Rows(MethodGrid.CurrentCellAddress.Y).Cells(0).Value & ",Method"
                Dim temp As Integer = yer_bul()
                DataGridView1.Rows(temp).Cells(0).Value = temp_temp
                Dim temp2() As String
                temp2 = Split(TextBox2.Text, " ", , CompareMethod.Binary)
                ' A Void call such as "M(T1,T2)" is a single token, so column 1 gets "T1,T2". "R =
                ' M(T1,T2)" has three tokens, so column 2 gets "R" and column 1 gets "T1,T2".
                If temp2.Length = 1 Then
                    DataGridView1.Rows(temp).Cells(1).Value = ""
                    temp2 = Split(temp2(0), "(", , CompareMethod.Binary)
                    temp2(1) = Mid(temp2(1), 1, temp2(1).Length - 1)
                    DataGridView1.Rows(temp).Cells(1).Value = temp2(1)
                Else
                    DataGridView1.Rows(temp).Cells(2).Value = temp2(0)
                    temp2 = Split(temp2(2), "(", , CompareMethod.Binary)
                    temp2(1) = Mid(temp2(1), 1, temp2(1).Length - 1)
                    DataGridView1.Rows(temp).Cells(1).Value = temp2(1)
                End If
                DataGridView1.Rows(temp).Cells(3).Value = TextBox2.Text
                DataGridView1.Rows(temp).Cells(4).Value = "Cross Reference"
                DataGridView1.Rows(temp).DefaultCellStyle.BackColor = Color.SpringGreen
            Case 2
                Dim temp_temp As String = ActiveObject.Name & "." & EventGrid.Rows(EventGrid.CurrentCellAddress.Y).Cells(0).Value & ",Event"
                ' Each event may hold only one binding, and the duplicate is found by comparing
                ' the column-0 key.
                For i As Integer = 0 To DataGridView1.RowCount - 1
                    If temp_temp = DataGridView1.Rows(i).Cells(0).Value Then
                        MsgBox("This event there is already function list!")
                        Exit Sub
                    End If
                Next
                Dim temp As Integer = yer_bul()
                DataGridView1.Rows(temp).Cells(0).Value = temp_temp
                ' The script file name goes in column 1 and the event's parameter text in column
                ' 3, which matches how Load and OK_Button read event rows.
                DataGridView1.Rows(temp).Cells(1).Value = ComboBox3.SelectedItem
                DataGridView1.Rows(temp).Cells(3).Value = EventGrid.Rows(EventGrid.CurrentCellAddress.Y).Cells(1).Value
                DataGridView1.Rows(temp).DefaultCellStyle.BackColor = Color.Violet
        End Select

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Rebuilds the property text for the new direction in the same format as
        ' ComboBox2_SelectedIndexChanged, but only when something has already been composed. The
        ' next two handlers do the same for their directions.
        If TextBox2.Text = "" Then Exit Sub
        If TabControl1.TabIndex = 0 Then
            TextBox2.Text = ComboBox2.SelectedItem & " = " & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If TextBox2.Text = "" Then Exit Sub
        If TabControl1.TabIndex = 0 Then
            TextBox2.Text = PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & " = " & ComboBox2.SelectedItem
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If TextBox2.Text = "" Then Exit Sub
        If TabControl1.TabIndex = 0 Then
            TextBox2.Text = ComboBox2.SelectedItem & " = " & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & vbCrLf
            TextBox2.Text = TextBox2.Text & PropertyGrid.Rows(PropertyGrid.CurrentCellAddress.Y).Cells(0).Value & " = " & ComboBox2.SelectedItem
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Everything is disabled and cleared first. The refresh for the new tab then enables only
        ' what that tab's current cell allows.
        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
        RadioButton3.Enabled = False

        ComboBox1.Enabled = False
        ComboBox1.Items.Clear()
        ComboBox1.SelectedIndex = -1

        ComboBox2.SelectedIndex = -1
        ComboBox2.Enabled = False

        ComboBox3.Enabled = False

        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False


        Select Case TabControl1.SelectedIndex
            Case 0
                PropertyGrid_Refresh()
            Case 1
                MethodGrid_Refresh()
            Case 2
                EventGrid_Refresh()
        End Select

    End Sub

    ''' <summary>
    ''' Returns the DataGridView1 row index where a new binding goes. An empty grid gets one row,
    ''' index 0. Otherwise a row is inserted just after the first run of rows that have a selected
    ''' row or any selected cell in columns 0 to 4.
    ''' </summary>
    Public Function yer_bul()
        If DataGridView1.RowCount < 1 Then
            DataGridView1.Rows.Add()
            Return (DataGridView1.RowCount - 1)
        Else
            Dim bir As Boolean
            Dim i As Integer
            For i = 0 To DataGridView1.RowCount - 1
                ' For example, with rows 0 to 4 and rows 1 and 2 selected, bir becomes True at row
                ' 1, and at row 3 a row is inserted and 3 is returned. If the run reaches the last
                ' row, a row is appended instead, and 5 is returned.
                If DataGridView1.Rows(i).Selected Or DataGridView1.Rows(i).Cells(0).Selected Or DataGridView1.Rows(i).Cells(1).Selected Or DataGridView1.Rows(i).Cells(2).Selected Or DataGridView1.Rows(i).Cells(3).Selected Or DataGridView1.Rows(i).Cells(4).Selected Then
                    If i = DataGridView1.RowCount - 1 Then
                        DataGridView1.Rows.Add()
                        Return i + 1
                    Else
                        bir = True
                    End If
                Else
                    If bir Then
                        DataGridView1.Rows.Insert(i)
                        Return i
                    End If
                End If
            Next
            ' Reached only when nothing is selected. The loop leaves i at RowCount, and that index
            ' is returned without adding a row.
            Return i
        End If

    End Function


    ''' <summary>
    ''' Checks whether the tag named in ComboBox2 has a type compatible with the .NET type name in
    ''' OrgType. It shows a message box on each failure and returns a boxed Boolean.
    ''' </summary>
    Public Function TagSecimKontrol(ByVal OrgType As String) As Object
        If ComboBox2.Text = "NotSet" Then
            MsgBox("NotSet not accessible Tag!")
            Return False
        End If

        Dim temp, temp2 As String

        Dim index As Integer = Array.IndexOf(Tag_Creator.TagTableTagName, ComboBox2.Text)
        If index > -1 Then
            ' The index in TagTableTagName is used as the row index in Tag_Creator.DataGridView1,
            ' whose column 2 holds the tag type. The two therefore need the same order.
            temp = Tag_Creator.DataGridView1.Rows(index).Cells(2).Value
        Else
            index = Array.IndexOf(Tag_Creator.standarttag, ComboBox2.Text)
            If index = -1 Then
                MsgBox("Tag cannot found!")
                Return False
            End If
            ' Standard tags take their type from StandartTagTip at the same index as in
            ' standarttag.
            temp = Tag_Creator.StandartTagTip(index)
        End If
        temp2 = value_typ_control(OrgType)

        ' An Object or Decimal member accepts any tag. Otherwise the labels must be equal, so an
        ' Int32 member matches a tag typed "Signed int32" but not "Floatpoint".
        If temp2 = "Object" Then Return True
        If temp2 = temp Then Return True

        MsgBox("Invalid Tag Type!")
        Return False
    End Function

    ''' <summary>
    ''' Maps .NET type names to the tag-type labels that TagSecimKontrol compares. The labels must
    ''' match the tag table's text exactly, spelling included. Byte maps to the UInt16 label and
    ''' SByte to the Int16 label, so 8-bit members bind to 16-bit tags.
    ''' </summary>
    Public Function value_typ_control(ByVal inp As String)
        Select Case inp
            Case "Boolean"
                Return "Boolean"
            Case "Byte"
                Return "Usigned int16"
            Case "Decimal"
                Return "Object"
            Case "Object"
                Return "Object"
            Case "SByte"
                Return "Signed int16"
            Case "UInt16"
                Return "Usigned int16"
            Case "Int16"
                Return "Signed int16"
            Case "UInt32"
                Return "Usigned int32"
            Case "Int32"
                Return "Signed int32"
            Case "Single"
                Return "Floatpoint"
            Case "String"
                Return "String"
            Case "DateTime"
                Return "Date Time"
            Case Else
                Return ""
        End Select
    End Function

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        On Error Resume Next
        ' Only a non-empty column 4, the "Cross Reference" cell on method rows, starts the search.
        If e.ColumnIndex <> 4 Then Exit Sub
        If DataGridView1.Rows(e.RowIndex).Cells(4).Value = "" Then Exit Sub
        Dim temp As String = DataGridView1.Rows(e.RowIndex).Cells(3).Value
        Dim temp2() As String = Split(temp, " ", , CompareMethod.Binary)
        ' Builds the reference key from the call text in column 3. "R = M(a,b)" gives "ActiveX
        ' Method/" & Name & "\R=M(a,b)", and a Void "M(a,b)" gives "ActiveX Method/" & Name &
        ' "\M(a,b)".
        temp = "ActiveX Method/" & ActiveObject.Name & "\" & temp2(0)
        If temp2.Length > 2 Then temp = temp & "=" & temp2(2)
        Dim sayi, sayi2 As Integer
        Dim sonuc As String = ""
        For sayi = 0 To MyParentForm.DataGridView1.RowCount - 1
            temp2 = Split(MyParentForm.DataGridView1.Rows(sayi).Cells(19).Value, Strings.Chr(2), , CompareMethod.Binary)
            ' Each reference list ends with Chr(2), so its empty last element is skipped.
            For sayi2 = 0 To temp2.Length - 2
                If temp2(sayi2) = temp Then
                    sonuc = sonuc & MyParentForm.DataGridView1.Rows(sayi).Cells(1).Value & ", "
                End If
            Next
        Next
        For sayi = 0 To MyParentForm.TSDatagrid.RowCount - 1
            temp2 = Split(MyParentForm.TSDatagrid.Rows(sayi).Cells(28).Value, Strings.Chr(2), , CompareMethod.Binary)
            For sayi2 = 0 To temp2.Length - 2
                If temp2(sayi2) = temp Then
                    ' TSDatagrid hits are shown as column 19 and column 1 joined by " \ ", while
                    ' DataGridView1 hits show only column 1.
                    sonuc = sonuc & MyParentForm.TSDatagrid.Rows(sayi).Cells(19).Value & " \ " & MyParentForm.TSDatagrid.Rows(sayi).Cells(1).Value & ", "
                End If
            Next
        Next
        If sonuc <> "" Then
            ' Removes the final ", " separator before showing the list.
            sonuc = Mid(sonuc, 1, sonuc.Length - 2)
            MessageBox.Show(sonuc, "Cross Reference List")
        Else
            MessageBox.Show("Method not using.", "Cross Reference List")
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        ' Opens ScriptWriter with StartTip 3 as a modal dialog, then reloads ComboBox3 and selects
        ' the saved file by name. The saved path is read before Dispose.
        Dim new_file As New ScriptWriter
        new_file.StartTip = 3
        new_file.ShowDialog()
        ScriptListesiYap()
        Dim temp() As String
        temp = Split(new_file.SaveFileDialog1.FileName, "\", , CompareMethod.Binary)
        new_file.Dispose()
        ComboBox3.SelectedItem = temp(temp.Length - 1)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        If ComboBox3.SelectedIndex = -1 Then Exit Sub
        Dim temp_name As String = ComboBox3.SelectedItem
        Dim new_file As New ScriptWriter
        Dim script_path As String = AnaSayfa.project_folder & "\" & ComboBox3.SelectedItem
        ' Checks that the script exists before opening it with StartTip 2. The selected name is
        ' restored after the reload, because ScriptListesiYap clears the selection.
        If My.Computer.FileSystem.FileExists(script_path) = False Then
            MsgBox("Script cannot found!")
            Exit Sub
        End If
        new_file.StartTip = 2
        new_file.OpenFileDialog1_FileName = script_path
        new_file.ShowDialog()
        new_file.Dispose()
        ScriptListesiYap()
        ComboBox3.SelectedItem = temp_name
    End Sub

    Private Sub EventGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EventGrid.CurrentCellChanged
        EventGrid_Refresh()
    End Sub

    ''' <summary>
    ''' Shows a handler stub for the selected event, e.g. "Sub Click(Byval DralaLioScadaObject_1 As
    ''' Object) Handles Obj.Click". Every action is disabled for Salmon events.
    ''' </summary>
    Public Sub EventGrid_Refresh()
        Dim i As Integer
        If EventGrid.CurrentCellAddress.Y = -1 Then
            TextBox1.Text = ""
            TextBox2.Text = ""
            ComboBox3.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
        Else
            ' Salmon rows, meaning more than 10 handler parameters, disable every action and clear
            ' both text boxes.
            If EventGrid.Rows(EventGrid.CurrentCellAddress.Y).DefaultCellStyle.BackColor = Color.Salmon Then
                TextBox1.Text = ""
                TextBox2.Text = ""
                ComboBox3.Enabled = False
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Exit Sub
            End If
            ComboBox3.Enabled = True
            ' Binding an event needs a script file selected in ComboBox3, while creating or
            ' editing a script does not.
            If ComboBox3.SelectedIndex > -1 Then
                Button1.Enabled = True
            End If
            Button2.Enabled = True
            Button3.Enabled = True
            TextBox1.Text = EventGrid.Rows(EventGrid.CurrentCellAddress.Y).Cells(0).Value
            Dim temp() As String
            ' There is one numbered Object parameter for each comma-separated part of column 1. An
            ' empty column still splits into one part, so a parameterless event also gets one
            ' parameter.
            temp = Split(EventGrid.Rows(EventGrid.CurrentCellAddress.Y).Cells(1).Value, ",", , CompareMethod.Binary)
            Dim event_str As String = "Sub " & TextBox1.Text & "("
            For i = 0 To temp.Length - 1
                If i = temp.Length - 1 Then
                    event_str = event_str & "Byval DralaLioScadaObject_" & i + 1 & " As Object)"
                Else
                    event_str = event_str & "Byval DralaLioScadaObject_" & i + 1 & " As Object, "
                End If
            Next
            TextBox2.Text = event_str & " Handles " & ActiveObject.Name & "." & TextBox1.Text
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Lets Button1 become usable as soon as a script is chosen, without waiting for another
        ' grid refresh.
        If ComboBox3.SelectedIndex > -1 Then Button1.Enabled = True
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' GetPropertyList also reads CheckBox3 when it builds the rows. Salmon event rows
        ' therefore follow the box's state both when first listed and when it is toggled.
        For i As Integer = 0 To EventGrid.RowCount - 1
            If CheckBox3.Checked Then
                EventGrid.Rows(i).Visible = True
            Else
                If EventGrid.Rows(i).DefaultCellStyle.BackColor = Color.Salmon Then EventGrid.Rows(i).Visible = False
            End If
        Next

    End Sub
End Class
