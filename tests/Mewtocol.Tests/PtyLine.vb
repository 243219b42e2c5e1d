Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' A socat pseudo-terminal pair: whatever is written to one end comes out of the other, like a
''' serial cable. A and B are the two device paths.
''' </summary>
Public Class PtyLine
    Implements IDisposable

    Public ReadOnly A, B As String
    Private ReadOnly socat As Process

    Public Sub New()
        socat = Process.Start(New ProcessStartInfo("socat", "-d -d pty,raw,echo=0 pty,raw,echo=0") With {.UseShellExecute = False, .RedirectStandardError = True})
        Dim ends As New List(Of String)
        Do While ends.Count < 2
            Dim line As String = socat.StandardError.ReadLine()
            If line Is Nothing Then Throw New InvalidOperationException("socat ended")
            Dim i As Integer = line.IndexOf("PTY is ")
            If i >= 0 Then ends.Add(line.Substring(i + 7).Trim())
        Loop
        A = ends(0) : B = ends(1)
    End Sub

    ''' <summary>Runs the form message loop (timers of the drivers) until done() or the time is up.</summary>
    Public Shared Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim t As DateTime = DateTime.Now.AddMilliseconds(ms)
        Do Until done()
            If DateTime.Now > t Then Return False
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not socat.HasExited Then socat.Kill()
        socat.Dispose()
    End Sub
End Class
