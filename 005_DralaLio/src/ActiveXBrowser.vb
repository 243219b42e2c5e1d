' Lists ActiveX controls registered on the machine and .NET components imported from files, lets
' the user find one by typing a name prefix, and passes the chosen row's three cells to
' MyParentForm as AxProgId, AxPath and AxTypeName. The first tab is filled from the CLSID registry
' keys plus imported ActiveX records, and the second tab only from imported .NET records. Both
' tabs share two parallel lists on AnaSayfa: ActiveXFromFile holds names, and ActiveXFromFileStr
' holds matching "&"-joined records ending in a kind tag. An index found in one list is used to
' address the other, so both must grow together. Importing a file runs AxImp.exe for ActiveX, or
' loads the assembly directly for .NET, then adds a grid row and a stored record.
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports Microsoft.Win32
Public Class ActiveXBrowser
    ''' <summary>
    ''' Narrows i to a Byte with CType, so values outside 0 to 255 throw an OverflowException. It
    ''' then decodes that one byte with Encoding.Default, the system ANSI code page. For example,
    ''' Chr(34) yields the double quote that BrowseActiveX uses. With no As clause, the return type
    ''' is Object.
    ''' </summary>
    Public Function Chr(ByVal i As Integer)
        Dim b0(0) As Byte
        b0(0) = CType(i, Byte)
        Return System.Text.Encoding.Default.GetString(b0, 0, 1)
    End Function
    ''' <summary>
    ''' Encodes c with Encoding.Default and returns only the first byte, so a character that takes
    ''' several bytes reports just its lead byte.
    ''' </summary>
    Public Function Asc(ByVal c As Char)
        Dim b0 As Byte()
        b0 = System.Text.Encoding.Default.GetBytes((c))
        Return b0(0)
    End Function
    ''' <summary>
    ''' The caller must set this before the dialog runs, because OK and both import paths write
    ''' their results into it.
    ''' </summary>
    Friend MyParentForm As Screen
   
    ''' <summary>
    ''' Copies cells 0, 1 and 2 of the current row on the active tab into AxProgId, AxPath and
    ''' AxTypeName, in that order.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If TabControl1.SelectedIndex = 0 Then
            MyParentForm.AxProgId = DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(0).Value
            MyParentForm.AxPath = DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(1).Value
            MyParentForm.AxTypeName = DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(2).Value
        Else
            ' With no current cell on the second tab, the dialog stays open and nothing is
            ' written.
            If DataGridView2.CurrentCell Is Nothing Then Exit Sub
            MyParentForm.AxProgId = DataGridView2.Rows(DataGridView2.CurrentCell.RowIndex).Cells(0).Value
            MyParentForm.AxPath = DataGridView2.Rows(DataGridView2.CurrentCell.RowIndex).Cells(1).Value
            MyParentForm.AxTypeName = DataGridView2.Rows(DataGridView2.CurrentCell.RowIndex).Cells(2).Value
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Errors are ignored here. Grids are filled only while empty, so a reused dialog keeps its
    ''' earlier rows until Button1 rebuilds them.
    ''' </summary>
    Private Sub ActiveXBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        TextBox1.Select()
        If DataGridView1.RowCount = 0 Then
            UpdateList()
        End If
        If DataGridView2.RowCount = 0 Then
            UpdateList_Net()
        End If
    End Sub

    ''' <summary>
    ''' Runs a case-insensitive prefix search and selects the first row, in grid order, whose first
    ''' cell starts with the typed text. An empty box matches row 0, because every string starts
    ''' with "".
    ''' </summary>
    Private Sub TextBox1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
        On Error Resume Next
        Dim i As Int32
        If TabControl1.SelectedIndex = 0 Then
            For i = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(i).Cells(0).Value.ToString.ToUpper.StartsWith(TextBox1.Text.ToUpper) Then
                    DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(0)
                    Exit Sub
                End If
            Next
        Else
            For i = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(i).Cells(0).Value.ToString.ToUpper.StartsWith(TextBox1.Text.ToUpper) Then
                    DataGridView2.CurrentCell = DataGridView2.Rows(i).Cells(0)
                    Exit Sub
                End If
            Next
        End If
        
    End Sub

    ''' <summary>
    ''' Puts the clicked row's first cell into the search box.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        On Error Resume Next
        TextBox1.Text = DataGridView1.Rows(DataGridView1.CurrentCell.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Clears and rebuilds only the grid of the active tab.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        If TabControl1.SelectedIndex = 0 Then
            DataGridView1.Rows.Clear()
            UpdateList()
        Else
            DataGridView2.Rows.Clear()
            UpdateList_Net()
        End If

    End Sub

    ''' <summary>
    ''' Scans HKCR\CLSID and keeps a class only when all three hold: its default value is non-empty,
    ''' InprocServer32 has a non-empty default, and a Control subkey exists. Each row holds the
    ''' class's default name, the server path and the ProgID, with the ProgID left "" when missing.
    ''' The third column stays hidden.
    ''' </summary>
    Private Sub UpdateList()
        DataGridView1.Columns(2).Visible = False
        Dim Reg As RegistryKey
        Dim Key As String
        Dim SubKeys() As String
        Dim i As Int32
        Dim TypeName As String
        Dim SubReg As RegistryKey
        Dim SubPath As RegistryKey
        Dim PathName As String
        Dim ControlType As RegistryKey

        Reg = Registry.ClassesRoot.OpenSubKey("CLSID")
        SubKeys = Reg.GetSubKeyNames()

        For i = 0 To SubKeys.Length - 1
            Key = SubKeys(i)
            SubReg = Reg.OpenSubKey(Key)
            ' GetValue("") reads the key's unnamed default value.
            TypeName = SubReg.GetValue("")
            If TypeName IsNot Nothing Then
                If TypeName <> "" Then
                    SubPath = SubReg.OpenSubKey("InprocServer32")
                    If SubPath IsNot Nothing Then
                        ControlType = SubReg.OpenSubKey("Control")
                        If ControlType IsNot Nothing Then
                            ControlType.Close()
                            PathName = SubPath.GetValue("")
                            If PathName <> "" Then
                                Dim ProgramId As String = ""
                                ' A missing ProgID subkey leaves ksub as Nothing, so GetValue
                                ' throws; the empty Catch keeps ProgramId as "".
                                Try
                                    Dim ksub As RegistryKey
                                    ksub = SubReg.OpenSubKey("ProgID")
                                    ProgramId = ksub.GetValue("")
                                    ksub.Close()
                                Catch ex As Exception

                                End Try
                                DataGridView1.Rows.Add(TypeName, PathName, ProgramId)
                            End If
                        End If
                        SubPath.Close()
                    End If
                End If
            End If
            SubReg.Close()
        Next
        Reg.Close()
        DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' Selecting Rows(0) needs at least one qualifying registry entry.
        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)

        ' Appended after the sort, so imported ActiveX rows sit unsorted at the end. A record
        ' "Foo&foo.ocx&AxFooLib.Foo&ActiveX" splits into four parts; part 3 picks this grid and
        ' parts 0 to 2 fill the row.
        Dim st As String()
        For i = 0 To AnaSayfa.ActiveXFromFile.Count - 1
            st = Split(AnaSayfa.ActiveXFromFileStr(i), "&")
            If st(3) = "ActiveX" Then
                DataGridView1.Rows.Add(st(0), st(1), st(2))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The .NET grid holds only stored records tagged ".Net". Nothing is read from the registry.
    ''' </summary>
    Private Sub UpdateList_Net()

        Dim i As Int32
        For i = 0 To AnaSayfa.ActiveXFromFile.Count - 1
            Dim st As String()
            st = Split(AnaSayfa.ActiveXFromFileStr(i), "&")
            If st(3) = ".Net" Then
                DataGridView2.Rows.Add(st(0), st(1), st(2))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The active tab decides which import path runs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TabControl1.SelectedIndex = 0 Then
            BrowseActiveX()
        Else
            BrowseNet()
        End If
    End Sub

    Private Sub BrowseActiveX()
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.Filter = "ActiveX files (*.dll;*.ocx;*.exe)|*.dll;*.ocx;*.exe"

        If OpenFileDialog.ShowDialog() = DialogResult.OK Then

            Try

                Dim importAx, importAxSeperated() As String
                ' Takes the last path segment and keeps the text before its first dot. For
                ' example, "C:\ctl\My.Grid.ocx" gives "My", so the wrapper becomes
                ' project_folder\AxMyLib.dll.
                importAxSeperated = Split(OpenFileDialog.FileName, "\")
                Dim importedDLL = importAxSeperated(importAxSeperated.Length - 1)
                Dim importedSplit() As String
                importedSplit = Split(importedDLL, ".")
                Dim dllName As String
                dllName = AnaSayfa.project_folder & "\" & "Ax" & importedSplit(0) & "Lib.dll"
                ' Each path is wrapped in Chr(34) quotes so spaces survive the command line.
                importAx = Chr(34) & "AxImp.exe" & Chr(34) & " " & Chr(34) & OpenFileDialog.FileName & Chr(34) & " /out:" & Chr(34) & dllName & Chr(34)
                ' Waits up to 10000 ms for AxImp to finish. Success is then judged only by whether
                ' the output file exists.
                Shell(importAx, AppWinStyle.NormalFocus, True, 10000)
                If Not My.Computer.FileSystem.FileExists(dllName) Then
                    MessageBox.Show("Import ActiveX not successful !", "Cannot create ActiveX component.")
                    Exit Sub
                End If
                ' Loads the wrapper and creates its first type, allowing non-public constructors.
                ' Any failure in loading or creating lands in the Catch and is shown to the user.
                Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(dllName)
                Dim myTypes As Object = myAssembly.GetTypes()
                Dim myType As System.Type = myTypes(0)
                Activator.CreateInstance(myType, True)

                ' AxPath keeps the original control file, not the generated wrapper.
                MyParentForm.AxProgId = myType.Name
                MyParentForm.AxPath = OpenFileDialog.FileName
                MyParentForm.AxTypeName = myType.FullName

                ' If a row with the same name already exists, it is only selected and nothing is
                ' recorded. Otherwise the row is appended, selected and stored in both AnaSayfa
                ' lists with the "ActiveX" tag, so UpdateList re-adds it after a refresh.
                Dim i As Int32
                For i = 0 To DataGridView1.RowCount - 1
                    If DataGridView1.Rows(i).Cells(0).Value = MyParentForm.AxProgId Then
                        DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(0)
                        Exit Sub
                    End If
                Next
                DataGridView1.Rows.Add(MyParentForm.AxProgId, MyParentForm.AxPath, MyParentForm.AxTypeName)
                DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0)
                AnaSayfa.ActiveXFromFile.Add(MyParentForm.AxProgId)
                AnaSayfa.ActiveXFromFileStr.Add(MyParentForm.AxProgId & "&" & MyParentForm.AxPath & "&" & MyParentForm.AxTypeName & "&ActiveX")

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub BrowseNet()
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.Filter = ".Net files (*.dll;*.exe)|*.dll;*.exe"

        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            Try

                Dim importedSplit() As String
                importedSplit = Split(OpenFileDialog.FileName, "\")
                Dim importedDLL = importedSplit(importedSplit.Length - 1)
                importedSplit = Split(importedDLL, ".")

                Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(OpenFileDialog.FileName)

                ' Considers only public types. Each class with a non-empty namespace is created
                ' and added to a scratch Form. Types that cannot be created or cannot be added as
                ' controls throw and are skipped. Disposing f also disposes the controls it holds.
                Dim myTypes As Object = myAssembly.GetExportedTypes()

                Dim ar_Types As New ArrayList
                Dim f As New Form

                For Each myType As Type In myTypes
                    If myType.IsClass Then
                        If myType.Namespace <> "" Then
                            Dim c As Object
                            Try
                                c = Activator.CreateInstance(myType, True)
                                f.Controls.Add(c)
                                ar_Types.Add(myType)
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                Next
                f.Dispose()

                ' If no type passed, a message is shown and the grid and lists stay unchanged.
                If ar_Types.Count = 0 Then
                    MessageBox.Show("Import .Net component not successful !", "Cannot create .Net component.")
                    Exit Sub
                End If


                ' For each accepted type, a row with the same full name is updated in place, along
                ' with its record at the same index. Otherwise a new row and record are appended.
                ' GoTo lnk1 skips the append.
                Dim i, j, n As Int32
                For i = 0 To ar_Types.Count - 1

                    For j = 0 To DataGridView2.RowCount - 1
                        If DataGridView2.Rows(j).Cells(0).Value = ar_Types(i).FullName Then

                            DataGridView2.Rows(j).Cells(1).Value = OpenFileDialog.FileName
                            DataGridView2.Rows(j).Cells(2).Value = myAssembly.GetName().Name

                            ' IndexOf returns -1 when the name is absent, and the assignment then
                            ' throws into the outer Catch.
                            n = AnaSayfa.ActiveXFromFile.IndexOf(ar_Types(i).FullName)
                            AnaSayfa.ActiveXFromFileStr(n) = ar_Types(i).FullName & "&" & OpenFileDialog.FileName & "&" & myAssembly.GetName().Name & "&.Net"

                            GoTo lnk1
                        End If
                    Next

                    DataGridView2.Rows.Add(ar_Types(i).FullName, OpenFileDialog.FileName, myAssembly.GetName().Name)

                    AnaSayfa.ActiveXFromFile.Add(ar_Types(i).FullName)
                    AnaSayfa.ActiveXFromFileStr.Add(ar_Types(i).FullName & "&" & OpenFileDialog.FileName & "&" & myAssembly.GetName().Name & "&.Net")

lnk1:
                Next

                ' Reports the grid's last row to MyParentForm. That is the newest append, or, if
                ' every type was only updated, whatever row happens to be last. The dialog stays
                ' open, and OK re-reads the current cell.
                MyParentForm.AxProgId = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0).Value
                MyParentForm.AxPath = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(1).Value
                MyParentForm.AxTypeName = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(2).Value
                DataGridView2.CurrentCell = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

End Class
