' Holds one OPC item's identifier together with its latest value, quality and timestamp, plus an
' integer table key. A new instance starts with the value "Unknown", a quality of waiting for
' initial data, the current time and a key of -1. Every field except the identifier can be set
' later. The identifier is created once and exposed read-only.
Imports Fenvovo.ClientAce.OpcDaClient


Public Class OPCItem
    Private tItemIdentifier As ItemIdentifier
    Private tValue As Object
    Private tQuality As QualityID
    Private tTimestamp As DateTime
    Private tTableKey As Integer

    Public Sub New() 'constructor class
        tItemIdentifier = New ItemIdentifier
        tValue = "Unknown"
        tQuality = QualityID.OPC_QUALITY_WAITING_FOR_INITIAL_DATA
        tTimestamp = DateTime.Now
        ' The key stays -1 until a caller assigns TableKey.
        tTableKey = -1
    End Sub

    Public ReadOnly Property ItemIdentifier() As ItemIdentifier
        Get
            Return tItemIdentifier
        End Get
    End Property

    Public Property Value() As Object
        Get
            Return tValue
        End Get

        Set(ByVal value As Object)
            Me.tValue = value
        End Set
    End Property

    Public Property Quality() As QualityID
        Get
            Return tQuality
        End Get

        Set(ByVal value As QualityID)
            Me.tQuality = value
        End Set
    End Property

    Public Property Timestamp() As DateTime
        Get
            Return tTimestamp
        End Get

        Set(ByVal value As DateTime)
            Me.tTimestamp = value
        End Set
    End Property

    Public Property TableKey() As Integer
        Get
            Return tTableKey
        End Get
        Set(ByVal value As Integer)
            Me.tTableKey = value
        End Set
    End Property
End Class
