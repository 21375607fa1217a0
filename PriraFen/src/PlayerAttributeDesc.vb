''' <summary>
''' Holds an attribute type together with a name and a description as plain settable properties,
''' with no lookup or checks. Until they are assigned, Type keeps the enum's default value and Name
''' and Description stay Nothing.
''' </summary>
Public Class PlayerAttributeDesc

#Region " Member "
   Private _iType As PlayerAttributeType
   Private _sName As String
   Private _sDescription As String

#End Region


#Region " Constructor "
   Public Sub New()

   End Sub
#End Region


#Region "Attributes"

   Public Property Type() As PlayerAttributeType
      Get
         Return _iType
      End Get
      Set(ByVal Value As PlayerAttributeType)
         _iType = Value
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
   Public Property Description() As String
      Get
         Return _sDescription
      End Get
      Set(ByVal Value As String)
         _sDescription = Value
      End Set
   End Property
#End Region


End Class
