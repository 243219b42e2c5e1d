''' <summary>
''' Each Load call toggles Tag_8, increments Tag_1 and Tag_3 (resetting both past 100), and keeps
''' Tag_2 one above Tag_1.
''' </summary>
Public Class MainClass
	Public Tag_1 As Integer
	Public Tag_2 As Integer
	Public Tag_3 As Single
	Public Tag_8 As Boolean
	
	Sub Load()
		If False = Tag_8 Then
			Tag_8 = True
		Else
			Tag_8 = False
		End If
		
		' Reset happens before incrementing, so after each call Tag_1 cycles 1 through 101, then 1
		' again.
		If Tag_1 > 100 Then
			Tag_1 = 0
			Tag_3 = 0
		End If
		
		Tag_1 = Tag_1 + 1
		Tag_2 = Tag_1 + 1
		Tag_3 = Tag_3 + 1.2
	End Sub
End Class
