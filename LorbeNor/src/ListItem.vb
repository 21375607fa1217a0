Imports PriraFen.Config


''' <summary>
''' Data holder pairing a name with a size and a grid icon size.
''' </summary>
Public Class ListItem
    Private _sName As String
    Private _iSize As Integer

    Private _iIconSize As GridIconSize

    ''' <summary>
    ''' The empty constructor leaves Name as Nothing, Size as 0 and IconSize at its type's default,
    ''' so callers must set each property before relying on it.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The values are stored exactly as given, unchecked, so a Nothing name or a negative size is
    ''' kept.
    ''' </summary>
    Public Sub New(ByVal vsName As String, ByVal viSize As Integer, ByVal viIconSize As GridIconSize)
        _sName = vsName
        _iSize = viSize
        _iIconSize = viIconSize
    End Sub

    Public Property Name() As String
        Get
            Return _sName
        End Get
        Set(ByVal Value As String)
            _sName = Value
        End Set
    End Property

    Public Property IconSize() As GridIconSize
        Get
            Return _iIconSize
        End Get
        Set(ByVal Value As GridIconSize)
            _iIconSize = Value
        End Set
    End Property

    Public Property Size() As Integer
        Get
            Return _iSize
        End Get
        Set(ByVal Value As Integer)
            _iSize = Value
        End Set
    End Property
End Class
