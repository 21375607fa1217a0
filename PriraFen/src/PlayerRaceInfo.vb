''' <summary>
''' Wraps a PlayerRace value and derives a display name from it through GetText. Name has no field
''' of its own and is looked up on each read, so it follows any change to Type.
''' </summary>
Public Class PlayerRaceInfo

#Region " Member "
   Private _iRace As PlayerRace
#End Region

#Region " Constructor "
   Public Sub New()
   End Sub

   Public Sub New(ByVal viType As PlayerRace)
      _iRace = viType
   End Sub
#End Region

#Region "Attributes"
   Public Property Type() As PlayerRace
      Get
         Return _iRace
      End Get
      Set(ByVal value As PlayerRace)
         _iRace = value
      End Set
   End Property

   Public ReadOnly Property Name() As String
      Get
         ' The text key is "race" plus the enum member name.
         Return GetText("race" & Type.ToString())
      End Get
   End Property
#End Region

End Class
