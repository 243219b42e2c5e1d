''' <summary>
''' Runs a fixed 43-step sequence, one step per call to Load, with Tag_10 holding the step number
''' between calls. Case 0 loads start heights and tilt. The later steps switch the lights, the x4
''' flags, the up/out flags and the auger on, and then undo them in reverse. Tilt flags and DC
''' current pulses close the cycle, and case 42 wraps the counter to 0.
''' </summary>
Public Class MainClass


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' DECLARATION :
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ' VARIABLES :

    Public Tag_10 As UInt16

    ' Lights
    Public Tag_11 As Boolean   '1 Cathode Prefocus Left 
    Public Tag_12 As Boolean   '2 Cathode Normal Left
    Public Tag_13 As Boolean   '3 Cathode Defocus Left 
    Public Tag_14 As Boolean   '4 Cathode Magnify Left
    Public Tag_15 As Boolean   '1 Cathode Prefocus Right 
    Public Tag_16 As Boolean   '2 Cathode Normal Right
    Public Tag_17 As Boolean   '3 Cathode Defocus  Right 
    Public Tag_18 As Boolean   '4 Cathode Magnify Right
    Public Tag_19 As Boolean

    ' Go Up
    Public Tag_20 As Boolean   '1 x4 XRay Head
    Public Tag_21 As Boolean   '2 x4 XRay Head
    Public Tag_22 As Boolean   '3 x4 XRay Medium
    Public Tag_23 As Boolean   '4 x4 XRay Wide
    Public Tag_24 As Boolean   '5 Go Up
    Public Tag_25 As Boolean   '6 Asymetrical Up
    Public Tag_26 As Boolean   '7 Rotational Up
    Public Tag_27 As UInt16            '8 Set Height Top Left
    Public Tag_28 As UInt16            '8 Set Height Top Right

    ' Go Out
    Public Tag_29 As Boolean   '11 Asymetrical Out
    Public Tag_30 As Boolean   '12 Rotational Out

    ' Tilts
    Public Tag_31 As Boolean   '  Activate Auger
    Public Tag_32 As UInt16    '  Tilt
    Public Tag_33 As Boolean   '9 Tilt Head 
    Public Tag_34 As Boolean   '10 Tilt Dispersive
    Public Tag_35 As Boolean   '  Dc Current

    ' Enable
    Public Enable As Boolean

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' TRANSITIONS CODES :
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ' Instantaneous
    Public Sub Load()
        ' The check comes before the step runs, so clearing Enable freezes the sequence at its
        ' current step, and it resumes there when Enable is set again.
        If Enable = False Then Exit Sub
        ' Each case sets its outputs and adds one to Tag_10. A value above 42 matches no case, so
        ' the step number stays where it is.
        Select Case Tag_10
            Case 0
                ' Reloaded every cycle, which drops the 20 added to Tag_32 by cases 18 and 20 of
                ' the previous cycle.
                Tag_27 = 485 : Tag_28 = 715 : Tag_32 = 479
                Tag_10 = 1

            Case 1
                ' The right-side lights come on in cases 1 to 4, then the left side in cases 5 to
                ' 8, one light per call.
                Tag_15 = True
                Tag_10 += 1

            Case 2
                Tag_16 = True
                Tag_10 += 1


            Case 3
                Tag_17 = True
                Tag_10 += 1

            Case 4
                Tag_18 = True
                Tag_10 += 1

            Case 5
                Tag_11 = True
                Tag_10 += 1

            Case 6
                Tag_12 = True
                Tag_10 += 1

            Case 7
                Tag_13 = True
                Tag_10 += 1

            Case 8
                Tag_14 = True
                Tag_10 += 1

            Case 9
                ' Cases 9 to 12 each lower both heights by 10, giving 445 and 675 after case 12.
                ' Cases 22 to 25 add the 40 back.
                Tag_27 -= 10
                Tag_28 -= 10
                Tag_20 = True
                Tag_10 += 1

            Case 10
                Tag_27 -= 10
                Tag_28 -= 10
                Tag_21 = True
                Tag_10 += 1

            Case 11
                Tag_27 -= 10
                Tag_28 -= 10
                Tag_22 = True
                Tag_10 += 1

            Case 12
                Tag_27 -= 10
                Tag_28 -= 10
                Tag_23 = True
                Tag_10 += 1

            Case 13
                Tag_25 = True
                Tag_29 = True
                Tag_10 += 1

            Case 14
                Tag_26 = True
                Tag_30 = True
                Tag_10 += 1

            Case 15
                ' Tag_24 is set True only in case 21, so this clears the value carried over from
                ' the previous cycle.
                Tag_24 = False
                Tag_25 = False
                Tag_26 = False
                Tag_10 += 1

            Case 16
                ' Cases 16 to 21 pulse Tag_31 three times, with one call on and one call off for
                ' each pulse.
                Tag_31 = True
                Tag_10 += 1

            Case 17
                Tag_31 = False
                Tag_10 += 1

            Case 18
                Tag_31 = True
                ' The second and third auger pulses each raise Tag_32 by 10, taking it from 479 to
                ' 499.
                Tag_32 += 10
                Tag_26 = True
                Tag_10 += 1

            Case 19
                Tag_31 = False
                Tag_10 += 1

            Case 20
                Tag_31 = True
                Tag_32 += 10
                Tag_26 = False
                Tag_25 = True
                Tag_10 += 1

            Case 21
                Tag_31 = False
                Tag_24 = True
                Tag_25 = False
                Tag_26 = False
                Tag_10 += 1

            Case 22
                ' The x4 flags go off in the reverse of their switch-on order while the heights
                ' return to 485 and 715.
                Tag_27 += 10
                Tag_28 += 10
                Tag_23 = False
                Tag_10 += 1

            Case 23
                Tag_27 += 10
                Tag_28 += 10
                Tag_22 = False
                Tag_10 += 1

            Case 24
                Tag_27 += 10
                Tag_28 += 10
                Tag_21 = False
                Tag_10 += 1

            Case 25
                Tag_27 += 10
                Tag_28 += 10
                Tag_20 = False
                Tag_10 += 1

            Case 26
                ' The lights go off in reverse: Tag_14 down to Tag_11, then Tag_18 down to Tag_15.
                Tag_29 = False
                Tag_30 = False
                Tag_14 = False
                Tag_10 += 1

            Case 27
                Tag_13 = False
                Tag_10 += 1

            Case 28
                Tag_12 = False
                Tag_10 += 1

            Case 29
                Tag_11 = False
                Tag_10 += 1

            Case 30
                Tag_18 = False
                Tag_10 += 1

            Case 31
                Tag_17 = False
                Tag_10 += 1

            Case 32
                Tag_16 = False
                Tag_10 += 1

            Case 33
                Tag_15 = False
                Tag_10 += 1

            Case 34
                ' Both tilt flags stay on around the two DC current pulses of cases 36 to 39.
                Tag_33 = True
                Tag_10 += 1

            Case 35
                Tag_34 = True
                Tag_10 += 1

            Case 36
                Tag_35 = True
                Tag_10 += 1

            Case 37
                Tag_35 = False
                Tag_10 += 1

            Case 38
                Tag_35 = True
                Tag_10 += 1

            Case 39
                Tag_35 = False
                Tag_10 += 1

            Case 40
                Tag_34 = False
                Tag_10 += 1

            Case 41
                Tag_33 = False
                Tag_10 += 1

            Case 42
                ' This is the only case that does not add one, so the next call runs case 0 again.
                Tag_10 = 0

        End Select

    End Sub


End Class
