' Compiles the script text typed into the editor into a .NET assembly at run time, then trades
' data with it through reflection. script_test picks the VB or C# compiler from script_tip. It
' adds framework references plus any assemblies listed beside the executable, and lists compiler
' errors in lvwErrors. It then creates DralaLio.MainClass and fills its public fields by name,
' either from rows of the Tag_Creator grid or from values held by AnaSayfa, RuntimeScreen and
' ControlPanel. With run set, it calls the script's Load and pushes the bound tag values and scada
' objects back, writing tags to the PLC while Tag_Creator is connected.
Partial Public Class ScriptWriter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compiles txtSourceCode, lists compile errors, then binds every public field of
    ''' DralaLio.MainClass to a tag or a system value by its name. When run is True, it calls Load and
    ''' copies the fields back. Any exception in these steps is caught below and shown in a message
    ''' box.
    ''' </summary>
    Private Sub script_test(ByVal run As Boolean, ByVal filename As String)

        ' Set the first time Tag_Creator.tag_say is called, so that it runs at most once per call:
        ' either for the first unknown field name or in the exception handler.
        Dim tagsay2 As Boolean
        ' Every early Exit Sub below resets the cursor itself, because those paths never reach the
        ' reset at the end of the method.
        Cursor.Current = Cursors.WaitCursor

        ' Path for the compiled assembly, used only when a filename is passed in.
        Dim dosya As String
        Try
            ' Startup the nccary stuffs which we will need for
            ' compiling anddoing reflection.
            Dim provider As System.CodeDom.Compiler.ICodeCompiler
            ' Only the exact value "vbs" selects the VB compiler; any other script_tip value
            ' compiles the text as C#.
            If script_tip = "vbs" Then
                'Visual basic script için
                provider = (New Microsoft.VisualBasic.VBCodeProvider).CreateCompiler
            Else
                'csharp script için
                provider = (New Microsoft.CSharp.CSharpCodeProvider).CreateCompiler
            End If

            ' The framework assemblies added next are available to every script, whatever its
            ' language.
            Dim params As New System.CodeDom.Compiler.CompilerParameters
            ' Add in the defaults. Assuming our script we want to compile
            ' will use the Color class, we must reference that too.
            ' Add in other references as needed.
            params.ReferencedAssemblies.Add("System.dll")
            params.ReferencedAssemblies.Add("System.Windows.Forms.dll")
            params.ReferencedAssemblies.Add("Microsoft.VisualBasic.dll")
            params.ReferencedAssemblies.Add("System.Data.dll")
            params.ReferencedAssemblies.Add("System.Xml.dll")
            params.ReferencedAssemblies.Add("System.Drawing.dll")
            ' A VB script's MainClass is looked up below as DralaLio.MainClass: the root namespace and
            ' the imports the scripts are written under.
            If script_tip = "vbs" Then params.CompilerOptions = "/rootnamespace:DralaLio /imports:Microsoft.VisualBasic,System,System.Collections,System.Collections.Generic,System.Data,System.Drawing,System.Diagnostics,System.Windows.Forms"

            ' Folder of the running executable, which both the reference list file and the entries
            ' inside it are resolved against.
            Dim asmdir As String
            asmdir = System.Windows.Forms.Application.ExecutablePath
            ' The executable's folder, with its separator.
            asmdir = System.IO.Path.GetDirectoryName(asmdir) & System.IO.Path.DirectorySeparatorChar

            ' The extra reference list is optional; when the file is absent, only the framework
            ' assemblies above are referenced.
            If My.Computer.FileSystem.FileExists(asmdir & "ReferencedAssemblies.txt") Then
                Dim reader As IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(asmdir & "ReferencedAssemblies.txt")

                Do While reader.Peek() >= 0
                    ' Each line is taken as a file name relative to the executable folder. For
                    ' example, a line "Plc.dll" becomes the folder path followed by Plc.dll.
                    params.ReferencedAssemblies.Add(asmdir & reader.ReadLine.ToString)
                Loop
                ' The reader is closed only on the normal path; an exception inside the loop jumps
                ' straight to the outer Catch.
                reader.Close()
            End If

            ' Set Compile to file
            If filename <> "" Then
                ' If no file exists at the given path yet, that path is used unchanged as the
                ' output.
                dosya = filename
                If My.Computer.FileSystem.FileExists(filename) Then
                    ' The last four characters (such as ".dll") are cut off before the call, so
                    ' "C:\s\a.dll" is passed as "C:\s\a". The path that comes back is then split
                    ' into folder parts and dot-separated name parts.
                    dosya = AnaSayfa.Script_Maks_Bul(Mid(filename, 1, filename.Length - 4))
                    Dim dosya0 As String() = Split(dosya, "\")
                    Dim dosyadizi As String() = Split(dosya0(dosya0.Length - 1), ".")
                    ' Two name parts, such as "a.dll", means no numeric suffix yet. Three parts,
                    ' such as "a.3.dll", carry a counter in the middle part.
                    If dosyadizi.Length = 2 Then
                        ' ".vb" veya ".cs" uzantısı kontrol ediliyor.
                        Try
                            'Eğer ".vb" veya ".cs" yoksa dosya ".dll" olarak algılanıyor ve tek nokta bulunuyor...
                            System.IO.File.Delete(dosya)
                        Catch ex As Exception
                            ' The old file could not be deleted, so a new name is built in the
                            ' same folder with counter 1. For example, C:\s\a.dll becomes
                            ' C:\s\a.1.dll.
                            dosya = ""
                            For i = 0 To dosya0.Length - 2
                                dosya = dosya & dosya0(i) & "\"
                            Next
                            dosya = dosya & dosyadizi(0) & ".1.dll"
                        End Try
                    Else
                        Try
                            ' When the delete succeeds, the same numbered name is reused as the
                            ' output path.
                            System.IO.File.Delete(dosya)
                        Catch ex As Exception
                            ' The numbered file is still locked, so the counter is raised by one
                            ' instead.
                            dosya = ""
                            For i = 0 To dosya0.Length - 2
                                dosya = dosya & dosya0(i) & "\"
                            Next
                            ' + binds tighter than &, so the middle part is converted and
                            ' incremented before joining. For example, "a.3.dll" gives "a." & 4 &
                            ' ".dll", which is a.4.dll.
                            dosya = dosya & dosyadizi(0) & "." & dosyadizi(1) + 1 & ".dll"
                        End Try
                    End If

                End If
                ' OutputAssembly is set only when a filename was supplied; otherwise the compiler
                ' chooses the name.
                params.OutputAssembly = dosya
            End If

            ' Compile from memory.
            params.GenerateInMemory = True


            ' The whole editor text is compiled as one source unit.
            Dim script As String = txtSourceCode.Text

            ' Compile the script source
            ' Actual compile occurs at this point
            Dim result As System.CodeDom.Compiler.CompilerResults = provider.CompileAssemblyFromSource(params, script)

            ' Are there any errors?
            lvwErrors.Items.Clear()
            ' Each error becomes one row holding its text, with the source line number in the
            ' second column.
            If result.Errors.HasErrors Then
                ' Yes there are errors.  List them out so user can correct them.
                For Each e As System.CodeDom.Compiler.CompilerError In result.Errors
                    Dim errorItem As New ListViewItem(e.ErrorText)
                    errorItem.SubItems.Add(e.Line.ToString)
                    lvwErrors.Items.Add(errorItem)
                Next
            End If

            ' Compile errors stop the method here, before any instance is created, so no tag is
            ' bound or written.
            If lvwErrors.Items.Count > 0 Then
                Cursor.Current = Cursors.Default
                MessageBox.Show("Compile Failed With " & lvwErrors.Items.Count & " errors.", "Please double click on error table.           ")
                Exit Sub
            End If

            ' If we get here, there are no errors...
            ' Run time.. We could run the dll directly from here...
            ' But in this case I am creating an instance of the primary class
            ' and executing a method on that class that runs the compiled dll.
            Dim scriptobj As Object = result.CompiledAssembly.CreateInstance("DralaLio.MainClass")

            ' CreateInstance returns Nothing when no type named DralaLio.MainClass exists. The VB
            ' options add that root namespace, but a C# script has to declare namespace DralaLio
            ' and class MainClass itself.
            If scriptobj Is Nothing Then
                ' Cannot instantiate the class for some reason.
                MessageBox.Show("Unable to load class.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ' Two rows by one column per tag grid row. Row 0 holds a bound field name and row 1
            ' holds that tag's grid row index, stored as text. For example, a 5-row grid gives
            ' slots 0 to 4.
            Dim TagNameValueTable(1, Tag_Creator.DataGridView1.RowCount - 1) As String
            ' Number of slots filled so far; the write-back loop scans only slots below this
            ' count.
            Dim TagNameValueTableCount As Integer = 0


            'Tag isimlerini tara
            For Each rr As System.Reflection.FieldInfo In scriptobj.GetType.GetFields

                ' Array.IndexOf returns -1 when there is no match, and names must match exactly.
                ' For a name found among the standard tags, sayi is its position in standarttag.
                Dim sayi As Integer = Array.IndexOf(Tag_Creator.standarttag, rr.Name)
                If sayi > -1 Then
                Else
                    ' For a name found among the grid tags, sayi is the grid row used when binding
                    ' the value and when writing it back later.
                    sayi = Array.IndexOf(Tag_Creator.TagTableTagName, rr.Name)
                    If sayi > -1 Then
                        TagNameValueTable(0, TagNameValueTableCount) = rr.Name
                        TagNameValueTable(1, TagNameValueTableCount) = sayi
                        ' Only grid tags are recorded. System fields and standard tags are never
                        ' written back through this table.
                        TagNameValueTableCount = TagNameValueTableCount + 1
                    ElseIf rr.Name = "ScadaScreen" Then
                    ElseIf rr.Name = "RWTagValue" Then
                    ElseIf rr.Name = "ObjectNameOfActiveScreen" Then
                    ElseIf rr.Name = "ObjectOfActiveScreen" Then
                    ElseIf rr.Name = "RowCountSqlTable" Then
                    ElseIf rr.Name = "PlcCommInterface" Then
                    ElseIf rr.Name = "DralaLioScadaObject_1" Then
                    ElseIf rr.Name = "DralaLioScadaObject_2" Then
                    ElseIf rr.Name = "DralaLioScadaObject_3" Then
                    ElseIf rr.Name = "DralaLioScadaObject_4" Then
                    ElseIf rr.Name = "DralaLioScadaObject_5" Then
                    ElseIf rr.Name = "DralaLioScadaObject_6" Then
                    ElseIf rr.Name = "DralaLioScadaObject_7" Then
                    ElseIf rr.Name = "DralaLioScadaObject_8" Then
                    ElseIf rr.Name = "DralaLioScadaObject_9" Then
                    ElseIf rr.Name = "DralaLioScadaObject_10" Then
                    ElseIf rr.Name = "PlcCommError" Then
                    ElseIf rr.Name = "SmsBody" AndAlso StartTip = 1 Then
                    ElseIf rr.Name = "SmsPhone" AndAlso StartTip = 1 Then
                    ElseIf rr.Name = "SmsResult" AndAlso StartTip = 1 Then
                    Else
                        ' Any other name is added to the error list instead of being bound, and
                        ' the loop continues so that every unknown field is reported at once. The
                        ' three Sms names only count as known when StartTip is 1.
                        If Not tagsay2 Then
                            Tag_Creator.tag_say()
                            tagsay2 = True
                        End If
                        Dim part As New ListViewItem("Tag Cannot Found! '" & rr.Name & "'")
                        part.SubItems.Add("1")
                        lvwErrors.Items.Add(part)
                        Continue For
                    End If
                End If

                ' Here each field is filled by name. The shared objects and system values come
                ' first; names matching none of them fall through to the grid row found above.
                If rr.Name = "ScadaScreen" Then
                    rr.SetValue(scriptobj, Tag_Creator.ScadaScreen)
                ElseIf rr.Name = "RWTagValue" Then
                    rr.SetValue(scriptobj, Tag_Creator.RWTagValue)
                ElseIf rr.Name = "ObjectNameOfActiveScreen" Then
                    rr.SetValue(scriptobj, RuntimeScreen.ObjectNameOfActiveScreen)
                ElseIf rr.Name = "ObjectOfActiveScreen" Then
                    rr.SetValue(scriptobj, RuntimeScreen.ObjectOfActiveScreen)
                ElseIf rr.Name = "RowCountSqlTable" Then
                    rr.SetValue(scriptobj, Tag_Creator.RowCountSqlTable)
                ElseIf rr.Name = "PlcCommInterface" Then
                    rr.SetValue(scriptobj, Tag_Creator.PlcCommInterface)
                ElseIf rr.Name = "PlcCommError" Then
                    rr.SetValue(scriptobj, AnaSayfa.PlcErrorList)
                ElseIf rr.Name = "DralaLioScadaObject_1" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_1)
                ElseIf rr.Name = "DralaLioScadaObject_2" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_2)
                ElseIf rr.Name = "DralaLioScadaObject_3" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_3)
                ElseIf rr.Name = "DralaLioScadaObject_4" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_4)
                ElseIf rr.Name = "DralaLioScadaObject_5" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_5)
                ElseIf rr.Name = "DralaLioScadaObject_6" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_6)
                ElseIf rr.Name = "DralaLioScadaObject_7" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_7)
                ElseIf rr.Name = "DralaLioScadaObject_8" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_8)
                ElseIf rr.Name = "DralaLioScadaObject_9" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_9)
                ElseIf rr.Name = "DralaLioScadaObject_10" Then
                    rr.SetValue(scriptobj, AnaSayfa.DralaLioScadaObject_10)
                ElseIf StartTip = 1 AndAlso rr.Name = "SmsBody" Then
                    rr.SetValue(scriptobj, ControlPanel.TextBox10.Text)
                ElseIf StartTip = 1 AndAlso rr.Name = "SmsPhone" Then
                    rr.SetValue(scriptobj, ControlPanel.TextBox11.Text)
                ElseIf StartTip = 1 AndAlso rr.Name = "SmsResult" Then
                    rr.SetValue(scriptobj, False)
                ElseIf rr.Name = "TagNameTable" Then
                    rr.SetValue(scriptobj, Tag_Creator.TagTableTagName)
                ElseIf rr.Name = "TagValueTable" Then
                    rr.SetValue(scriptobj, Tag_Creator.TagTableTagValue)
                ElseIf rr.Name = "PasswordTag" Then
                    ' The value is converted to Int16 first, so the field receives an Int16.
                    Dim sifreworld As Int16 = AnaSayfa.password
                    rr.SetValue(scriptobj, sifreworld)
                ElseIf rr.Name = "PasswordLevel1" Or rr.Name = "PasswordLevel2" Or rr.Name = "PasswordLevel3" Or rr.Name = "PasswordLevel4" Or rr.Name = "PasswordLevel5" Or rr.Name = "PasswordLevel6" Or rr.Name = "PasswordLevel7" Or rr.Name = "PasswordLevel8" Or rr.Name = "PasswordLevel9" Then
                    ' Levels 1 to 9 are bound False and level 10 is bound True.
                    rr.SetValue(scriptobj, False)
                ElseIf rr.Name = "PasswordLevel10" Then
                    rr.SetValue(scriptobj, True)
                ElseIf rr.Name = "UserName" Then
                    rr.SetValue(scriptobj, AnaSayfa.account_name)
                ElseIf rr.Name = "Now" Then
                    ' Now, NowDate and NowTime are all read when the field is bound, and the two
                    ' strings use the current culture's short date and long time formats.
                    rr.SetValue(scriptobj, Now)
                ElseIf rr.Name = "NowDate" Then
                    rr.SetValue(scriptobj, Now.ToShortDateString)
                ElseIf rr.Name = "NowTime" Then
                    rr.SetValue(scriptobj, Now.ToLongTimeString)
                ElseIf rr.Name = "Alarm" Then
                    rr.SetValue(scriptobj, AnaSayfa.StTag_Alarm)
                ElseIf rr.Name = "PlcConnectionFault" Then
                    rr.SetValue(scriptobj, AnaSayfa.PlcConnectionFault)
                ElseIf rr.Name = "SmsOrEmailFault" Then
                    rr.SetValue(scriptobj, AnaSayfa.SmsOrEmailFault)
                ElseIf rr.Name = "ServerConnectionFault" Then
                    rr.SetValue(scriptobj, AnaSayfa.ServerConnectionFault)
                ElseIf rr.Name = "ScreenName" Then
                    rr.SetValue(scriptobj, AnaSayfa.ScreenName)
                Else


                    ' In the tag grid, column 2 holds the type name, column 3 the current value
                    ' and column 1 the name. A type name outside the cases below leaves the field
                    ' at its default.
                    If Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Boolean" Then
                        Dim aa As Boolean
                        ' Val turns the cell text into a number, so "0" and non-numeric text give
                        ' False, and "1" or "5" give True.
                        If Val(Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value) = 0 Then
                            aa = False
                        Else
                            aa = True
                        End If
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Signed int16" Then
                        ' The cell value is converted implicitly to the field's type; a value that
                        ' does not convert raises an exception, which the outer Catch shows.
                        Dim aa As Int16 = Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Usigned int16" Then
                        Dim aa As UInt16 = Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Signed int32" Then
                        Dim aa As Int32 = Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Usigned int32" Then
                        Dim aa As UInt32 = Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Floatpoint" Then
                        Dim aa As Single = Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "Date Time" Then
                        ' After the loop, dateTimeTagName and dateTimeTagRow hold column 1 and the
                        ' row of the last Date Time tag bound.
                        dateTimeTagName = Tag_Creator.DataGridView1.Rows(sayi).Cells(1).Value
                        ' This row is kept along with the name read from column 1 for the Date
                        ' Time tag.
                        dateTimeTagRow = sayi
                        Dim aa As Date = Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value
                        rr.SetValue(scriptobj, aa)
                    ElseIf Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value = "String" Then
                        ' A cell holding "" is passed as a new empty string; any other value is
                        ' passed as its ToString text.
                        If Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value <> "" Then
                            rr.SetValue(scriptobj, Tag_Creator.DataGridView1.Rows(sayi).Cells(3).Value.ToString)
                        Else
                            rr.SetValue(scriptobj, "")
                        End If
                    End If
                End If
            Next

            ' Compile errors have already left the method, so at this point the list holds only
            ' the unknown-field entries added above. Any of them stops the run before Load is
            ' called.
            If lvwErrors.Items.Count > 0 Then
                Cursor.Current = Cursors.Default
                MessageBox.Show("Compile Failed With " & lvwErrors.Items.Count & " errors.", "Please double click on error table.           ")
                Exit Sub
            End If

            ' With run False, the method only compiles and checks that every field can be bound.
            If run Then
                ' The script's Load method is called with no arguments, after all fields have been
                ' filled.
                scriptobj.GetType.InvokeMember("Load", System.Reflection.BindingFlags.InvokeMethod, Nothing, scriptobj, Nothing)

                ' The fields are read back after Load, so the values the script set are the ones
                ' copied out.
                For Each rr As System.Reflection.FieldInfo In scriptobj.GetType.GetFields
                    If run Then
                        If StartTip = 1 AndAlso rr.Name = "SmsBody" Then
                        ElseIf StartTip = 1 AndAlso rr.Name = "SmsPhone" Then
                        Else
                            If StartTip = 1 AndAlso rr.Name = "SmsResult" Then
                                ' With StartTip 1, the script's SmsResult value is shown in
                                ' ControlPanel.TextBox5.
                                ControlPanel.TextBox5.Text = "Sms sending result:" & rr.GetValue(scriptobj)
                            End If
                            If rr.Name = "ScadaScreen" Then
                            ElseIf rr.Name = "RWTagValue" Then
                            ElseIf rr.Name = "ObjectNameOfActiveScreen" Then
                            ElseIf rr.Name = "ObjectOfActiveScreen" Then
                            ElseIf rr.Name = "RowCountSqlTable" Then
                            ElseIf rr.Name = "PlcCommInterface" Then
                            ElseIf rr.Name = "PlcCommError" Then
                            ElseIf rr.Name = "DralaLioScadaObject_1" Then
                                ' The ten shared scada objects are the only system fields copied
                                ' back; the other system names are left unread.
                                AnaSayfa.DralaLioScadaObject_1 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_2" Then
                                AnaSayfa.DralaLioScadaObject_2 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_3" Then
                                AnaSayfa.DralaLioScadaObject_3 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_4" Then
                                AnaSayfa.DralaLioScadaObject_4 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_5" Then
                                AnaSayfa.DralaLioScadaObject_5 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_6" Then
                                AnaSayfa.DralaLioScadaObject_6 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_7" Then
                                AnaSayfa.DralaLioScadaObject_7 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_8" Then
                                AnaSayfa.DralaLioScadaObject_8 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_9" Then
                                AnaSayfa.DralaLioScadaObject_9 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "DralaLioScadaObject_10" Then
                                AnaSayfa.DralaLioScadaObject_10 = rr.GetValue(scriptobj)
                            ElseIf rr.Name = "TagValueTable" Then
                            ElseIf rr.Name = "TagNameTable" Then
                            ElseIf rr.Name = "PasswordTag" Then
                            ElseIf rr.Name = "PasswordLevel1" Then
                            ElseIf rr.Name = "PasswordLevel2" Then
                            ElseIf rr.Name = "PasswordLevel3" Then
                            ElseIf rr.Name = "PasswordLevel4" Then
                            ElseIf rr.Name = "PasswordLevel5" Then
                            ElseIf rr.Name = "PasswordLevel6" Then
                            ElseIf rr.Name = "PasswordLevel7" Then
                            ElseIf rr.Name = "PasswordLevel8" Then
                            ElseIf rr.Name = "PasswordLevel9" Then
                            ElseIf rr.Name = "PasswordLevel10" Then
                            ElseIf rr.Name = "UserName" Then
                            ElseIf rr.Name = "Now" Then
                            ElseIf rr.Name = "NowDate" Then
                            ElseIf rr.Name = "NowTime" Then
                            ElseIf rr.Name = "Alarm" Then
                            ElseIf rr.Name = "PlcConnectionFault" Then
                            ElseIf rr.Name = "SmsOrEmailFault" Then
                            ElseIf rr.Name = "ServerConnectionFault" Then
                            ElseIf rr.Name = "ScreenName" Then
                            Else
                                ' Any field reaching this branch is looked up in the slots filled
                                ' during binding. Names that were bound as standard tags have no
                                ' slot, so nothing is written for them.
                                Dim sayi As Integer

                                For i = 0 To TagNameValueTableCount - 1
                                    If TagNameValueTable(0, i) = rr.Name Then
                                        ' The row index was stored as text and is converted back
                                        ' to Integer here.
                                        sayi = TagNameValueTable(1, i)

                                        ' The new value is checked against the tag's type name
                                        ' from column 2. Only a value that passes is copied in
                                        ' through ValueRead, using Tag_Creator.Ret_Sayi.
                                        If Tag_Creator.integer_kontrol(Tag_Creator.DataGridView1.Rows(sayi).Cells(2).Value, rr.GetValue(scriptobj)) = True Then
                                            Tag_Creator.ValueRead(sayi, Tag_Creator.Ret_Sayi)

                                            ' The PLC is written only while Tag_Creator reports a
                                            ' connection; otherwise only the value in Tag_Creator
                                            ' is updated.
                                            If Tag_Creator.Connected = True Then
                                                Tag_Creator.ValueWriteToPlc(sayi)
                                            End If
                                        Else
                                            ' A rejected value is listed and the tag is left
                                            ' unchanged, while the loop goes on with the remaining
                                            ' fields.
                                            Dim part As New ListViewItem("Tag Value Not Accept! '" & rr.Name & "'")
                                            part.SubItems.Add("1")
                                            lvwErrors.Items.Add(part)

                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If
            ' Saving is enabled only after a run with no compile errors and no unknown fields.
            ' Save As stays disabled when StartTip is 1.
            SaveScript.Enabled = True
            If StartTip = 1 Then
            Else
                SaveAsScript.Enabled = True
            End If
        Catch ex As Exception
            ' Compiler, reflection, conversion and file errors all end here. tag_say is still
            ' called once if no unknown field has called it already.
            If Not tagsay2 Then Tag_Creator.tag_say()
            ' The full exception text goes in the message body and its Message in the title.
            MessageBox.Show(ex.ToString, ex.Message)
        End Try
        ' Reached after normal completion and after the Catch, but not after the early Exit Sub
        ' paths.
        Cursor.Current = Cursors.Default
    End Sub

End Class
