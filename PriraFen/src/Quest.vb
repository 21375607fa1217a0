''' <summary>
''' Holds a quest's code and name as settable values; QuestComparer orders Quest objects by name
''' through String.Compare, for non-generic sorts such as ArrayList.Sort.
''' </summary>
Public Class Quest
    Private _sCode As String
    Private _sName As String

    Public Property Code() As String
        Get
            Return _sCode
        End Get
        Set(ByVal Value As String)
            _sCode = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _sName
        End Get
        Set(ByVal Value As String)
            _sName = Value
        End Set
    End Property
End Class

Public Class QuestComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Both arguments must be Quest instances or DirectCast throws; a Nothing name sorts before
        ' any other string.
        Return String.Compare(DirectCast(x, Quest).Name, DirectCast(y, Quest).Name)
    End Function
End Class
