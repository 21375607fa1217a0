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

    ''' <summary>
    ''' Name is the enum member name of Type, so renaming a member changes it.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return _iType.ToString
        End Get
    End Property
End Class
