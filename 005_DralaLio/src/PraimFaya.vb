''' <summary>
''' Routes calls to a native dongle library through five _d wrappers, each choosing between this
''' class's 32-bit Declare entry points and the matching Bits64 members by reading AnaSayfa.OsBits
''' on every call. On the 64-bit path the native function hands back a pointer, which
''' PtrToStringAnsi turns into a managed string, so both paths give callers a string. The class
''' holds no state of its own.
''' </summary>
Public Class PraimFaya

    ''' <summary>
    ''' Declare without a charset modifier marshals strings as ANSI, matching the PtrToStringAnsi
    ''' conversion used on the 64-bit path.
    ''' </summary>
    Declare Function OD_LogIn Lib "OkeyDongleLibrary.dll" Alias "OD_LogIn" () As String

    Declare Function OD_Init Lib "OkeyDongleLibrary.dll" Alias "OD_Init" ( _
    ByVal a As String, _
    ByVal b As String) As String

    Declare Function OD_ReadMemory Lib "OkeyDongleLibrary.dll" Alias "OD_ReadMemory" ( _
    ByVal session As String, _
    ByVal adress As String) As String

    Declare Function OD_ReadSerial Lib "OkeyDongleLibrary.dll" Alias "OD_ReadSerial" ( _
    ByVal session As String) As String

    Declare Function OD_OverWriteMemory Lib "OkeyDongleLibrary.dll" Alias "OD_OverWriteMemory" ( _
    ByVal session As String, _
    ByVal adress As String, _
    ByVal data As String) As String
#Region "32-64 bits v 5.0/ 5.1"
    ''' <summary>
    ''' No As clause, so this and the other wrappers return Object holding whichever String the
    ''' chosen path produced.
    ''' </summary>
    Friend Shared Function OD_Init_d(ByVal value As String, ByVal value2 As String)
        If Not AnaSayfa.OsBits Then
            Return OD_Init(value, value2)
        Else
            Dim ptr As IntPtr
            ptr = Bits64.OD_Init(value, value2)
            ' A null pointer from the native call becomes Nothing here rather than an empty
            ' string.
            Return Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr)
        End If

    End Function
    Friend Shared Function OD_Login_d()
        If Not AnaSayfa.OsBits Then
            Return OD_LogIn()
        Else
            Dim ptr As IntPtr
            ptr = Bits64.OD_LogIn()
            Return Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr)
        End If

    End Function

    Friend Shared Function OD_ReadMemory_d(ByVal session As String, ByVal address As String)
        If Not AnaSayfa.OsBits Then
            Return OD_ReadMemory(session, address)
        Else
            Dim ptr As IntPtr
            ptr = Bits64.OD_ReadMemory(session, address)
            Return Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr)
        End If

    End Function
    Friend Shared Function OD_OverWriteMemory_d(ByVal session As String, ByVal address As String, ByVal Value As String)
        If Not AnaSayfa.OsBits Then
            Return OD_OverWriteMemory(session, address, Value)
        Else
            Dim ptr As IntPtr
            ptr = Bits64.OD_OverWriteMemory(session, address, Value)
            Return Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr)
        End If

    End Function

    Friend Shared Function OD_ReadSerial_d(ByVal session As String)
        If Not AnaSayfa.OsBits Then
            Return OD_ReadSerial(session)
        Else
            Dim ptr As IntPtr
            ptr = Bits64.OD_ReadSerial(session)
            Return Runtime.InteropServices.Marshal.PtrToStringAnsi(ptr)
        End If

    End Function
#End Region

End Class
