Imports System.Reflection
Imports System.Runtime.Serialization

''' <summary>
''' Binder of the files read back with BinaryFormatter or SoapFormatter from a project folder: a
''' barcode template's .Dat file (a BarcodeProfessional) and an ActiveX object's property file (a
''' value of the property named as the file). It lets through the given type, the types its
''' serialized fields hold (a barcode's Symbology and Color, a Font's FontStyle and GraphicsUnit)
''' and the types of the given type's own assembly that derive from it (a Bitmap for an Image),
''' and refuses any other type before an object of it is made. With no type it refuses all.
''' </summary>
Public Class KnownTypeBinder
    Inherits SerializationBinder

    Private ReadOnly Kok As Type
    Private ReadOnly Izinli As New List(Of Type)

    Public Sub New(ByVal tur As Type)
        Kok = tur
        If tur IsNot Nothing Then TurEkle(tur)
    End Sub

    ' The type and, through every base class, the types of its serialized instance fields.
    Private Sub TurEkle(ByVal tur As Type)
        If tur.IsArray Then tur = tur.GetElementType()
        If Izinli.Contains(tur) Then Exit Sub
        Izinli.Add(tur)
        Dim b As Type = tur
        Do While b IsNot Nothing
            For Each f As FieldInfo In b.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                If Not f.IsNotSerialized Then TurEkle(f.FieldType)
            Next
            b = b.BaseType
        Loop
    End Sub

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        For Each t As Type In Izinli
            If t.FullName = typeName Then Return t
        Next
        If Kok IsNot Nothing AndAlso Kok IsNot GetType(Object) Then
            Dim t As Type = Kok.Assembly.GetType(typeName)
            If t IsNot Nothing AndAlso Kok.IsAssignableFrom(t) Then Return t
        End If
        Throw New SerializationException("The file holds a type it is not meant to hold: " & typeName)
    End Function
End Class
