Imports System.IO
Imports office = Microsoft.Office.Interop
Imports Fenvovo.ClientAce.OpcDaClient
Imports System.Threading
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports BCodeReader
Imports BCodeReader.BarcodeReader
Imports Neodynamic.SDK
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices
Imports System.Xml
Imports Dundas.Gauges.WinControl
Imports Dundas.Charting.WinControl
Imports Dundas.Charting.WinControl.ChartTypes.BaseChartControl
Imports Ionic.Zip
Imports dbAutoTrack.PDFWriter

Partial Public Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

#Region " Nesneyi Yap "
    ''' <summary>
    ''' Builds one runtime control from the design row DataGridView1.Rows(obje_satır), picking the
    ''' control kind from the first six characters of that row's cell 0 and copying settings out of
    ''' fixed cell columns. Most kinds share the same columns: cells 6 and 7 hold the location, 4
    ''' and 5 the height and width, and 18 the tooltip; the column-0 cell style carries the font and
    ''' the column-1 cell style the colours. Each branch that completes wires its event handlers,
    ''' passes the control to obje_add, brings it to front, turns off TabStop and sets the tooltip,
    ''' and some kinds are also put in Web_CtrObjList when this form's Tag is "Web". The function
    ''' returns True on success and False for an unknown prefix, a refused licence or a runtime
    ''' error, which errHandler reports in a message box.
    ''' </summary>
    Public Function obje_yap()
        ' The flag stays raised while the control is being built; the normal end, Case Else, a
        ' Nothing result from CreateActiveX and errHandler all lower it again.
        obje_yap_blok = True
        ' From here on, any failed conversion, missing file or late-bound member jumps to
        ' errHandler. A control already passed to obje_add stays where it is, and the rest of its
        ' setup is skipped.
        On Error GoTo errHandler

        Dim tur As String, conv As String
        Dim obje_loc As New Point

        Dim text_dizi() As String
        Dim aliascontent_dizi() As String
        Dim eng_array(), new_eng_array(), data_type_array() As String

        Dim y As Integer

        ' Only the first six characters choose the branch: a name such as "Button12" gives
        ' "Button", and "Label_3" gives "Label_". A name shorter than six characters comes back
        ' whole from Mid and ends in Case Else.
        tur = DataGridView1.Rows(obje_satır).Cells(0).Value
        tur = Mid(tur, 1, 6)
        Select Case tur
            Case "Active"
                'Creates ActiveX Object
                If AnaSayfa.Ultimate = False Then
                    Panelim.Visible = True
                    MsgBox("You have not ultimate license! You can not using ActiveX feature.")
                    Return False
                End If
                Dim ActiveX_obje As Object
                ' When CreateActiveX yields Nothing, the build stops with the flag lowered and
                ' nothing is added to the form.
                ActiveX_obje = CreateActiveX()
                If ActiveX_obje Is Nothing Then
                    obje_yap_blok = False
                    Return False
                End If
                ' ActiveX_obje is typed Object, so Name, Location, Height and the other members
                ' are resolved late, at run time. If the created object lacks one of them, the
                ' error goes to errHandler.
                ActiveX_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value

                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value

                ActiveX_obje.Location = obje_loc

                ' For ActiveX, cell 1 names a folder. Each file in it holds a serialized value for
                ' the property whose name is the file name without its extension, so a file
                ' "Caption.xml" feeds the property Caption.
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    Dim dizin As String
                    dizin = DataGridView1.Rows(obje_satır).Cells(1).Value & "\"
                    If Directory.Exists(dizin) = True Then

                        Dim dosyalar() As String
                        dosyalar = Directory.GetFiles(dizin)
                        Dim a As String
                        Dim objectFormat As SoapFormatter
                        Dim stream As FileStream
                        Dim objectReference As Object
                        ' While the folder is read, errors do not reach errHandler, so a file that
                        ' cannot be opened or read does not stop the build. Execution goes on with
                        ' the next statement, which still closes the stream.
                        On Error Resume Next
                        For Each a In dosyalar
                            If ActiveX_obje.GetType.GetProperty(Path.GetFileNameWithoutExtension(a)).CanWrite = True Then
                                stream = New FileStream(a, FileMode.Open)
                                ' A file holds a value of the property it is named after: other types are refused,
                                ' and one that is not read leaves its property as it was.
                                objectFormat = New SoapFormatter With {.Binder = New KnownTypeBinder(ActiveX_obje.GetType.GetProperty(Path.GetFileNameWithoutExtension(a))?.PropertyType)}
                                ' objectReference is reset before each read. When Deserialize
                                ' fails, it stays Nothing and the SetValue test below is skipped,
                                ' so the value from the previous file is not written into this
                                ' property.
                                objectReference = Nothing
                                objectReference = objectFormat.Deserialize(stream)
                                stream.Close()
                                If objectReference IsNot Nothing Then ActiveX_obje.GetType.GetProperty(Path.GetFileNameWithoutExtension(a)).SetValue(ActiveX_obje, objectReference, Nothing)
                            End If
                        Next a
                        ' Normal error routing is restored once the property files have been
                        ' applied.
                        On Error GoTo errHandler
                    End If
                End If
                ' Height and width are set after the property files, so the sizes in cells 4 and 5
                ' win over any Height or Width restored from a file.
                ActiveX_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                ActiveX_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje_add(ActiveX_obje)

                'Listeye ActiveX değiştirilebilir değerleri atılıyor
                If DataGridView1.Rows(obje_satır).Cells(16).Value <> "" Then
                    eng_array = Split(DataGridView1.Rows(obje_satır).Cells(16).Value, Chr(2), -1, CompareMethod.Binary)
                    For y = 0 To eng_array.Length - 2
                        ' Each binding is split on "/" into three parts: a type-and-property text,
                        ' an access mode and a tag name. For example,
                        ' "X.Value,Int32/ReadWrite/Tank1" gives "X.Value,Int32", "ReadWrite" and
                        ' "Tank1".
                        new_eng_array = Split(eng_array(y), "/", -1, CompareMethod.Binary)
                        ' Only bindings whose mode starts or ends with "Write" are wired, for
                        ' example "Write" or "ReadWrite". Other modes are passed over here.
                        If new_eng_array(1).StartsWith("Write") = True Or new_eng_array(1).EndsWith("Write") = True Then
                            Dim tag_bul As Integer
                            ' The tag name is looked up by exact match in
                            ' Tag_Creator.TagTableTagName. A result of -1 means the tag does not
                            ' exist, and the binding is dropped.
                            tag_bul = Array.IndexOf(Tag_Creator.TagTableTagName, new_eng_array(2))
                            If tag_bul > -1 Then
                                ' The property name is the text between the first "." and the next
                                ' "." in the part before the first comma. "X.Value,Int32" becomes
                                ' "X.Value", then ["X", "Value"], so the property is Value.
                                data_type_array = Split(new_eng_array(0), ",", -1, CompareMethod.Binary)
                                data_type_array = Split(data_type_array(0), ".", -1, CompareMethod.Binary)
                                Dim pinfo As PropertyInfo = ActiveX_obje.GetType.GetProperty(data_type_array(1))
                                If pinfo.CanWrite = True Then
                                    ' These three lists grow together, so the same index in
                                    ' ActiveXTagRowIndex, ActiveXTagQueryTable and ActiveXObject
                                    ' describes one binding: the tag row, the property and the
                                    ' object. Anything that adds to or removes from one list must
                                    ' do the same to the other two.
                                    ActiveXTagRowIndex.Add(tag_bul)
                                    ActiveXTagQueryTable.Add(pinfo)
                                    ActiveXObject.Add(ActiveX_obje)
                                    Dim objectReference As Object
                                    ' RuntimeScreen.ArgObjeYap receives the tag row and the
                                    ' property's type name, and what it returns is written into
                                    ' the property at once. A Nothing result leaves the property
                                    ' as it was.
                                    objectReference = RuntimeScreen.ArgObjeYap(tag_bul, pinfo.PropertyType.Name)
                                    If objectReference IsNot Nothing Then
                                        ActiveX_obje.GetType.GetProperty(data_type_array(1)).SetValue(ActiveX_obje, objectReference, Nothing)
                                    End If
                                End If
                            End If
                        End If

                    Next
                End If
                ActiveX_obje.BringToFront()
                ActiveX_obje.TabStop = False
                ToolTip1.SetToolTip(ActiveX_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "EventV"
                ' Event View needs AnaSayfa.Ultimate, like ActiveX. The refusal path shows Panelim
                ' and returns False.
                If AnaSayfa.Ultimate = False Then
                    Panelim.Visible = True
                    MsgBox("You have not ultimate license! You can not using Event View feature.")
                    Return False
                End If
                Dim EventView_obje As New EventView.Viewer
                EventView_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler EventView_obje.MouseDown, AddressOf Obje_MouseClick
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                EventView_obje.Location = obje_loc
                ' A non-empty cell 1 means the viewer has saved settings. Cell 9 gives the remote
                ' refresh setting, and cell 2 is a Chr(2) list that chooses the database
                ' connection.
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    EventView_obje.RemoteRefresh = DataGridView1.Rows(obje_satır).Cells(9).Value
                    text_dizi = Split(DataGridView1.Rows(obje_satır).Cells(2).Value, Chr(2))
                    Dim remote As String
                    ' A list starting with "Remote" needs more than five items: item 1 is the
                    ' server, item 2 the database, item 3 the user and item 4 the password. The
                    ' timeout always comes from ControlPanel.SQLTimout.
                    If text_dizi(0) = "Remote" Then
                        If text_dizi.Length > 5 Then
                            remote = ";uid=" & text_dizi(3) & ";pwd=" & text_dizi(4) & ";database=" & text_dizi(2) & ";Connection Timeout=" & ControlPanel.SQLTimout.Value
                            Dim temp_array() As String
                            ' The server item may hold two names joined by "&". For "srvA&srvB",
                            ' the main script uses "Server=srvA" and
                            ' SQLConnectionScriptAlternative gets "Server=srvB" with the same
                            ' user, password, database and timeout.
                            temp_array = Split(text_dizi(1), "&", -1, CompareMethod.Binary)
                            If temp_array.Length > 1 Then
                                EventView_obje.SQLConnectionScriptAlternative = "Server=" & temp_array(1) & remote
                            End If
                            remote = "Server=" & temp_array(0) & remote
                        End If
                    Else
                        ' Without "Remote", the connection string is built from the server, user,
                        ' password and database fields in ControlPanel.
                        remote = "Server=" & ControlPanel.TextBox6.Text & ";uid=" & ControlPanel.TextBox8.Text & ";pwd=" & ControlPanel.TextBox7.Text & ";database=" & _
                                 ControlPanel.ComboBox10.Text & ";Connection Timeout=" & ControlPanel.SQLTimout.Value
                    End If
                    EventView_obje.SQLConnectionScript = remote
                    ' property_mode is cleared and the connection scripts are assigned before
                    ' AyarGetir receives cell 1, so the settings are loaded with the runtime
                    ' connection already in place.
                    EventView_obje.property_mode = False
                    EventView_obje.AyarGetir(DataGridView1.Rows(obje_satır).Cells(1).Value)
                End If
                EventView_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                EventView_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                ' The on-screen keyboard is turned on for the viewer only when
                ' ControlPanel.CheckBox2 is checked. The same test is used for the alarm and
                ' recipe views below.
                If ControlPanel.CheckBox2.Checked = True Then EventView_obje.onscrkeyboard = True
                obje_add(EventView_obje)
                EventView_obje.BringToFront()
                EventView_obje.TabStop = False
                ToolTip1.SetToolTip(EventView_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "Button"
                Dim Button_obje As New Button
                Button_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                Button_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                AddHandler Button_obje.MouseUp, AddressOf obje_MouseUp
                AddHandler Button_obje.MouseDown, AddressOf obje_MouseDown
                AddHandler Button_obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                Button_obje.Location = obje_loc
                Button_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                ' The design grid stores the font in the column-0 cell style and the fore and back
                ' colours in the column-1 cell style. Every styled control below reads them from
                ' these same two cells.
                Button_obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                Button_obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                Button_obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                ' Cells 3 and 9 hold numbers, and VB's implicit conversion turns them into the
                ' FlatStyle and ContentAlignment enum values. A value the enum does not accept
                ' raises an error and goes to errHandler.
                Button_obje.FlatStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                Button_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                Button_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                Button_obje.TextAlign = DataGridView1.Rows(obje_satır).Cells(9).Value

                Button_obje.BackgroundImageLayout = DataGridView1.Rows(obje_satır).Cells(17).Value
                ' Cell 14 holds an image file path, and an empty cell means no background image.
                ' Image.FromFile raises an error for a missing file, which sends the build to
                ' errHandler after the button has already been configured, but before obje_add.
                If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then Button_obje.BackgroundImage = System.Drawing.Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)

                obje_add(Button_obje)
                Button_obje.BringToFront()
                Button_obje.TabStop = False
                ToolTip1.SetToolTip(Button_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                ' The button is put in Web_CtrObjList only when the form is a web screen and
                ' obje_add actually gave it a parent. A control without a parent is never listed.
                If Me.Tag = "Web" Then If Not Button_obje.Parent Is Nothing Then Web_CtrObjList.Add(Button_obje)
            Case "CheckB"
                Dim CheckBox_obje As New CheckBox

                CheckBox_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                CheckBox_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                AddHandler CheckBox_obje.MouseUp, AddressOf obje_MouseUp
                AddHandler CheckBox_obje.MouseDown, AddressOf obje_MouseDown
                ' CheckedChanged goes to obje_CheckedChanged, so changing the checked state is
                ' reported to the same handler that the radio buttons use.
                AddHandler CheckBox_obje.CheckedChanged, AddressOf obje_CheckedChanged
                AddHandler CheckBox_obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                CheckBox_obje.Location = obje_loc
                CheckBox_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                CheckBox_obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                CheckBox_obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                CheckBox_obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                CheckBox_obje.FlatStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                CheckBox_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                CheckBox_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                CheckBox_obje.TextAlign = DataGridView1.Rows(obje_satır).Cells(9).Value
                CheckBox_obje.BackgroundImageLayout = DataGridView1.Rows(obje_satır).Cells(17).Value
                ' For check boxes, cell 10 is the box alignment and cell 11 the appearance. Cells
                ' 9 and 17 mean text alignment and image layout, as they do for buttons.
                CheckBox_obje.CheckAlign = DataGridView1.Rows(obje_satır).Cells(10).Value
                CheckBox_obje.Appearance = DataGridView1.Rows(obje_satır).Cells(11).Value

                If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then CheckBox_obje.BackgroundImage = System.Drawing.Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)

                obje_add(CheckBox_obje)
                CheckBox_obje.BringToFront()
                CheckBox_obje.TabStop = False
                ToolTip1.SetToolTip(CheckBox_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not CheckBox_obje.Parent Is Nothing Then Web_CtrObjList.Add(CheckBox_obje)
            Case "RadioB"
                Dim RadioButton_obje As New RadioButton

                RadioButton_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                RadioButton_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                AddHandler RadioButton_obje.MouseUp, AddressOf obje_MouseUp
                AddHandler RadioButton_obje.MouseDown, AddressOf obje_MouseDown
                AddHandler RadioButton_obje.CheckedChanged, AddressOf obje_CheckedChanged
                AddHandler RadioButton_obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                RadioButton_obje.Location = obje_loc
                RadioButton_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                RadioButton_obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                RadioButton_obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                RadioButton_obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                RadioButton_obje.FlatStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                RadioButton_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                RadioButton_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                RadioButton_obje.TextAlign = DataGridView1.Rows(obje_satır).Cells(9).Value
                RadioButton_obje.BackgroundImageLayout = DataGridView1.Rows(obje_satır).Cells(17).Value
                RadioButton_obje.CheckAlign = DataGridView1.Rows(obje_satır).Cells(10).Value
                RadioButton_obje.Appearance = DataGridView1.Rows(obje_satır).Cells(11).Value

                If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then RadioButton_obje.BackgroundImage = System.Drawing.Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)

                obje_add(RadioButton_obje)
                RadioButton_obje.BringToFront()
                RadioButton_obje.TabStop = False
                ToolTip1.SetToolTip(RadioButton_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not RadioButton_obje.Parent Is Nothing Then Web_CtrObjList.Add(RadioButton_obje)
            Case "TextBo"
                Dim TextBox_obje As New TextBox

                TextBox_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                TextBox_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                ' Text boxes use obje_Text_MouseDown rather than obje_MouseDown. They also report
                ' edits through Validated and KeyDown and not through a value event.
                AddHandler TextBox_obje.MouseDown, AddressOf obje_Text_MouseDown
                AddHandler TextBox_obje.Validated, AddressOf obje_Validated
                AddHandler TextBox_obje.KeyDown, AddressOf obje_KeyDown
                AddHandler TextBox_obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                TextBox_obje.Location = obje_loc
                ' Cell 11 is MaxLength and cell 12 the Multiline flag. Cell 10 chooses read-only:
                ' 0 leaves the box editable, and any other number makes it read-only.
                TextBox_obje.MaxLength = DataGridView1.Rows(obje_satır).Cells(11).Value
                TextBox_obje.Multiline = DataGridView1.Rows(obje_satır).Cells(12).Value
                TextBox_obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                TextBox_obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                TextBox_obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                TextBox_obje.BorderStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                TextBox_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                TextBox_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                TextBox_obje.TextAlign = DataGridView1.Rows(obje_satır).Cells(9).Value
                If DataGridView1.Rows(obje_satır).Cells(10).Value = 0 Then TextBox_obje.ReadOnly = False Else TextBox_obje.ReadOnly = True
                obje_add(TextBox_obje)
                TextBox_obje.BringToFront()
                TextBox_obje.TabStop = False
                ToolTip1.SetToolTip(TextBox_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not TextBox_obje.Parent Is Nothing Then Web_CtrObjList.Add(TextBox_obje)
            Case "Label_"
                Dim Label_obje As New Label

                Label_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                Label_obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                AddHandler Label_obje.MouseUp, AddressOf obje_MouseUp
                AddHandler Label_obje.MouseDown, AddressOf obje_MouseDown
                AddHandler Label_obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                Label_obje.Location = obje_loc
                ' Cell 12 is AutoSize. When it is true, the width from cell 5 set below may be
                ' replaced by the label's own sizing.
                Label_obje.AutoSize = DataGridView1.Rows(obje_satır).Cells(12).Value
                Label_obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                Label_obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                ' A cell 10 of "0" gives the label a transparent background. Any other value uses
                ' the stored back colour.
                If DataGridView1.Rows(obje_satır).Cells(10).Value = "0" Then
                    Label_obje.BackColor = Color.Transparent
                Else
                    Label_obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                End If
                Label_obje.BorderStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                Label_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                Label_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                Label_obje.TextAlign = DataGridView1.Rows(obje_satır).Cells(9).Value
                obje_add(Label_obje)
                Label_obje.BringToFront()
                Label_obje.TabStop = False
                ToolTip1.SetToolTip(Label_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not Label_obje.Parent Is Nothing Then Web_CtrObjList.Add(Label_obje)
            Case "Progre"
                Dim Progress_obje As New ProgressBar

                Progress_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler Progress_obje.MouseClick, AddressOf Obje_MouseClick
                AddHandler Progress_obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                Progress_obje.Location = obje_loc
                ' Progress bars take their minimum and maximum from cells 1 and 2 and their style
                ' from cell 3, with no font or colour from the grid styles.
                Progress_obje.Minimum = DataGridView1.Rows(obje_satır).Cells(1).Value
                Progress_obje.Maximum = DataGridView1.Rows(obje_satır).Cells(2).Value
                Progress_obje.Style = DataGridView1.Rows(obje_satır).Cells(3).Value
                Progress_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                Progress_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje_add(Progress_obje)

                Progress_obje.BringToFront()
                Progress_obje.TabStop = False
                ToolTip1.SetToolTip(Progress_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "Numeri"
                Dim obje As New NumericUpDown

                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                ' NumericUpDown shares the text-box mouse and key handlers, and its value changes
                ' go to obje_ValueChanged.
                AddHandler obje.MouseDown, AddressOf obje_Text_MouseDown
                AddHandler obje.KeyDown, AddressOf obje_KeyDown
                AddHandler obje.ValueChanged, AddressOf obje_ValueChanged
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                ' Cells 1 and 2 give the bounds, cell 10 the decimal places, cell 11 the step and
                ' cell 12 the arrow side. The thousands separator is turned on only when cell 17's
                ' text is exactly "True".
                obje.Minimum = DataGridView1.Rows(obje_satır).Cells(1).Value
                obje.Maximum = DataGridView1.Rows(obje_satır).Cells(2).Value
                obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                obje.BorderStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje.TextAlign = DataGridView1.Rows(obje_satır).Cells(9).Value
                obje.DecimalPlaces = DataGridView1.Rows(obje_satır).Cells(10).Value
                If DataGridView1.Rows(obje_satır).Cells(17).Value.ToString = "True" Then obje.ThousandsSeparator = True
                obje.Increment = DataGridView1.Rows(obje_satır).Cells(11).Value
                obje.UpDownAlign = DataGridView1.Rows(obje_satır).Cells(12).Value
                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not obje.Parent Is Nothing Then Web_CtrObjList.Add(obje)
            Case "Pictur"
                Dim obje As New PictureBox

                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.MouseUp, AddressOf obje_MouseUp
                AddHandler obje.MouseDown, AddressOf obje_MouseDown
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                ' Cell 2 holds the picture's ImageLocation, which the PictureBox loads itself.
                ' Cell 14 is a separate background image with the layout given in cell 17.
                obje.ImageLocation = DataGridView1.Rows(obje_satır).Cells(2).Value
                obje.BorderStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                ' Cell 11 is read as the PictureBox SizeMode value.
                obje.SizeMode = DataGridView1.Rows(obje_satır).Cells(11).Value
                obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor

                obje.BackgroundImageLayout = DataGridView1.Rows(obje_satır).Cells(17).Value
                If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then obje.BackgroundImage = System.Drawing.Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)

                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not obje.Parent Is Nothing Then Web_CtrObjList.Add(obje)
            Case "ComboB"
                Dim obje As New ComboBox

                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.SelectedIndexChanged, AddressOf obje_SelectedIndexChanged
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                obje.FlatStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                ' Cell 11 chooses the drop-down style. Cell 9 holds the items, each ending in
                ' Chr(2), so the loop bound of Length - 2 leaves out the empty piece after the
                ' last separator.
                obje.DropDownStyle = DataGridView1.Rows(obje_satır).Cells(11).Value

                conv = DataGridView1.Rows(obje_satır).Cells(9).Value
                If conv <> "" Then
                    Dim text_array() As String = Split(conv, Chr(2), -1, CompareMethod.Binary)
                    For y = 0 To text_array.Length - 2
                        obje.Items.Add(text_array(y))
                    Next y
                End If

                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "DateTi"
                Dim obje As New DateTimePicker
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.ValueChanged, AddressOf obje_ValueChanged
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                ' Cell 3 selects the format: 0 gives Long, 1 Short and 2 Time. Any other value
                ' keeps the picker's default format.
                If DataGridView1.Rows(obje_satır).Cells(3).Value = 0 Then obje.Format = DateTimePickerFormat.Long
                If DataGridView1.Rows(obje_satır).Cells(3).Value = 1 Then obje.Format = DateTimePickerFormat.Short
                If DataGridView1.Rows(obje_satır).Cells(3).Value = 2 Then obje.Format = DateTimePickerFormat.Time
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not obje.Parent Is Nothing Then Web_CtrObjList.Add(obje)
            Case "TabCon"
                Dim obje As New TabControl
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.MouseUp, AddressOf obje_MouseUp
                AddHandler obje.MouseDown, AddressOf obje_MouseDown
                AddHandler obje.SelectedIndexChanged, AddressOf obje_SelectedIndexChanged
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                obje.Appearance = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                ' Cell 9 holds page descriptions, each ending in Chr(2). Each one is passed with
                ' the new TabControl to tag_pages_yap before obje_add, so the pages exist before
                ' the control is placed.
                If DataGridView1.Rows(obje_satır).Cells(9).Value <> "" Then

                    conv = DataGridView1.Rows(obje_satır).Cells(9).Value
                    If conv <> "" Then
                        Dim dizi() As String = Split(conv, Chr(2), -1, CompareMethod.Binary)
                        For y = 0 To dizi.Length - 2
                            tag_pages_yap(obje, dizi(y))
                        Next y
                    End If
                End If
                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "GroupB"
                Dim obje As New GroupBox
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                ' A group box's MouseDown goes to Boş_Click instead of the shared object mouse
                ' handlers.
                AddHandler obje.MouseDown, AddressOf Boş_Click
                obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Text = DataGridView1.Rows(obje_satır).Cells(2).Value
                obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                obje.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                obje.FlatStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value

                obje.BackgroundImageLayout = DataGridView1.Rows(obje_satır).Cells(17).Value
                If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then obje.BackgroundImage = System.Drawing.Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)

                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "DataGr"
                Dim obje As New DataGridView
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.MouseDoubleClick, AddressOf Obje_MouseDoubleClick
                AddHandler obje.CellMouseDown, AddressOf obje_CellMouseDown
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                Dim text, alias_text As String
                Dim data_sutun_dizi(), data_width_dizi() As String

                Dim i As Integer

                ' For data grids, cell 1 lists the column names, cell 2 the header texts, cell 11
                ' the read-only flags per column and cell 16 the column widths. All are Chr(2)
                ' lists ending in a separator.
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    If DataGridView1.Rows(obje_satır).Cells(16).Value <> "" Then
                        data_width_dizi = Split(DataGridView1.Rows(obje_satır).Cells(16).Value, Chr(2), -1, CompareMethod.Binary)
                    End If
                    text = DataGridView1.Rows(obje_satır).Cells(1).Value
                    alias_text = DataGridView1.Rows(obje_satır).Cells(2).Value
                    If text <> "" Then
                        text_dizi = Split(text, Chr(2), -1, CompareMethod.Binary)
                        aliascontent_dizi = Split(alias_text, Chr(2), -1, CompareMethod.Binary)
                        data_sutun_dizi = Split(DataGridView1.Rows(obje_satır).Cells(11).Value, Chr(2), -1, CompareMethod.Binary)

                        If text_dizi.Length <> aliascontent_dizi.Length Then aliascontent_dizi = text_dizi 'Tag eklenmeden önce kaydedilmiş projelerde sorun olmasını engeller

                        For i = 0 To text_dizi.Length - 2
                            obje.Columns.Add(text_dizi(i), aliascontent_dizi(i))
                            ' A column is read-only when its flag is 1. The flags are matched to
                            ' columns by position.
                            If data_sutun_dizi(i) = 1 Then obje.Columns(i).ReadOnly = True
                            ' Width errors are ignored one column at a time. An empty cell 16 or a
                            ' short width list leaves the affected columns at their default width
                            ' instead of aborting the build.
                            On Error Resume Next
                            obje.Columns(i).Width = data_width_dizi(i)
                            On Error GoTo errHandler
                        Next
                    End If
                End If
                obje.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

                obje.Font = DataGridView1.Item(0, obje_satır).Style.Font
                obje.BorderStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                ' Adding and deleting rows is switched off only when cells 9 and 10 hold exactly
                ' "False". Any other text allows it.
                If DataGridView1.Rows(obje_satır).Cells(9).Value = "False" Then obje.AllowUserToAddRows = False Else obje.AllowUserToAddRows = True
                If DataGridView1.Rows(obje_satır).Cells(10).Value = "False" Then obje.AllowUserToDeleteRows = False Else obje.AllowUserToDeleteRows = True
                ' Sorting is disabled on every column, so clicking a header cannot reorder rows.
                ' The loaded rows therefore stay in the same order as the lines of the data file.
                For i = 0 To obje.ColumnCount - 1
                    obje.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next i
                ' Cell 12 is the path of a data file that AnaSayfa.GetStreamReader opens. Each
                ' line fills one row, and its fields are separated by "¶", with a final "¶" that
                ' the Length - 2 bound skips.
                If DataGridView1.Rows(obje_satır).Cells(12).Value <> "" Then
                    If My.Computer.FileSystem.FileExists(DataGridView1.Rows(obje_satır).Cells(12).Value) Then
                        Dim oku As StreamReader
                        Dim Line, table() As String
                        Dim x As Integer
                        oku = AnaSayfa.GetStreamReader(DataGridView1.Rows(obje_satır).Cells(12).Value)  'Dosyayı açıyoruz bir reader kullanarak
                        While oku.Peek() >= 0  'Satır Satır okuyoruz Stream sonuna kadar..
                            Line = oku.ReadLine() 'okudugumuz satırı line değişkenine atıyoruz.(Line in tipi String)
                            table = Split(Line, "¶", -1, CompareMethod.Binary)
                            ' When users may add rows, the grid keeps a trailing new-row, so a row
                            ' is added when x + 1 reaches RowCount. With an empty grid, RowCount
                            ' is 1 and x is 0, so one row is added and row 0 becomes the real row.
                            ' Without that new-row, a row is added when x reaches RowCount.
                            If obje.AllowUserToAddRows = True Then
                                If x + 1 >= obje.RowCount Then obje.Rows.Add()
                            Else
                                If x >= obje.RowCount Then obje.Rows.Add()
                            End If
                            For i = 0 To table.Length - 2
                                ' Fields beyond the column count act as a colour flag. "0" gives
                                ' the row the column-1 style colours and any other value the
                                ' column-0 style colours, while the first cell's text colour comes
                                ' from the column-1 style in both cases.
                                If i <= obje.ColumnCount - 1 Then
                                    obje.Rows(x).Cells(i).Value = table(i)
                                Else
                                    If table(i) = "0" Then
                                        obje.Rows(x).DefaultCellStyle.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                                        obje.Rows(x).DefaultCellStyle.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                                        obje.Item(0, x).Style.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                                    Else
                                        obje.Rows(x).DefaultCellStyle.ForeColor = DataGridView1.Item(0, obje_satır).Style.ForeColor
                                        obje.Rows(x).DefaultCellStyle.BackColor = DataGridView1.Item(0, obje_satır).Style.BackColor
                                        obje.Item(0, x).Style.ForeColor = DataGridView1.Item(1, obje_satır).Style.ForeColor
                                    End If
                                End If
                            Next
                            x = x + 1
                        End While
                        oku.Close() 'Bir nevi temizlik yapıyoruz
                    End If
                End If
                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "Symbol"
                Dim SymbolControl As New SymbolFactoryDotNet.StandardControl
                SymbolControl.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler SymbolControl.MouseUp, AddressOf obje_MouseUp
                AddHandler SymbolControl.MouseDown, AddressOf obje_MouseDown
                AddHandler SymbolControl.MouseMove, AddressOf obje_MouseMove

                ' Cell 1 is the path of a settings file whose first line alone is read. It is
                ' split on "¶", and with 17 or fewer fields the symbol keeps its default settings.
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    If My.Computer.FileSystem.FileExists(DataGridView1.Rows(obje_satır).Cells(1).Value) Then
                        Dim oku As StreamReader = CType(AnaSayfa.GetStreamReader(DataGridView1.Rows(obje_satır).Cells(1).Value), StreamReader)

                        Dim table() As String
                        table = Split(oku.ReadLine(), "¶", -1, CompareMethod.Binary)
                        oku.Close()
                        If table.Length > 17 Then
                            SymbolControl.AnimationMode = table(0)
                            ' Colours are stored as ARGB integers, which Color.FromArgb converts.
                            ' Field 3 is skipped here because it holds the band data used further
                            ' down.
                            SymbolControl.BackColor = Color.FromArgb(table(1))
                            SymbolControl.BackStyle = table(2)
                            SymbolControl.BandCount = table(4)
                            SymbolControl.BlinkColor = Color.FromArgb(table(5))
                            SymbolControl.BlinkMode = table(6)
                            SymbolControl.BlinkSpeed = table(7)
                            SymbolControl.Category = table(8)
                            SymbolControl.SymbolHandle = table(9)
                            SymbolControl.FillColor = Color.FromArgb(table(10))
                            SymbolControl.FillColorMode = table(11)
                            SymbolControl.Flip = table(12)
                            SymbolControl.Padding = table(13)
                            SymbolControl.Rotation = table(14)
                            SymbolControl.Stretch = table(15)
                            SymbolControl.DebugData = New SymbolFactoryDotNet.DebugClass(table(16))

                            ' Bands are set up only when the animation mode in field 0 is not "0".
                            ' Otherwise the band count and data are ignored.
                            If table(0) <> "0" Then
                                ' The band collection is shrunk from the end, then grown with new
                                ' Band objects, until its size matches field 4. A count of "2"
                                ' against 3 existing bands removes the last band once.
                                While Val(table(4)) < SymbolControl.BandsCollection.Count
                                    SymbolControl.BandsCollection.Remove(SymbolControl.BandsCollection.Count - 1)
                                End While
                                While Val(table(4)) > SymbolControl.BandsCollection.Count
                                    Dim obje3 As New SymbolFactoryNetEngine.Band
                                    SymbolControl.BandsCollection.Add(obje3)
                                End While

                                If Val(table(4)) > 0 Then
                                    Dim x As Integer
                                    ' Band data is a Chr(2) list with four items per band:
                                    ' breakpoint, integer breakpoint, style and ARGB colour. Band
                                    ' x uses items 4x to 4x+3, so band 1 reads items 4 to 7.
                                    text_dizi = Split(table(3), Chr(2), -1, CompareMethod.Binary)
                                    For x = 0 To Val(table(4)) - 1
                                        SymbolControl.BandsCollection(x).BandBreakPoint = text_dizi(x * 4)
                                        SymbolControl.BandsCollection(x).BandIntBreakPoint = text_dizi(x * 4 + 1)
                                        SymbolControl.BandsCollection(x).BandStyle = text_dizi(x * 4 + 2)
                                        SymbolControl.BandsCollection(x).BandColor = Color.FromArgb(text_dizi(x * 4 + 3))
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                SymbolControl.Location = obje_loc
                SymbolControl.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                SymbolControl.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje_add(SymbolControl)
                SymbolControl.BringToFront()
                SymbolControl.TabStop = False

                ToolTip1.SetToolTip(SymbolControl, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not SymbolControl.Parent Is Nothing Then Web_CtrObjList.Add(SymbolControl)

                ' The symbol is hidden right after being placed, while its entry in the parallel
                ' lists SymbolObjeList, SymbolNameList and SymbolVisibleList records True. The
                ' same index in the three lists refers to the same symbol.
                SymbolControl.Visible = False
                SymbolObjeList.Add(SymbolControl)
                SymbolNameList.Add(SymbolControl.Name)
                SymbolVisibleList.Add(True)
            Case "Cutawa"
                Dim CutawayControl As New SymbolFactoryDotNet.CutawayControl
                CutawayControl.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler CutawayControl.MouseUp, AddressOf obje_MouseUp
                AddHandler CutawayControl.MouseDown, AddressOf obje_MouseDown
                AddHandler CutawayControl.MouseMove, AddressOf obje_MouseMove

                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    If My.Computer.FileSystem.FileExists(DataGridView1.Rows(obje_satır).Cells(1).Value) Then
                        Dim oku As StreamReader = CType(AnaSayfa.GetStreamReader(DataGridView1.Rows(obje_satır).Cells(1).Value), StreamReader)

                        Dim table() As String
                        table = Split(oku.ReadLine(), "¶", -1, CompareMethod.Binary)
                        oku.Close()
                        ' A cutaway file needs more than 13 fields. Field 1 holds the band data
                        ' and field 2 the band count, and unlike symbols, the bands are applied
                        ' whatever the animation mode.
                        If table.Length > 13 Then
                            CutawayControl.AnimationMode = table(0)
                            CutawayControl.BandCount = table(2)
                            CutawayControl.BlinkColor = Color.FromArgb(table(3))
                            CutawayControl.BlinkMode = table(4)
                            CutawayControl.BlinkSpeed = table(5)
                            CutawayControl.BorderType = table(6)
                            CutawayControl.EmptyColor = Color.FromArgb(table(7))
                            CutawayControl.FillColor = Color.FromArgb(table(8))
                            CutawayControl.LevelMax = table(9)
                            CutawayControl.LevelMin = table(10)
                            CutawayControl.MultiColorFill = table(11)
                            CutawayControl.WaterSurface = table(12)

                            ' The collection is trimmed or grown to the count in field 2, and each
                            ' band then reads four consecutive items from the field-1 list, as for
                            ' symbols.
                            While Val(table(2)) < CutawayControl.BandsCollection.Count
                                CutawayControl.BandsCollection.Remove(CutawayControl.BandsCollection.Count - 1)
                            End While
                            While Val(table(2)) > CutawayControl.BandsCollection.Count
                                Dim CutawayBands As New SymbolFactoryNetEngine.CutawayBands
                                CutawayControl.BandsCollection.Add(CutawayBands)
                            End While

                            If Val(table(2)) > 0 Then
                                Dim x As Integer
                                text_dizi = Split(table(1), Chr(2), -1, CompareMethod.Binary)
                                For x = 0 To Val(table(2)) - 1
                                    CutawayControl.BandsCollection(x).BandBreakPoint = text_dizi(x * 4)
                                    CutawayControl.BandsCollection(x).BandIntBreakPoint = text_dizi(x * 4 + 1)
                                    CutawayControl.BandsCollection(x).BandStyle = text_dizi(x * 4 + 2)
                                    CutawayControl.BandsCollection(x).BandColor = Color.FromArgb(text_dizi(x * 4 + 3))
                                Next
                            End If
                        End If
                    End If
                End If

                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                CutawayControl.Location = obje_loc
                CutawayControl.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                CutawayControl.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje_add(CutawayControl)
                CutawayControl.BringToFront()
                CutawayControl.TabStop = False
                ToolTip1.SetToolTip(CutawayControl, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not CutawayControl.Parent Is Nothing Then Web_CtrObjList.Add(CutawayControl)


            Case "AlarmV"
                Dim Alarm_obje As New AlarmView.AlarmView
                Alarm_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler Alarm_obje.Acknowlodge, AddressOf Alarm_Ack
                AddHandler Alarm_obje.MouseDown, AddressOf Obje_MouseClick
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                Alarm_obje.Location = obje_loc
                ' The view's ExportLicense follows AnaSayfa.Professional.
                Alarm_obje.ExportLicense = AnaSayfa.Professional
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    ' property_mode is cleared before ayar_getir loads cell 1, and the test that
                    ' follows reads RemoteAckEnb as it stands after that load.
                    Alarm_obje.property_mode = False
                    Alarm_obje.ayar_getir(DataGridView1.Rows(obje_satır).Cells(1).Value)
                    ' When remote acknowledgement is off, the help text and the colours for alarm,
                    ' acknowledged and normal states come from RuntimeScreen. The SQL script is
                    ' assigned through the AlarmView type itself, so it is a shared value used by
                    ' every AlarmView, not only this one.
                    If Alarm_obje.RemoteAckEnb = False Then
                        Alarm_obje.AlarmHelpText = RuntimeScreen.AlarmHelpText
                        Alarm_obje.AlarmFColor = RuntimeScreen.AlarmFColor
                        Alarm_obje.AlarmBColor = RuntimeScreen.AlarmBColor
                        Alarm_obje.AckFColor = RuntimeScreen.AckFColor
                        Alarm_obje.AckBColor = RuntimeScreen.AckBColor
                        Alarm_obje.NormalFColor = RuntimeScreen.NormalFColor
                        Alarm_obje.NormalBColor = RuntimeScreen.NormalBColor
                        AlarmView.AlarmView.SQLConnectionScript = RuntimeScreen.SQL_Connection_Script
                        ' OpMsgForRedundant is subscribed only when redundancy is enabled and the
                        ' RedSpDtRdBt option is chosen in ControlPanel.
                        If ControlPanel.EnbRedCheckBox.Checked = True Then
                            If ControlPanel.RedSpDtRdBt.Checked = True Then AddHandler Alarm_obje.OpMsgForRedundant, AddressOf OpMsgForRedundant
                        End If
                    End If
                End If

                Alarm_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                Alarm_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                If ControlPanel.CheckBox2.Checked = True Then Alarm_obje.onscrkeyboard = True
                obje_add(Alarm_obje)
                ' The remote screen array is indexed with the screen number minus 9, so screen 9
                ' maps to element 0. The web flag is set after obje_add has placed the view.
                If RuntimeScreen.RemoteScreen_Arr(me_remote_screen_no - 9).Tag = "Web" Then Alarm_obje.Web = True
                Alarm_obje.BringToFront()
                Alarm_obje.TabStop = False
                ToolTip1.SetToolTip(Alarm_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "Recipe"
                ' Recipes are gated on AnaSayfa.Basic, and a refusal returns False in the same way
                ' as the other licence checks.
                If AnaSayfa.Basic = False Then
                    Panelim.Visible = True
                    MsgBox("You have not professional license! You can not using Recipe feature.")
                    Return False
                End If
                Dim Recipe_obje As New RecipeView.RecipeView
                Recipe_obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler Recipe_obje.recipe_load, AddressOf recipe_Loading
                AddHandler Recipe_obje.recipe_category, AddressOf recipe_Kategori
                AddHandler Recipe_obje.recipe_recipe_name, AddressOf recipe_Recipe
                AddHandler Recipe_obje.recipe_save, AddressOf recipe_save
                AddHandler Recipe_obje.recipe_delete, AddressOf recipe_delete
                AddHandler Recipe_obje.MouseDown, AddressOf Obje_MouseClick
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                Recipe_obje.Location = obje_loc
                Recipe_obje.ExportLicense = AnaSayfa.Professional
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    ' Both arrays have one slot per Tag_Creator grid row: tag_list receives each
                    ' row's cell 1 and tag_type its cell 2. They are handed to the recipe view
                    ' before its settings are loaded.
                    Dim tag_list(Tag_Creator.DataGridView1.RowCount - 1), tag_type(Tag_Creator.DataGridView1.RowCount - 1) As String
                    For i As Integer = 0 To Tag_Creator.DataGridView1.RowCount - 1
                        tag_list(i) = Tag_Creator.DataGridView1.Rows(i).Cells(1).Value
                        tag_type(i) = Tag_Creator.DataGridView1.Rows(i).Cells(2).Value
                    Next
                    Recipe_obje.tag_list = tag_list
                    Recipe_obje.tag_type = tag_type
                    Recipe_obje.password_level = 10
                    Recipe_obje.property_mode = False
                    ' Rows 0 to 1024 of AnaSayfa.Recete_Array are scanned, stopping at the first
                    ' empty column 0. The row whose column 0 equals this form's Text supplies the
                    ' last category and recipe, which are set before ayar_getir runs.
                    For i As Integer = 0 To 1024
                        If AnaSayfa.Recete_Array(i, 0) = "" Then Exit For
                        If Me.Text = AnaSayfa.Recete_Array(i, 0) Then
                            Recipe_obje.Son_Kategori = AnaSayfa.Recete_Array(i, 1)
                            Recipe_obje.Son_Recete = AnaSayfa.Recete_Array(i, 2)
                            Exit For
                        End If
                    Next i
                    Recipe_obje.ayar_getir(DataGridView1.Rows(obje_satır).Cells(1).Value)
                End If
                Recipe_obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                Recipe_obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                If ControlPanel.CheckBox2.Checked = True Then Recipe_obje.onscrkeyboard = True
                obje_add(Recipe_obje)
                Recipe_obje.BringToFront()
                Recipe_obje.TabStop = False
                ToolTip1.SetToolTip(Recipe_obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "Drawin"
                ' Drawing_yap receives the width from cell 5 first and the height from cell 4
                ' second, and its result becomes the PanelTransparent content.
                Dim obje As New PanelTransparent(Drawing_yap(DataGridView1.Rows(obje_satır).Cells(5).Value, DataGridView1.Rows(obje_satır).Cells(4).Value))
                AddHandler obje.MouseUp, AddressOf obje_MouseUp
                AddHandler obje.MouseDown, AddressOf obje_MouseDown
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje_add(obje)
                obje.BringToFront()
                ' The name is assigned only after obje_add, so obje_add sees this panel before it
                ' has its stored name.
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                ' A cell 9 of "InvisibleButton" also puts the panel in invisibleObje.
                If DataGridView1.Rows(obje_satır).Cells(9).Value = "InvisibleButton" Then invisibleObje.Add(obje)
                ' SizeChanged is attached only after the height and width are set, so the initial
                ' sizing does not call obje_SizeChanged.
                AddHandler obje.SizeChanged, AddressOf obje_SizeChanged
                If Me.Tag = "Web" Then If Not obje.Parent Is Nothing Then Web_CtrObjList.Add(obje)
            Case "HScrol"
                Dim obje As New HScrollBar
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.ValueChanged, AddressOf obje_ValueChanged
                AddHandler obje.Scroll, AddressOf Obje_Scroll
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                ' SmallChange and LargeChange are set before Maximum because the maximum formula
                ' uses LargeChange.
                obje.SmallChange = DataGridView1.Rows(obje_satır).Cells(9).Value
                obje.LargeChange = DataGridView1.Rows(obje_satır).Cells(10).Value
                obje.Minimum = DataGridView1.Rows(obje_satır).Cells(1).Value
                ' A scroll bar can only reach Maximum - LargeChange + 1, so LargeChange - 1 is
                ' added to the stored maximum. With cell 2 at 100 and LargeChange at 10, Maximum
                ' is 109 and the thumb tops out at 100.
                obje.Maximum = Val(DataGridView1.Rows(obje_satır).Cells(2).Value) + obje.LargeChange - 1
                ' A cell 11 of 1 starts the bar at Maximum, which is 109 in that example, not the
                ' stored 100.
                If DataGridView1.Rows(obje_satır).Cells(11).Value = 1 Then obje.Value = obje.Maximum
                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not obje.Parent Is Nothing Then Web_CtrObjList.Add(obje)
            Case "VScrol"
                Dim obje As New VScrollBar
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.ValueChanged, AddressOf obje_ValueChanged
                AddHandler obje.Scroll, AddressOf Obje_Scroll
                AddHandler obje.MouseMove, AddressOf obje_MouseMove
                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value
                obje.SmallChange = DataGridView1.Rows(obje_satır).Cells(9).Value
                obje.LargeChange = DataGridView1.Rows(obje_satır).Cells(10).Value
                obje.Minimum = DataGridView1.Rows(obje_satır).Cells(1).Value
                obje.Maximum = Val(DataGridView1.Rows(obje_satır).Cells(2).Value) + obje.LargeChange - 1
                If DataGridView1.Rows(obje_satır).Cells(11).Value = 1 Then obje.Value = obje.Maximum
                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
                If Me.Tag = "Web" Then If Not obje.Parent Is Nothing Then Web_CtrObjList.Add(obje)
            Case "ToolSt"
                Dim obje As New ToolStrip
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value
                AddHandler obje.MouseDown, AddressOf Obje_MouseClick
                obje.AutoSize = False
                ' Val makes a blank or non-numeric location read as 0 for tool strips instead of
                ' raising an error. AutoSize is switched off first so that the stored size holds.
                obje_loc.X = Val(DataGridView1.Rows(obje_satır).Cells(6).Value)
                obje_loc.Y = Val(DataGridView1.Rows(obje_satır).Cells(7).Value)
                obje.Location = obje_loc
                obje.Dock = DataGridView1.Rows(obje_satır).Cells(1).Value
                obje.RenderMode = DataGridView1.Rows(obje_satır).Cells(2).Value
                ' A stored Transparent back colour becomes Color.Empty, so the strip uses its
                ' default back colour instead.
                If DataGridView1.Item(1, obje_satır).Style.BackColor = Color.Transparent Then
                    obje.BackColor = Color.Empty
                Else
                    obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                End If

                obje.LayoutStyle = DataGridView1.Rows(obje_satır).Cells(3).Value
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value

                obje.BackgroundImageLayout = DataGridView1.Rows(obje_satır).Cells(17).Value
                If DataGridView1.Rows(obje_satır).Cells(14).Value <> "" Then obje.BackgroundImage = System.Drawing.Image.FromFile(DataGridView1.Rows(obje_satır).Cells(14).Value)

                obje_add(obje)
                obje.BringToFront()
                ' Cell 11 lists the item names, each ending in Chr(2). Me.obje is pointed at this
                ' strip before any item is built.
                If DataGridView1.Rows(obje_satır).Cells(11).Value <> "" Then
                    Me.obje = obje
                    conv = DataGridView1.Rows(obje_satır).Cells(11).Value
                    If conv <> "" Then
                        Dim dizi = Split(conv, Chr(2), -1, CompareMethod.Binary)
                        Dim x As Integer
                        For y = 0 To dizi.Length - 2
                            ' The matching TSDatagrid row is found by comparing its cell 0 with
                            ' the item name. When nothing matches, the loop ends with x equal to
                            ' RowCount and that name is skipped.
                            For x = 0 To TSDatagrid.RowCount - 1
                                If dizi(y) = TSDatagrid.Rows(x).Cells(0).Value Then Exit For
                            Next x
                            If x > TSDatagrid.RowCount - 1 Then Continue For
                            ' TS_obje_yap takes its row from TS_obje_satır, so the index must be
                            ' stored before each call.
                            TS_obje_satır = x
                            TS_obje_yap()
                        Next y
                    End If
                End If
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)
            Case "Gauge_"
                Dim obje As New GaugeContainer
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value

                AddHandler obje.MouseUp, AddressOf obje_MouseUp
                AddHandler obje.MouseDown, AddressOf obje_MouseDown
                AddHandler obje.MouseMove, AddressOf obje_MouseMove

                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc

                ' Cell 1 is an XML file that the gauge serializer loads. The back colour and size
                ' set afterwards override whatever the file held.
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    obje.Serializer.Format = Dundas.Gauges.WinControl.SerializationFormat.Xml
                    obje.Serializer.Load(DataGridView1.Rows(obje_satır).Cells(1).Value)
                End If
                obje.BackColor = DataGridView1.Item(1, obje_satır).Style.BackColor
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value

                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)

            Case "Chart_"
                Dim obje As New Dundas.Charting.WinControl.Chart
                obje.Name = DataGridView1.Rows(obje_satır).Cells(0).Value

                AddHandler obje.MouseUp, AddressOf obje_MouseUp
                AddHandler obje.MouseDown, AddressOf obje_MouseDown
                AddHandler obje.MouseDoubleClick, AddressOf Obje_MouseDoubleClick
                AddHandler obje.MouseClick, AddressOf Obje_MouseClick
                AddHandler obje.MouseMove, AddressOf obje_MouseMove

                ' The chart loads its XML from cell 1 first. Location and size come afterwards, so
                ' cells 4 to 7 win over the saved layout.
                If DataGridView1.Rows(obje_satır).Cells(1).Value <> "" Then
                    obje.Serializer.Format = Dundas.Charting.WinControl.SerializationFormat.Xml
                    obje.Serializer.Load(DataGridView1.Rows(obje_satır).Cells(1).Value)
                End If

                obje_loc.X = DataGridView1.Rows(obje_satır).Cells(6).Value
                obje_loc.Y = DataGridView1.Rows(obje_satır).Cells(7).Value
                obje.Location = obje_loc
                obje.Height = DataGridView1.Rows(obje_satır).Cells(4).Value
                obje.Width = DataGridView1.Rows(obje_satır).Cells(5).Value

                Dim minValue_(), maxValue_() As String
                ' Cells 12 and 13 hold per-area Y-axis minimums and maximums as Chr(2) lists with
                ' a final separator, matched to chart areas by index. "0", Chr(2), "nan", Chr(2)
                ' gives area 0 a minimum of 0 and areas 1 and up NaN, meaning automatic scaling.
                minValue_ = Split(DataGridView1.Rows(obje_satır).Cells(12).Value, Chr(2), -1, CompareMethod.Binary)
                maxValue_ = Split(DataGridView1.Rows(obje_satır).Cells(13).Value, Chr(2), -1, CompareMethod.Binary)
                For i As Integer = 0 To obje.ChartAreas.Count - 1
                    ' Chart area i is paired with series i. When that series has date or time X
                    ' values, the area's X cursor steps in milliseconds.
                    If i < obje.Series.Count AndAlso (obje.Series(i).XValueType = ChartValueTypes.DateTime Or obje.Series(i).XValueType = ChartValueTypes.Date Or obje.Series(i).XValueType = ChartValueTypes.Time) Then
                        obje.ChartAreas(i).CursorX.IntervalType = Dundas.Charting.WinControl.DateTimeIntervalType.Milliseconds
                    End If
                    If minValue_.Length - 1 > i Then
                        If minValue_(i).ToLower <> "nan" Then
                            ' Errors are ignored around the numeric assignment. Text that is not a
                            ' number leaves the minimum as loaded from the XML instead of aborting
                            ' the chart.
                            On Error Resume Next
                            obje.ChartAreas(i).AxisY.Minimum = minValue_(i)
                            On Error GoTo errHandler
                        Else
                            obje.ChartAreas(i).AxisY.Minimum = Double.NaN
                        End If
                    Else
                        obje.ChartAreas(i).AxisY.Minimum = Double.NaN
                    End If
                    If maxValue_.Length - 1 > i Then
                        If maxValue_(i).ToLower <> "nan" Then
                            On Error Resume Next
                            obje.ChartAreas(i).AxisY.Maximum = maxValue_(i)
                            On Error GoTo errHandler
                        Else
                            obje.ChartAreas(i).AxisY.Maximum = Double.NaN
                        End If
                    Else
                        obje.ChartAreas(i).AxisY.Maximum = Double.NaN
                    End If
                Next
                obje.Tag = ""

                obje_add(obje)
                obje.BringToFront()
                obje.TabStop = False
                ToolTip1.SetToolTip(obje, DataGridView1.Rows(obje_satır).Cells(18).Value)

                ' Cell 20 is rebuilt from the loaded series, holding each series' ValueMembersY
                ' followed by Chr(2). The remote-table code below reads its first entry.
                DataGridView1.Rows(obje_satır).Cells(20).Value = ""
                For i As Integer = 0 To obje.Series.Count - 1
                    DataGridView1.Rows(obje_satır).Cells(20).Value &= obje.Series(i).ValueMembersY & Chr(2)
                    ' Empty points copy the series' colour, border and marker settings, so gaps in
                    ' the data are drawn in the same style as the series.
                    obje.Series(i).EmptyPointStyle.Color = obje.Series(i).Color
                    obje.Series(i).EmptyPointStyle.BorderWidth = obje.Series(i).BorderWidth
                    obje.Series(i).EmptyPointStyle.BorderColor = obje.Series(i).Color
                    obje.Series(i).EmptyPointStyle.MarkerColor = obje.Series(i).Color
                    obje.Series(i).EmptyPointStyle.MarkerSize = obje.Series(i).MarkerSize
                    obje.Series(i).EmptyPointStyle.MarkerStyle = obje.Series(i).MarkerStyle
                    obje.Series(i).EmptyPointStyle.BorderStyle = obje.Series(i).BorderStyle
                    ' A cell 3 of "0" gives a default Y-value tooltip, formatted to two decimals,
                    ' to every series that has no tooltip of its own.
                    If DataGridView1.Rows(obje_satır).Cells(3).Value = "0" Then
                        If obje.Series(i).ToolTip = "" Then
                            obje.Series(i).ToolTip = "#VALY{#,#.00}"
                        End If
                    End If
                Next i

                Dim RowIndex, text_array() As String
                text_array = Split(DataGridView1.Rows(obje_satır).Cells(2).Value, Chr(2), -1, CompareMethod.Binary)
                ' With a "Remote" source, the cell 2 list is padded to six items and an empty item
                ' 5 becomes "Table1". A False is added to ChartSrvConnErr alongside this chart's
                ' name in ChartSrvConnErrChartName, and the two lists stay parallel.
                If text_array(0) = "Remote" Then
                    If text_array.Length < 6 Then
                        ReDim Preserve text_array(5)
                        text_array(5) = "Table1"
                    End If
                    If text_array(5) = "" Then text_array(5) = "Table1"
                    ChartSrvConnErr.Add(False)
                    ChartSrvConnErrChartName.Add(obje.Name)
                Else
                    ' For a local source, the first Y member from cell 20 is looked up as a tag
                    ' name. When no tag matches, cell 2 is left untouched.
                    text_array = Split(DataGridView1.Rows(obje_satır).Cells(20).Value, Chr(2), -1, CompareMethod.Binary)
                    RowIndex = Array.IndexOf(Tag_Creator.TagTableTagName, text_array(0))
                    If RowIndex > -1 Then
                        ' The tag's cell 4 is split on ",". When it has a second part, the text
                        ' before its "/" becomes item 5 of cell 2: "A,Log1/x" gives "Log1".
                        Dim tag_remote() As String = Split(Tag_Creator.DataGridView1.Rows(RowIndex).Cells(4).Value, ",", -1, CompareMethod.Binary)
                        If tag_remote.Length > 1 Then
                            text_array = Split(tag_remote(1), "/", -1, CompareMethod.Binary)
                            tag_remote(1) = text_array(0)
                            text_array = Split(DataGridView1.Rows(obje_satır).Cells(2).Value, Chr(2), -1, CompareMethod.Binary)
                            ' Cell 2 is padded to at least six items, and longer lists keep their
                            ' extra items. It is then written back joined with Chr(2) and no
                            ' trailing separator.
                            If text_array.Length < 6 Then ReDim Preserve text_array(5)
                            text_array(5) = tag_remote(1)
                            DataGridView1.Rows(obje_satır).Cells(2).Value = ""
                            For i As Integer = 0 To text_array.Length - 1
                                DataGridView1.Rows(obje_satır).Cells(2).Value &= text_array(i)
                                If i < text_array.Length - 1 Then DataGridView1.Rows(obje_satır).Cells(2).Value &= Chr(2)
                            Next
                        Else
                            ' A tag whose cell 4 has no comma gets "Table1" as item 5, rewritten
                            ' into cell 2 in the same way.
                            text_array = Split(DataGridView1.Rows(obje_satır).Cells(2).Value, Chr(2), -1, CompareMethod.Binary)
                            If text_array.Length < 6 Then ReDim Preserve text_array(5)
                            text_array(5) = "Table1"
                            DataGridView1.Rows(obje_satır).Cells(2).Value = ""
                            For i As Integer = 0 To text_array.Length - 1
                                DataGridView1.Rows(obje_satır).Cells(2).Value &= text_array(i)
                                If i < text_array.Length - 1 Then DataGridView1.Rows(obje_satır).Cells(2).Value &= Chr(2)
                            Next
                        End If
                    End If
                End If


            ' An unknown prefix builds nothing. The flag is lowered and False is returned.
            Case Else
                obje_yap_blok = False
                Return False
        End Select
        obje_yap_blok = False
        Return True
' errHandler shows Panelim, displays the runtime error's description, lowers the flag and returns
' False.
errHandler:
        Panelim.Visible = True
        MsgBox(Err.Description)
        obje_yap_blok = False
        Return False
    End Function
#End Region

End Class
