Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The program's forms and their Friend members (Tag_Creator's network routines, ControlPanel's
''' settings), reached by reflection the way the program itself reaches them. Linked into the
''' test projects of the four drivers that Tag_Creator creates.
''' </summary>
Public Module Program005
    Private Const All As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Public Function Form(ByVal name As String) As Object
        Return GetM(Type.GetType("DralaLio.My.MyProject, DralaLio").GetProperty("Forms", All).GetValue(Nothing), name)
    End Function

    Public Function GetM(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType.GetProperty(name, All)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType.GetField(name, All).GetValue(o))
    End Function

    Public Sub SetM(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType.GetField(name, All).SetValue(o, value)
    End Sub

    Public Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType.GetMethod(name, All).Invoke(o, args)
    End Function

    ''' <summary>Opens an empty project: the tag grid gets these rows (network, name, type) and
    ''' the network files go to the returned folder, where Tag_Creator's *NetYap looks for them.</summary>
    Public Function NewProject(ByVal ParamArray rows()() As String) As String
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim dir As String = Path.Combine(Path.GetTempPath, "net" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Plant"))
        CType(GetM(Form("AnaSayfa"), "OpenFileDialog1"), OpenFileDialog).FileName = Path.Combine(dir, "Plant.prj")
        Dim g As DataGridView = Grid()
        g.Rows.Clear()
        For Each r As String() In rows
            g.Rows.Add(r(0), r(1), r(2), "0", "Not Historical", "", "", If(r.Length > 3, r(3), ""))
        Next
        Return Path.Combine(dir, "Plant") & "\"
    End Function

    Public Function Grid() As DataGridView
        Return GetM(Form("Tag_Creator"), "DataGridView1")
    End Function

    ''' <summary>A network file in the layout NodeKaydet writes: D, A (network), B, C, then the tag
    ''' lines given with "|" between fields.</summary>
    Public Sub NetworkFile(ByVal file As String, ByVal net As String, ByVal ParamArray tags() As String)
        Dim s As String = ChrW(182)
        IO.File.WriteAllLines(file, {"D" & s & "0" & s & "0" & s & "0" & s & "0" & s & "1" & s & "1" & s, "A" & s & net, "B" & s & "1", "C" & s & "G1'100"}.Concat(tags.Select(Function(t) "Tag" & s & t.Replace("|", s) & s)))
    End Sub

    ''' <summary>Builds the networks of one tab from the project folder (e.g. RtuNetYap), saves
    ''' them back (RtuNetKaydet), builds them again from what was saved, then connects everything
    ''' as the program's connect does (connection_ac). net is Mpi, Rtu, Profinet or Hostlink.</summary>
    Public Sub BuildAndConnect(ByVal net As String)
        Dim tc As Object = Form("Tag_Creator")
        Dim tab As Integer = {"Mpi", "Rtu", "Profinet", "Hostlink"}.ToList.IndexOf(net)
        Run(tc, net & "NetYap")
        Run(tc, net & "NetKaydet")
        CType(GetM(tc, "SplitContainer" & {5, 6, 8, 9}(tab)), SplitContainer).Panel2.Controls.Clear()
        CType(GetM(tc, "TreeView" & {2, 3, 6, 7}(tab)), TreeView).Nodes.Clear()
        Run(tc, net & "NetYap")
        Run(tc, "tag_say")
        ' Without a dongle AnaSayfa_Load leaves the program with the Basic driver licence.
        SetM(Form("AnaSayfa"), "Basic", True)
        Run(tc, "connection_ac", False)
    End Sub

    Public Sub Disconnect(ByVal net As String)
        Run(Form("Tag_Creator"), net & "Disconnect")
        SetM(Form("Tag_Creator"), "Connected", False)
    End Sub

    ''' <summary>Writes a value into a tag row as the runtime does (cell, then ValueWriteToPlc).</summary>
    Public Sub WriteTag(ByVal row As Integer, ByVal value As String)
        Grid.Rows(row).Cells(3).Value = value
        Run(Form("Tag_Creator"), "ValueWriteToPlc", row)
    End Sub

    Public Function Value(ByVal row As Integer) As String
        Return CStr(Grid.Rows(row).Cells(3).Value)
    End Function

    Public Function Until(ByVal cond As Func(Of Boolean)) As Boolean
        Dim t As Date = Now.AddSeconds(10)
        Do Until cond()
            If Now > t Then Return False
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        Return True
    End Function
End Module
