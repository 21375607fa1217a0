Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' Attribute of a class; by default it belongs to PlayerClassType.All, is specable and is not
''' primary.
''' </summary>
Public Class PlayerAttribute

#Region " Member "
   Private _iType As PlayerAttributeType
   ''' <summary>
   ''' Defaults to All; PlayerClass and Folder look the class up from this value on every read, so
   ''' reassigning it moves both.
   ''' </summary>
   Private _iClassType As PlayerClassType = PlayerClassType.All
   ''' <summary>
   ''' PlayerClass._LoadAttribute puts an attribute with this flag at index 0 of its class's list
   ''' and takes its Type as the class's primary attribute.
   ''' </summary>
   Private _bIsPrimary As Boolean
   ''' <summary>
   ''' True unless set; in PlayerClass._LoadAttribute a non-primary specable attribute found after
   ''' the first two is inserted before the last entry instead of appended.
   ''' </summary>
   Private _bIsSpecable As Boolean = True
   Private _sName As String = String.Empty
   Private _sDescription As String = String.Empty

   Private _iId As Integer

#End Region

#Region "Attributes"
   ''' <summary>
   ''' XmlSerializer writes and reads Id as an XML attribute named ID rather than as a child
   ''' element.
   ''' </summary>
   <XmlAttribute("ID")> Public Property Id() As Integer
      Get
         Return _iId
      End Get
      Set(ByVal Value As Integer)
         _iId = Value
      End Set
   End Property

   Public Property Type() As PlayerAttributeType
      Get
         Return _iType
      End Get
      Set(ByVal Value As PlayerAttributeType)
         _iType = Value
      End Set
   End Property

   Public Property PlayerClassType() As PlayerClassType
      Get
         Return _iClassType
      End Get
      Set(ByVal Value As PlayerClassType)
         _iClassType = Value
      End Set
   End Property
   Public ReadOnly Property PlayerClass() As PlayerClass
      Get
         ' Looked up in Database on every read, so it follows changes to PlayerClassType.
         Return Database.PlayerClass(_iClassType)
      End Get
   End Property

   ''' <summary>
   ''' DefaultValue(False) lets XmlSerializer skip writing IsPrimary when it is False, which matches
   ''' the field's own default.
   ''' </summary>
   <DefaultValue(False)> Public Property IsPrimary() As Boolean
      Get
         Return _bIsPrimary
      End Get
      Set(ByVal Value As Boolean)
         _bIsPrimary = Value
      End Set
   End Property
   Public Property IsSpecable() As Boolean
      Get
         Return _bIsSpecable
      End Get
      Set(ByVal Value As Boolean)
         _bIsSpecable = Value
      End Set
   End Property
   Private _sGWBBCode As String
   Public Property GWBBCode() As String
      Get
         Return _sGWBBCode
      End Get
      Set(ByVal Value As String)
         _sGWBBCode = Value
      End Set
   End Property
   ''' <summary>
   ''' Name and Description are marked XmlIgnore, so a deserialized instance keeps their initial
   ''' values until they are assigned.
   ''' </summary>
   <XmlIgnore()> Public Property Name() As String
      Get
         Return _sName
      End Get
      Set(ByVal Value As String)
         _sName = Value
      End Set
   End Property

   <XmlIgnore()> Public Property Description() As String
      Get
         Return _sDescription
      End Get
      Set(ByVal Value As String)
         _sDescription = Value
      End Set
   End Property

   Public Overrides Function ToString() As String
      ' Returns an empty string until Name is set.
      Return Name
   End Function

   Public ReadOnly Property Folder() As String
      Get
         ' An empty WebName maps to a "None" segment, for example "/Library/X/None/" under a class
         ' folder "/Library/X/".
         If WebName.Length = 0 Then
            ' The class prefix comes from PlayerClass.Folder, which caches its path the first time
            ' it is read.
            Return PlayerClass.Folder & "None/"
         Else
            Return PlayerClass.Folder & WebName & "/"
         End If
      End Get
   End Property

   Public ReadOnly Property Url() As String
      Get
         Return Folder
      End Get
   End Property

   ''' <summary>
   ''' Recomputed from Name on every read, so Folder and Url follow changes to Name.
   ''' </summary>
   Public ReadOnly Property WebName() As String
      Get
         Return Common.WebName(Name)
      End Get
   End Property
#End Region

End Class
