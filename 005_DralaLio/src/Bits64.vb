''' <summary>
''' Declares the entry points of a 64-bit native dongle library loaded from the x64 subfolder:
''' login, init with a user id and key, serial read, and memory read and overwrite. All strings are
''' passed by reference as ANSI, and each call returns a raw IntPtr that callers must interpret.
''' </summary>
Public Class Bits64

    Public Declare Ansi Function OD_LogIn Lib "x64\OkeyDongleLibrary.dll" () As IntPtr

    Public Declare Ansi Function OD_Init Lib "x64\OkeyDongleLibrary.dll" (ByRef Hasp_UserId As String, ByRef Hasp_Key As String) As IntPtr

    Public Declare Ansi Function OD_ReadMemory Lib "x64\OkeyDongleLibrary.dll" (ByRef session As String, ByRef adress As String) As IntPtr

    Public Declare Ansi Function OD_ReadSerial Lib "x64\OkeyDongleLibrary.dll" (ByRef session As String) As IntPtr

    Public Declare Ansi Function OD_OverWriteMemory Lib "x64\OkeyDongleLibrary.dll" (ByRef session As String, ByRef adress As String, ByRef data As String) As IntPtr

End Class
