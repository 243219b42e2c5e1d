''' <summary>
''' Runs a four-phase cycle, one step per Load call while Enable is set: Tag_9 selects the phase,
''' which raises exactly one of Tag_5 to Tag_8 and moves one counter by 5. When that counter crosses
''' its limit, Master_Pos resets all four counters and the phase advances, wrapping from 3 back to
''' 0.
''' </summary>
Public Class MainClass
    Public Tag_1 As UInt16
    Public Tag_2 As UInt16
    Public Tag_3 As UInt16

    Public Tag_4 As UInt16
    Public Tag_9 As UInt16

    Public Tag_5 As Boolean
    Public Tag_6 As Boolean
    Public Tag_7 As Boolean
    Public Tag_8 As Boolean

    Public Enable As Boolean

    Public Sub Load()
        If Enable = False Then
            Exit Sub
        End If

        ' Only one counter moves per call, so phase length follows from the reset values; e.g.
        ' Tag_1 goes from 6 to 721 in 143 calls.
        Select Case Tag_9
            Case 0
                Tag_5 = True
                Tag_6 = False
                Tag_7 = False
                Tag_8 = False


                Tag_1 += 5
                If Tag_1 > 720 Then
                    Master_Pos()
                    Tag_9 += 1
                End If

            Case 1
                Tag_5 = False
                Tag_6 = True
                Tag_7 = False
                Tag_8 = False
                Tag_2 -= 5
                ' From 441, the 88th call gives 1, ending the phase.
                If Tag_2 < 6 Then
                    Master_Pos()
                    Tag_9 += 1
                End If

            Case 2
                Tag_5 = False
                Tag_6 = False
                Tag_7 = True
                Tag_8 = False
                Tag_3 -= 5
                If Tag_3 < 6 Then
                    Master_Pos()
                    Tag_9 += 1
                End If

            Case 3
                Tag_5 = False
                Tag_6 = False
                Tag_7 = False
                Tag_8 = True
                Tag_4 += 5
                If Tag_4 > 441 Then
                    Master_Pos()
                    Tag_9 = 0
                End If

        End Select



    End Sub
    ''' <summary>
    ''' Each counter starts at the end opposite its phase's limit, so each phase runs the full span.
    ''' </summary>
    Private Sub Master_Pos()

        Tag_1 = 6
        Tag_2 = 441
        Tag_3 = 720
        Tag_4 = 6

    End Sub


End Class
