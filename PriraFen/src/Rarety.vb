''' <summary>
''' Holds a RaretyType, and Name returns that value's enum name as text, recomputed on each read so
''' it follows Type.
''' </summary>
Public Class Rarety
    Private _iType As RaretyType

    Public Property Type() As RaretyType
        Get
            Return _iType
        End Get
        Set(ByVal Value As RaretyType)
            _iType = Value
        End Set
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _iType.ToString
        End Get
    End Property
End Class
