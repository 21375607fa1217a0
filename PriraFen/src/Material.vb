''' <summary>
''' A crafting material: code and display name.
''' </summary>
Public Class Material

  Private _sCode As String
  Private _sName As String

  ''' <summary>
  ''' Leaves both Code and Name as Nothing until they are assigned.
  ''' </summary>
  Public Sub New()

  End Sub

  Public Property Code() As String
    Get
      Return _sCode
    End Get
    Set(ByVal Value As String)
      ' Stores the value as given, with no check and no change event.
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
