''' <summary>
''' Holds a character state's type, name and description as plain read/write properties with no
''' checks, unlike CharacterState, which adds skills, text matches and link properties. Name and
''' Description start as Nothing, although their default-value attributes name an empty string.
''' </summary>
Public Class CharacterStateDesc
    Private _iType As CharacterStateType
    Private _sName As String
    Private _sDescription As String
    Public Sub New()
    End Sub
    Public Property Type() As CharacterStateType
        Get
            Return _iType
        End Get
        Set(ByVal value As CharacterStateType)
            _iType = value
        End Set
    End Property
    <System.ComponentModel.DefaultValueAttribute("")> Public Property Name() As String
        Get
            Return _sName
        End Get
        Set(ByVal value As String)
            _sName = value
        End Set
    End Property
    <System.ComponentModel.DefaultValueAttribute("")> Public Property Description() As String
        Get
            Return _sDescription
        End Get
        Set(ByVal value As String)
            _sDescription = value
        End Set
    End Property
End Class
