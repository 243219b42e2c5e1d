' Holds the main form's shared project state and helper routines, plus a separate class that trims
' the process's memory. ScriptRunTypeSet and ScriptRunTypeGet keep a per-script flag in two
' parallel arrays keyed by the file name without its folder and four-character extension.
' PlcErrorList and IpListYap read state held by Tag_Creator and ControlPanel. The file
' ServerIpConfig.txt in the project folder feeds the server address arrays. GetMySettings and
' MySettingsSave wrap My.Settings, which the closing handler uses to store the session values.
' FlushMemory forces garbage collection and then asks Windows to shrink the working set.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Ionic.Zip
Imports System.Math
Partial Public Class AnaSayfa
    Inherits System.Windows.Forms.Form

    Friend oProcess As New Diagnostics.Process
    Friend ScreenName As String = "Screen Not Open"
    ''' <summary>
    ''' Sized 1025 by 4, so the valid indexes are 0 to 1024 and 0 to 3.
    ''' </summary>
    Friend Recete_Array(1024, 3) As String
    Friend Script_Name_List As String() = {}
    Friend Script_Dll_List As String() = {}
    Friend fast_runtime As String = ""
    ''' <summary>
    ''' Parallel to ScriptRunTypeVal: the same index holds a script name and its flag, and
    ''' ScriptRunTypeSet grows both arrays together.
    ''' </summary>
    Public ScriptRunType As String() = {}
    Public ScriptRunTypeVal As Boolean() = {}
    Friend WaveList As String() = {}
    Friend ActiveXFromFile As New ArrayList()
    Friend ActiveXFromFileStr As New ArrayList()
    Friend DerlemeZaman As Date = "2024-12-17 00:00:00"
    Friend Versiyon As String = "5.6.2"
    Friend ChartTagName As New ArrayList()
    Friend ChartSeriName As New ArrayList()
    Friend UserObjectTreeNode As New ArrayList()
    Friend PlcNameListArr As New ArrayList()
    Friend PlcInfoListArr As New ArrayList()
    Dim BlockAppSettings As Boolean = False


    Friend Sub ReleaseComObject(ByVal o As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
        Catch ex As Exception
        Finally
            o = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the stored flag for a script path and returns False for any name never registered.
    ''' </summary>
    Function ScriptRunTypeGet(ByVal ScrName As String)
        Dim index As Integer
        Dim SplitCnt = Split(ScrName, "\")
        Dim ScriptName As String
        ' A path with a folder, such as "C:\p\Motor.vbs", is reduced to "Motor". A bare name with
        ' no backslash is used as given, with no extension removed.
        If SplitCnt.Length > 1 Then
            ScriptName = SplitCnt(SplitCnt.Length - 1)
            ScriptName = Mid(ScriptName, 1, ScriptName.Length - 4)
        Else
            ScriptName = SplitCnt(0)
        End If
        index = Array.IndexOf(ScriptRunType, ScriptName)
        If index > -1 Then
            Return ScriptRunTypeVal(index)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Unlike the getter, this always strips the last four characters, even when the name has no
    ''' folder.
    ''' </summary>
    Public Sub ScriptRunTypeSet(ByVal ScrName As String, ByVal Asenkron As Boolean)
        Dim index As Integer
        Dim SplitCnt = Split(ScrName, "\")
        Dim ScriptName As String
        ScriptName = SplitCnt(SplitCnt.Length - 1)
        ScriptName = Mid(ScriptName, 1, ScriptName.Length - 4)
        index = Array.IndexOf(ScriptRunType, ScriptName)
        ' An existing name only has its flag overwritten, so each name appears at most once. A new
        ' name is appended to both arrays by growing each of them by one slot.
        If index > -1 Then
            ScriptRunTypeVal(index) = Asenkron
        Else
            ReDim Preserve ScriptRunType(ScriptRunType.Length)
            ScriptRunType(ScriptRunType.Length - 1) = ScriptName
            ReDim Preserve ScriptRunTypeVal(ScriptRunTypeVal.Length)
            ScriptRunTypeVal(ScriptRunTypeVal.Length - 1) = Asenkron
        End If
    End Sub
    ''' <summary>
    ''' Turns off WOW64 file-system redirection around the start so that a 32-bit process resolves
    ''' "osk" in the real System32 folder, then turns it back on.
    ''' </summary>
    Friend Sub OskStart()
        On Error Resume Next
        Wow64EnableWow64FsRedirection(False)
        System.Diagnostics.Process.Start("osk")
        Wow64EnableWow64FsRedirection(True)
    End Sub
    ''' <summary>
    ''' Returns an array whose element 0 describes the redundancy state. It is followed by one entry
    ''' per item of each control's PlcErrorList_, visiting the panels in the order 5, 1, 6, 8, 9,
    ''' 10.
    ''' </summary>
    Friend Function PlcErrorList()
        On Error Resume Next
        Dim i As Integer
        Dim FrmList(0) As String
        ' "Communication From Redundant" appears only when redundancy is enabled and
        ' CommFromRedundant is False; every other case yields "My Master Communication".
        If ControlPanel.EnbRedCheckBox.Checked = True Then
            If ControlPanel.CommFromRedundant = False Then
                FrmList(FrmList.Length - 1) = "Communication From Redundant"
            Else
                FrmList(FrmList.Length - 1) = "My Master Communication"
            End If
        Else
            FrmList(FrmList.Length - 1) = "My Master Communication"
        End If
        For Each frmTmp In Tag_Creator.SplitContainer5.Panel2.Controls
            Dim errlist As String() = frmTmp.PlcErrorList_
            For i = 0 To errlist.Length - 1
                ' Each error slot adds exactly one entry. A slot holding Nothing becomes "No
                ' Error", so the result length is 1 plus the total of all slot counts.
                ReDim Preserve FrmList(FrmList.Length)
                If Not errlist(i) Is Nothing Then
                    FrmList(FrmList.Length - 1) = frmTmp.Name
                Else
                    FrmList(FrmList.Length - 1) = "No Error"
                End If
            Next
        Next
        For Each frmTmp In Tag_Creator.SplitContainer1.Panel2.Controls
            Dim errlist As String() = frmTmp.PlcErrorList_
            For i = 0 To errlist.Length - 1
                ReDim Preserve FrmList(FrmList.Length)
                If Not errlist(i) Is Nothing Then
                    FrmList(FrmList.Length - 1) = frmTmp.Name & "-" & errlist(i)
                Else
                    FrmList(FrmList.Length - 1) = "No Error"
                End If
            Next
        Next
        For Each frmTmp In Tag_Creator.SplitContainer6.Panel2.Controls
            Dim errlist As String() = frmTmp.PlcErrorList_
            For i = 0 To errlist.Length - 1
                ReDim Preserve FrmList(FrmList.Length)
                If Not errlist(i) Is Nothing Then
                    FrmList(FrmList.Length - 1) = frmTmp.Name & "-" & errlist(i)
                Else
                    FrmList(FrmList.Length - 1) = "No Error"
                End If
            Next
        Next
        For Each frmTmp In Tag_Creator.SplitContainer8.Panel2.Controls
            Dim errlist As String() = frmTmp.PlcErrorList_
            For i = 0 To errlist.Length - 1
                ReDim Preserve FrmList(FrmList.Length)
                If Not errlist(i) Is Nothing Then
                    FrmList(FrmList.Length - 1) = frmTmp.Name
                Else
                    FrmList(FrmList.Length - 1) = "No Error"
                End If
            Next
        Next
        For Each frmTmp In Tag_Creator.SplitContainer9.Panel2.Controls
            Dim errlist As String() = frmTmp.PlcErrorList_
            For i = 0 To errlist.Length - 1
                ReDim Preserve FrmList(FrmList.Length)
                If Not errlist(i) Is Nothing Then
                    FrmList(FrmList.Length - 1) = frmTmp.Name & "-" & errlist(i)
                Else
                    FrmList(FrmList.Length - 1) = "No Error"
                End If
            Next
        Next
        For Each frmTmp In Tag_Creator.SplitContainer10.Panel2.Controls
            Dim errlist As String() = frmTmp.PlcErrorList_
            For i = 0 To errlist.Length - 1
                ReDim Preserve FrmList(FrmList.Length)
                If Not errlist(i) Is Nothing Then
                    FrmList(FrmList.Length - 1) = frmTmp.Name & "-" & errlist(i)
                Else
                    FrmList(FrmList.Length - 1) = "No Error"
                End If
            Next
        Next
        Return FrmList
    End Function
    ''' <summary>
    ''' Math.Round rounds halves to even by default, so 2.5 with DecPlace 0 gives 2. A DecPlace
    ''' outside 0 to 15 makes Round throw; On Error Resume Next then skips the Return, and the
    ''' result is Nothing.
    ''' </summary>
    Friend Function DecimalSeparatorCalc(ByVal x As Single, ByVal DecPlace As Integer)
        On Error Resume Next
        Return (Round(CDbl(x), DecPlace))
    End Function
    Sub New()
        InitializeComponent()
    End Sub
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Teaching.Show()

    End Sub
    Public Sub IpListYap()

        ' Both arrays are reset first so that repeated calls do not stack old entries.
        Tag_Creator.ServerIpArray = {}
        Tag_Creator.ServerIp2Array = {}
        Dim filePath = project_folder + "\ServerIpConfig.txt"
        If My.Computer.FileSystem.FileExists(filePath) Then
            Dim oReader As System.IO.StreamReader
            oReader = My.Computer.FileSystem.OpenTextFileReader(filePath)
            Do While oReader.Peek() >= 0
                ' A line such as "x=A/B" appends A to ServerIpArray and B to ServerIp2Array at the
                ' same index. Lines lacking "=" or "/" are skipped, and text after a second "=" or
                ' "/" is ignored.
                Dim line As String() = Split(oReader.ReadLine.ToString, "=")
                If line.Length > 1 Then
                    line = Split(line(1), "/")
                    If line.Length > 1 Then
                        ReDim Preserve Tag_Creator.ServerIpArray(Tag_Creator.ServerIpArray.Length)
                        ReDim Preserve Tag_Creator.ServerIp2Array(Tag_Creator.ServerIp2Array.Length)
                        Tag_Creator.ServerIpArray(Tag_Creator.ServerIpArray.Length - 1) = line(0)
                        Tag_Creator.ServerIp2Array(Tag_Creator.ServerIp2Array.Length - 1) = line(1)
                    End If
                End If
            Loop
            oReader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads one of the program's user settings (My.Settings) by name, e.g. "Ayarlar" or "TagCount".
    ''' </summary>
    Friend Function GetMySettings(ByVal name As String) As String
        Return My.Settings(name)
    End Function

    ''' <summary>
    ''' Saves at once, so every call persists all settings, not just the one named.
    ''' </summary>
    Friend Sub MySettingsSave(ByVal name As String, ByVal value As String)
        My.Settings(name) = value
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Closing asks to save the project through new_ (Cancel keeps the program open), then writes the
    ''' "Ayarlar" string: s0 last project, s2 last mode was runtime, s3 help language, s4 script zoom,
    ''' s8 last dongle serial sent, s9 version; the other fields keep their value.
    ''' </summary>
    Private Sub AnaSayfa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Read before new_ runs, so the saved path is the project that was open when closing
        ' began.
        Dim proje As String = OpenFileDialog1.FileName
        If new_() = False Then
            e.Cancel = True
            Exit Sub
        End If
        Try
            Dim s() As String = Split(GetMySettings("Ayarlar"), "¶")
            ' Stored strings with fewer than ten fields are padded, so indexes 8 and 9 can be
            ' written without error.
            If s.Length < 10 Then ReDim Preserve s(9)
            s(0) = proje
            s(2) = last_mode_runtime.ToString
            s(3) = HelpLanguages
            s(4) = ScriptZooom
            s(8) = LastSendedSerialNo
            s(9) = Versiyon
            ' Any exception in reading or saving is swallowed, so closing still proceeds if the
            ' settings cannot be written.
            MySettingsSave("Ayarlar", Join(s, "¶"))
        Catch ex As Exception
        End Try
    End Sub

End Class
'*** Memory Flushing Class for reducing user Application assigned RAM Space in Task Manager  ****
Public Class MemoryManagement
    ''' <summary>
    ''' Declares the kernel32 call that sets the minimum and maximum working set of a process.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Private Shared Function SetProcessWorkingSetSize(ByVal process As IntPtr, _
           ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer
    End Function

    Public Shared Sub FlushMemory()
        On Error Resume Next
        ' The second collection reclaims objects whose finalizers ran during
        ' WaitForPendingFinalizers.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            ' Passing -1 for both sizes asks Windows to trim the process's working set. It is only
            ' attempted on NT-family platforms.
            SetProcessWorkingSetSize(System.Diagnostics.Process.GetCurrentProcess().Handle, -1, -1)
        End If
    End Sub

End Class
