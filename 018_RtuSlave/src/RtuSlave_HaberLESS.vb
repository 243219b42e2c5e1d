Imports System.Globalization

Partial Public Class RtuSlave
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shadows the VB Chr with a byte-based version that uses Latin-1 (code page 28591, one
    ''' character for each byte 0-255 on every system). Option
    ''' Strict is off, so a value outside 0 to 255 throws OverflowException at the byte assignment.
    ''' </summary>
    Function Chr(ByVal i As Integer)
        Dim b As Byte() = New Byte(0) {}
        b(0) = i
        Return System.Text.Encoding.GetEncoding(28591).GetString(b, 0, 1)
    End Function

    ''' <summary>
    ''' Inverse of Chr above: encodes with the same code page and returns the byte.
    ''' </summary>
    Function Asc(ByVal c As Char)
        Dim AscByte() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(CStr(c))
        Return AscByte(0)
    End Function

    Private Sub Acılıs()
        ' Gives the port the same code page as Chr and Asc, so characters read from or written to
        ' the line map one-to-one onto the bytes those helpers produce.
        SerialPort1.Encoding = System.Text.Encoding.GetEncoding(28591)
        ' The separators are read once here, so a culture change after this call is not picked up.
        Ayrac = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        AyracTime = CultureInfo.CurrentCulture.DateTimeFormat.TimeSeparator
    End Sub
    Private Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect.Click
        MpiConnect()
    End Sub
    Private Sub DisConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisConnect.Click
        ConOff()
    End Sub
    Private Sub ReStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReStart.Tick
        ' Disabled before reconnecting so this tick fires only once per restart. Another attempt
        ' happens only if the timer is enabled again.
        ReStart.Enabled = False
        MpiConnect()
    End Sub
End Class
