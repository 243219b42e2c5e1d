' Holds state shared across the program: the selected server, subscription and tree node, and a
' table of servers keyed by integer. It also has helpers that turn values into display text.
' GenerateServerTableKey finds a free key for opcServerTable. DotNetTypeToString and
' QualityIdToString turn a .NET type or a quality into a label.
Imports Fenvovo.ClientAce.OpcDaClient

Module MainModule
    Public selServer As OPCServer
    Public selSubscription As OPCSubscription
    Public selNode As TreeNode
    ''' <summary>
    ''' ContainsKey is called with Integer keys, so entries must be stored under Integer keys for
    ''' lookups to match.
    ''' </summary>
    Public opcServerTable As Hashtable = New Hashtable

    ''' <summary>
    ''' These TYPE_ constants are the display labels returned by DotNetTypeToString.
    ''' </summary>
    Public Const TYPE_NATIVE As String = "Native"
    Public Const TYPE_BOOLEAN As String = "Boolean"
    Public Const TYPE_BOOLEANARRAY As String = "Boolean Array"
    Public Const TYPE_BYTE As String = "Byte"
    Public Const TYPE_BYTEARRAY As String = "Byte Array"
    Public Const TYPE_CHAR As String = "Char"
    Public Const TYPE_CHARARRAY As String = "Char Array"
    Public Const TYPE_WORD As String = "Word"
    Public Const TYPE_WORDARRAY As String = "Word Array"
    Public Const TYPE_SHORT As String = "Short"
    Public Const TYPE_SHORTARRAY As String = "Short Array"
    Public Const TYPE_DWORD As String = "DWord"
    Public Const TYPE_DWORDARRAY As String = "DWord Array"
    Public Const TYPE_LONG As String = "Long"
    Public Const TYPE_LONGARRAY As String = "Long Array"
    Public Const TYPE_FLOAT As String = "Float"
    Public Const TYPE_FLOATARRAY As String = "Float Array"
    Public Const TYPE_DOUBLE As String = "Double"
    Public Const TYPE_DOUBLEARRAY As String = "Double Array"
    Public Const TYPE_STRING As String = "String"
    Public Const TYPE_STRINGARRAY As String = "String Array"

    Sub Main()

    End Sub

    ''' <summary>
    ''' Returns the smallest non-negative integer that is not yet a key. For example, with keys
    ''' {0,1,3} the Count is 3, 0 and 1 are taken, and the result is 2.
    ''' </summary>
    Public Function GenerateServerTableKey() As Integer
        Dim c As Integer
        Dim limit As Integer = opcServerTable.Count

        ' The loop goes up to Count inclusive. Count keys can fill at most Count of these Count+1
        ' values, so a free value is always reached.
        For c = 0 To limit
            If opcServerTable.ContainsKey(c) Then
                ' Do Nothing
            Else
                Exit For
            End If
        Next

        Return c
    End Function

    ''' <summary>
    ''' Matches on the type's full name, so arrays appear as "System.X[]". SByte maps to Char,
    ''' UInt16 to Word, UInt32 to DWord and Int32 to Long. Nothing returns Native.
    ''' </summary>
    Public Function DotNetTypeToString(ByVal dotNetType As Type) As String
        If IsNothing(dotNetType) Then
            Return TYPE_NATIVE
        End If

        Dim typeStr As String = dotNetType.ToString
        Select Case typeStr
            Case "System.Boolean"
                Return TYPE_BOOLEAN
            Case "System.Boolean[]"
                Return TYPE_BOOLEANARRAY
            Case "System.Byte"
                Return TYPE_BYTE
            Case "System.Byte[]"
                Return TYPE_BYTEARRAY
            Case "System.SByte"
                Return TYPE_CHAR
            Case "System.SByte[]"
                Return TYPE_CHARARRAY
            Case "System.UInt16"
                Return TYPE_WORD
            Case "System.UInt16[]"
                Return TYPE_WORDARRAY
            Case "System.Int16"
                Return TYPE_SHORT
            Case "System.Int16[]"
                Return TYPE_SHORTARRAY
            Case "System.UInt32"
                Return TYPE_DWORD
            Case "System.UInt32[]"
                Return TYPE_DWORDARRAY
            Case "System.Int32"
                Return TYPE_LONG
            Case "System.Int32[]"
                Return TYPE_LONGARRAY
            Case "System.Single"
                Return TYPE_FLOAT
            Case "System.Single[]"
                Return TYPE_FLOATARRAY
            Case "System.Double"
                Return TYPE_DOUBLE
            Case "System.Double[]"
                Return TYPE_DOUBLEARRAY
            Case "System.String"
                Return TYPE_STRING
            Case "System.String[]"
                Return TYPE_STRINGARRAY
            ' Any type not listed, such as Int64, falls back to Native and writes a note to the
            ' console.
            Case Else
                Console.WriteLine("Unhandled case encountered in DotNetTypeToString. Using Native type.")
                Return TYPE_NATIVE
        End Select
    End Function

    Public Function QualityIdToString(ByVal qualityID As QualityID) As String
        Return qualityID.Name
    End Function
End Module
