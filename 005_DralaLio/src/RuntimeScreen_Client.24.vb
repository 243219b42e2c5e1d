' Lets a form react to events of objects known only at run time. For each named event it emits a
' small dynamic method that packs the event's arguments into an Object array and passes them, with
' the event name, to EventReceived. GetDelegateParams supplies that method's signature.
' EventReceived sends mouse events to the form's mouse handlers. It then reads the sender's Tag to
' pick scripts to run, after copying arguments into AnaSayfa's shared object slots.
Partial Class RuntimeScreen_Client
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subscribes to every event of ActiveObject whose name equals EventNameStr.
    ''' </summary>
    Private Sub CreateEventHandler(ByVal ActiveObject As Object, ByVal EventNameStr As String)
        Try
            Dim Events() As System.Reflection.EventInfo
            Dim Obj As Type
            Obj = ActiveObject.GetType
            Events = Obj.GetEvents()

            Dim m As Integer
            Dim e As Integer

            For e = 0 To Events.Length - 1
                If Events(e).Name = EventNameStr Then

                    Dim Handler As Type = Events(e).EventHandlerType()
                    ' For a MouseEventHandler this is {form type, Object, MouseEventArgs}.
                    Dim HandlerParams() As Type = GetDelegateParams(Handler)
                    Dim mbb As Reflection.Emit.DynamicMethod = New Reflection.Emit.DynamicMethod _
                        (String.Empty, GetType(Void), HandlerParams, GetType(Screen))

                    Dim il As Reflection.Emit.ILGenerator
                    il = mbb.GetILGenerator()

                    ' One local per parameter type; only local 0 (the argument array) and local 1
                    ' (the event name) are used.
                    For m = 0 To HandlerParams.Length - 1
                        il.DeclareLocal(HandlerParams(m))
                    Next

                    il.Emit(Reflection.Emit.OpCodes.Ldstr, Events(e).Name)
                    il.Emit(Reflection.Emit.OpCodes.Stloc_1)

                    ' The array gets one slot per event parameter, so three parameters give a
                    ' length of 2.
                    il.Emit(Reflection.Emit.OpCodes.Ldc_I4, HandlerParams.Length - 1)
                    il.Emit(Reflection.Emit.OpCodes.Newarr, GetType(Object))
                    il.Emit(Reflection.Emit.OpCodes.Stloc_0)

                    ' Event argument m+1 goes into slot m, and value types are boxed because the
                    ' array holds Object.
                    For m = 0 To HandlerParams.Length - 2
                        il.Emit(Reflection.Emit.OpCodes.Ldloc_0)
                        il.Emit(Reflection.Emit.OpCodes.Ldc_I4, m)
                        il.Emit(Reflection.Emit.OpCodes.Ldarg, m + 1)
                        If HandlerParams(m + 1).IsValueType Then il.Emit(Reflection.Emit.OpCodes.Box, HandlerParams(m + 1))
                        il.Emit(Reflection.Emit.OpCodes.Stelem_Ref)
                    Next

                    ' Argument 0 is the form instance bound by CreateDelegate, so EventReceived
                    ' runs on this form.
                    il.Emit(Reflection.Emit.OpCodes.Ldarg_0)
                    il.Emit(Reflection.Emit.OpCodes.Ldloc_1) ' Event name
                    il.Emit(Reflection.Emit.OpCodes.Ldloc_0)
                    Dim mi As Reflection.MethodInfo = Me.GetType().GetMethod("EventReceived", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
                    il.EmitCall(Reflection.Emit.OpCodes.Callvirt, mi, Nothing)
                    il.Emit(Reflection.Emit.OpCodes.Ret)

                    ' Passing Me closes the delegate over the first parameter, which leaves
                    ' exactly the event's own signature.
                    Events(e).AddEventHandler(ActiveObject, mbb.CreateDelegate(Events(e).EventHandlerType, Me))

                End If
            Next
        Catch ex As Exception
            ' Any reflection or emit failure is swallowed, and the event stays unhooked.
            Exit Sub
        End Try

    End Sub

    Private Function GetDelegateParams(ByVal d As Type) As Type()
        Dim mb As Reflection.MethodInfo = d.GetMethod("Invoke")
        Dim mbParams() As Reflection.ParameterInfo = mb.GetParameters
        ' A VB array bound is an upper index, so this allocates one more slot than the parameter
        ' count, for the form type.
        Dim mbType(mbParams.Length) As Type
        mbType(0) = Me.GetType()
        Dim e As Integer
        For e = 0 To mbParams.Length - 1
            mbType(e + 1) = mbParams(e).ParameterType
        Next

        Return mbType
    End Function

    Public Sub EventReceived(ByVal eventName As String, ByVal args() As Object)
        ' Errors such as a missing args index or a non-numeric count skip to the next statement
        ' instead of aborting.
        On Error Resume Next
        Select Case eventName
            Case "MouseDownEvent"
                obje_MouseDown_Click(args(0), args(1))

            Case "MouseUpEvent"
                obje_MouseUp_Click(args(0), args(1))

            Case "MouseDown"
                obje_MouseDown_Click(args(0), args(1))

            Case "MouseUp"
                obje_MouseUp_Click(args(0), args(1))
        End Select

        ' Tag is read late-bound from the sender.
        If args(0).Tag = "" Then Exit Sub
        Dim TagSplit() As String
        TagSplit = Split(args(0).Tag, "/")

        Dim strArray() As String
        ' Entries are "event,count,script/" and the text after the last "/" is ignored, so
        ' "Click,2,A/" yields one entry.
        For i As Integer = 0 To TagSplit.Length - 2
            strArray = Split(TagSplit(i), ",")
            If eventName = strArray(0) Then ' scripti yapılacak
                ' For a count of 2, slots 1 and 2 get args(0) and args(1). No more than ten slots
                ' are filled.
                If CDbl(strArray(1)) > 0 Then AnaSayfa.DralaLioScadaObject_1 = args(0)
                If CDbl(strArray(1)) > 1 Then AnaSayfa.DralaLioScadaObject_2 = args(1)
                If CDbl(strArray(1)) > 2 Then AnaSayfa.DralaLioScadaObject_3 = args(2)
                If CDbl(strArray(1)) > 3 Then AnaSayfa.DralaLioScadaObject_4 = args(3)
                If CDbl(strArray(1)) > 4 Then AnaSayfa.DralaLioScadaObject_5 = args(4)
                If CDbl(strArray(1)) > 5 Then AnaSayfa.DralaLioScadaObject_6 = args(5)
                If CDbl(strArray(1)) > 6 Then AnaSayfa.DralaLioScadaObject_7 = args(6)
                If CDbl(strArray(1)) > 7 Then AnaSayfa.DralaLioScadaObject_8 = args(7)
                If CDbl(strArray(1)) > 8 Then AnaSayfa.DralaLioScadaObject_9 = args(8)
                If CDbl(strArray(1)) > 9 Then AnaSayfa.DralaLioScadaObject_10 = args(9)
                script_run(strArray(2))
            End If
        Next

    End Sub
End Class
