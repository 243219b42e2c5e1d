' Converts a version given as three string parts (major, minor, patch) into one integer from 1 to
' 157, or -1 when a part is not numeric or the major or minor part falls outside the handled set.
' The major part picks a block, the minor part picks a sub-block inside it, and the patch part
' picks the final value. Values never decrease from one branch to the next in the order they are
' written, so a later branch gives a result at least as large. No field is read or written, so
' calls are independent of each other.
Partial Public Class AnaSayfa
  Inherits Form

  ''' <summary>
  ''' str_sp must hold at least three elements, because indexes 0, 1 and 2 are read directly and a
  ''' shorter array raises IndexOutOfRangeException. The result is an Integer boxed in Object, so
  ''' callers must convert it. Examples: {"2","1","3"} gives 28, {"4","7","0"} gives 115,
  ''' {"6","0","0"} gives -1.
  ''' </summary>
  Public Function GetVer(ByVal str_sp() As String) As Object
    Dim major, minor, patch As String
    ' If any part fails IsNumeric, -1 is returned before any branch is tried, and a Nothing
    ' element also fails this test. Passing only means the text parses as a number, not that it
    ' matches one of the literal cases below.
    If IsNumeric(str_sp(0)) = False Then
      Return -1
    End If
    If IsNumeric(str_sp(1)) = False Then
      Return -1
    End If
    If IsNumeric(str_sp(2)) = False Then
      Return -1
    End If

    ' Matching below uses plain string equality, not numeric comparison. A part such as "01"
    ' passes IsNumeric yet does not equal "1", so it falls into the Else arm of its level.
    major = str_sp(0)
    If major = "1" Then
      minor = str_sp(1)
      ' Under major 1, the minor 1 list starts at patch "1": patches 1 to 6 give 1 to 6, and every
      ' other patch, "0" included, gives 7.
      If minor = "1" Then
        patch = str_sp(2)
        If patch = "1" Then
          Return 1
        ElseIf patch = "2" Then
          Return 2
        ElseIf patch = "3" Then
          Return 3
        ElseIf patch = "4" Then
          Return 4
        ElseIf patch = "5" Then
          Return 5
        ElseIf patch = "6" Then
          Return 6
        Else
          Return 7
        End If
      ElseIf minor = "2" Then
        ' Minor 2 of major 1 starts its list at "0": patches 0 to 6 give 8 to 14, and anything
        ' else gives 15.
        patch = str_sp(2)
        If patch = "0" Then
          Return 8
        ElseIf patch = "1" Then
          Return 9
        ElseIf patch = "2" Then
          Return 10
        ElseIf patch = "3" Then
          Return 11
        ElseIf patch = "4" Then
          Return 12
        ElseIf patch = "5" Then
          Return 13
        ElseIf patch = "6" Then
          Return 14
        Else
          Return 15
        End If
      Else
        ' Any other minor under major 1 returns 16 without reading the patch part.
        Return 16
      End If
    ElseIf major = "2" Then
      ' Major 2 has five blocks of eight values each (minor 0 to 4, covering 17 to 56). In each
      ' block, patches 0 to 6 map in order and any other patch takes the block's last value, e.g.
      ' 2.3.9 gives 48.
      minor = str_sp(1)

      If minor = "0" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 17
        ElseIf patch = "1" Then
          Return 18
        ElseIf patch = "2" Then
          Return 19
        ElseIf patch = "3" Then
          Return 20
        ElseIf patch = "4" Then
          Return 21
        ElseIf patch = "5" Then
          Return 22
        ElseIf patch = "6" Then
          Return 23
        Else
          Return 24
        End If
      ElseIf minor = "1" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 25
        ElseIf patch = "1" Then
          Return 26
        ElseIf patch = "2" Then
          Return 27
        ElseIf patch = "3" Then
          Return 28
        ElseIf patch = "4" Then
          Return 29
        ElseIf patch = "5" Then
          Return 30
        ElseIf patch = "6" Then
          Return 31
        Else
          Return 32
        End If
      ElseIf minor = "2" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 33
        ElseIf patch = "1" Then
          Return 34
        ElseIf patch = "2" Then
          Return 35
        ElseIf patch = "3" Then
          Return 36
        ElseIf patch = "4" Then
          Return 37
        ElseIf patch = "5" Then
          Return 38
        ElseIf patch = "6" Then
          Return 39
        Else
          Return 40
        End If
      ElseIf minor = "3" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 41
        ElseIf patch = "1" Then
          Return 42
        ElseIf patch = "2" Then
          Return 43
        ElseIf patch = "3" Then
          Return 44
        ElseIf patch = "4" Then
          Return 45
        ElseIf patch = "5" Then
          Return 46
        ElseIf patch = "6" Then
          Return 47
        Else
          Return 48
        End If
      ElseIf minor = "4" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 49
        ElseIf patch = "1" Then
          Return 50
        ElseIf patch = "2" Then
          Return 51
        ElseIf patch = "3" Then
          Return 52
        ElseIf patch = "4" Then
          Return 53
        ElseIf patch = "5" Then
          Return 54
        ElseIf patch = "6" Then
          Return 55
        Else
          Return 56
        End If
      Else
        ' Every minor of major 2 other than 0 to 4 lands here, so 2.7.x and 2.9.x share 57 to 59,
        ' and patches 2 and above all give 59.
        patch = str_sp(2)
        If patch = "0" Then
          Return 57
        ElseIf patch = "1" Then
          Return 58
        ElseIf patch = "2" Then
          Return 59
        Else
          Return 59
        End If

      End If

    ElseIf major = "3" Then
      ' Major 3 uses the eight-value pattern for minors 0, 1 and 3. Minor 2 stops its list at
      ' patch 3: 3.2.3 gives 79, and 3.2.4 and beyond give 80.
      minor = str_sp(1)
      If minor = "0" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 60
        ElseIf patch = "1" Then
          Return 61
        ElseIf patch = "2" Then
          Return 62
        ElseIf patch = "3" Then
          Return 63
        ElseIf patch = "4" Then
          Return 64
        ElseIf patch = "5" Then
          Return 65
        ElseIf patch = "6" Then
          Return 66
        Else
          Return 67
        End If
      ElseIf minor = "1" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 68
        ElseIf patch = "1" Then
          Return 69
        ElseIf patch = "2" Then
          Return 70
        ElseIf patch = "3" Then
          Return 71
        ElseIf patch = "4" Then
          Return 72
        ElseIf patch = "5" Then
          Return 73
        ElseIf patch = "6" Then
          Return 74
        Else
          Return 75
        End If
      ElseIf minor = "2" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 76
        ElseIf patch = "1" Then
          Return 77
        ElseIf patch = "2" Then
          Return 78
        ElseIf patch = "3" Then
          Return 79
        Else
          Return 80
        End If
      ElseIf minor = "3" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 81
        ElseIf patch = "1" Then
          Return 82
        ElseIf patch = "2" Then
          Return 83
        ElseIf patch = "3" Then
          Return 84
        ElseIf patch = "4" Then
          Return 85
        ElseIf patch = "5" Then
          Return 86
        ElseIf patch = "6" Then
          Return 87
        Else
          Return 88
        End If
      Else
        ' Remaining minors of major 3 give 89 for patch "0" and 90 for any other patch.
        patch = str_sp(2)
        If patch = "0" Then
          Return 89
        ElseIf patch = "1" Then
          Return 90
        Else
          Return 90
        End If
      End If
    ElseIf major = "4" Then
      ' Major 4 covers minors 0 to 2 with eight values each (91 to 114), and any other minor
      ' returns 115 regardless of patch.
      minor = str_sp(1)
      If minor = "0" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 91
        ElseIf patch = "1" Then
          Return 92
        ElseIf patch = "2" Then
          Return 93
        ElseIf patch = "3" Then
          Return 94
        ElseIf patch = "4" Then
          Return 95
        ElseIf patch = "5" Then
          Return 96
        ElseIf patch = "6" Then
          Return 97
        Else
          Return 98
        End If
      ElseIf minor = "1" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 99
        ElseIf patch = "1" Then
          Return 100
        ElseIf patch = "2" Then
          Return 101
        ElseIf patch = "3" Then
          Return 102
        ElseIf patch = "4" Then
          Return 103
        ElseIf patch = "5" Then
          Return 104
        ElseIf patch = "6" Then
          Return 105
        Else
          Return 106
        End If
      ElseIf minor = "2" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 107
        ElseIf patch = "1" Then
          Return 108
        ElseIf patch = "2" Then
          Return 109
        ElseIf patch = "3" Then
          Return 110
        ElseIf patch = "4" Then
          Return 111
        ElseIf patch = "5" Then
          Return 112
        ElseIf patch = "6" Then
          Return 113
        Else
          Return 114
        End If

      Else
        Return 115

      End If

    ElseIf major = "5" Then
      ' Major 5 spans minors 0 to 6 and ends at 157. Inside minors 2, 4, 5 and 6 several patches
      ' share one value, so there the result does not tell every patch apart.
      minor = str_sp(1)
      If minor = "0" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 116
        ElseIf patch = "1" Then
          Return 117
        ElseIf patch = "2" Then
          Return 118
        ElseIf patch = "3" Then
          Return 119
        ElseIf patch = "4" Then
          Return 120
        ElseIf patch = "5" Then
          Return 121
        ElseIf patch = "6" Then
          Return 122
        Else
          Return 123
        End If
      ElseIf minor = "1" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 124
        ElseIf patch = "1" Then
          Return 125
        ElseIf patch = "2" Then
          Return 126
        ElseIf patch = "3" Then
          Return 127
        ElseIf patch = "4" Then
          Return 128
        ElseIf patch = "5" Then
          Return 129
        ElseIf patch = "6" Then
          Return 130
        Else
          Return 131
        End If
      ElseIf minor = "2" Then
        patch = str_sp(2)
        If patch = "0" Then
          ' Patches 0 and 1 of 5.2 both give 132, so this block runs 132 to 138.
          Return 132
        ElseIf patch = "1" Then
          Return 132
        ElseIf patch = "2" Then
          Return 133
        ElseIf patch = "3" Then
          Return 134
        ElseIf patch = "4" Then
          Return 135
        ElseIf patch = "5" Then
          Return 136
        ElseIf patch = "6" Then
          Return 137
        Else
          Return 138
        End If
      ElseIf minor = "3" Then
        patch = str_sp(2)
        If patch = "0" Then
          Return 139
        ElseIf patch = "1" Then
          Return 140
        ElseIf patch = "2" Then
          Return 141
        ElseIf patch = "3" Then
          Return 142
        ElseIf patch = "4" Then
          Return 143
        ElseIf patch = "5" Then
          Return 144
        ElseIf patch = "6" Then
          Return 145
        Else
          Return 146
        End If
      ElseIf minor = "4" Then
        patch = str_sp(2)
        If patch = "0" Then
          ' Patches 0, 1 and 2 of 5.4 all give 147, patch 3 gives 148, and anything past 6 gives
          ' 152.
          Return 147
        ElseIf patch = "1" Then
          Return 147
        ElseIf patch = "2" Then
          Return 147
        ElseIf patch = "3" Then
          Return 148
        ElseIf patch = "4" Then
          Return 149
        ElseIf patch = "5" Then
          Return 150
        ElseIf patch = "6" Then
          Return 151
        Else
          Return 152
        End If

      ElseIf minor = "5" Then
        patch = str_sp(2)
        If patch = "0" Then
          ' In 5.5, patches 2 through 5 all give 155, and patch 6 or any other patch gives 156.
          Return 153
        ElseIf patch = "1" Then
          Return 154
        ElseIf patch = "2" Then
          Return 155
        ElseIf patch = "3" Then
          Return 155
        ElseIf patch = "4" Then
          Return 155
        ElseIf patch = "5" Then
          Return 155
        ElseIf patch = "6" Then
          Return 156
        Else
          Return 156
        End If

      ElseIf minor = "6" Then
      ' Minor 6 under major 5 returns 157 for every patch, the highest value the function
      ' produces.
      patch = str_sp(2)
      If patch = "0" Then
        Return 157
      ElseIf patch = "1" Then
        Return 157
      ElseIf patch = "2" Then
        Return 157
      Else
          Return 157
        End If
      Else
        ' Any other minor under major 5, such as "7", yields -1, the same value as a failed
        ' numeric check.
        Return -1
      End If

    Else
      ' Majors other than "1" to "5", such as "0" or "6", also yield -1.
      Return -1
     End If


  End Function


End Class
