Public Class MainClass
    ' The program fills SmsPhone and SmsBody, runs Load, and reads SmsResult back.
    Public SmsPhone As String
    Public SmsBody As String
    Public SmsResult As Boolean

    Sub Load()

        ' Default sender: each message becomes one line "phone<TAB>text" in SmsOutbox.txt. Replace
        ' this with the call of your SMS gateway.
        System.IO.File.AppendAllText("SmsOutbox.txt", SmsPhone & vbTab & SmsBody & vbNewLine)
        SmsResult = True

    End Sub

End Class
