' Pairs a ModifierType with display text. Name defaults to the enum name passed through
' Common.SpaceString and is cached on first read, and Description uses Name as a String.Format
' pattern with "[CharacterState]" filling placeholder {0}.
Partial Public Class ModifierTypeInfo
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal viType As ModifierType)
        MyBase.New()
        Me.Type = viType
    End Sub
    Private _iType As ModifierType
    Public Property Type() As ModifierType
        Get
            Return _iType
        End Get
        Set(ByVal Value As ModifierType)
            _iType = Value
        End Set
    End Property

    Private _sName As String
    Public Property Name() As String
        Get
            ' The cached Name is not reset when Type changes later, but setting Name to Nothing
            ' makes the next read rebuild it from the current Type.
            If _sName Is Nothing Then
                _sName = Common.SpaceString(Me.Type.ToString)
            End If
            Return _sName
        End Get
        Set(ByVal Value As String)
            _sName = Value
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            ' A Name with no {0} comes back unchanged, while a stray brace or an index above 0
            ' makes String.Format throw FormatException.
            Return String.Format(Me.Name, "[CharacterState]")
        End Get
    End Property
End Class
