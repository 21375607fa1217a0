Imports System.Xml

Partial Public Class Equipment

  Private _Name As String

  Private _iEquipmentType As EquipmentType
  Private _sDescription As String
  Private _oMaterial As Material
  Private _oModifiers As ArrayList
  Private _oUpgrades() As Upgrade
  Private _iModifiedCount As Integer


#Region " Constructor & Init "

  ''' <summary>
  ''' Every item starts with exactly two upgrade slots and an empty Material. GetUpgradeModifiers
  ''' and Clone index slots 0 and 1 directly.
  ''' </summary>
  Public Sub New(ByVal viEquipmentType As EquipmentType)
    _Init()
    _oModifiers = New ArrayList
    _iEquipmentType = viEquipmentType
    ' ReDim with bound 1 gives indices 0 and 1, which is two slots.
    ReDim _oUpgrades(1)
    _oUpgrades(0) = New Upgrade
    _oUpgrades(1) = New Upgrade
    _oMaterial = New Material()
  End Sub

  Private Sub _Init()
    _iRarety = Rarety.Unknown
    _iModifiedCount = 0
  End Sub

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Returns the live array, so a caller's changes to its slots change this item.
  ''' </summary>
  Public Function GetUpgrades() As Upgrade()
    Return _oUpgrades
  End Function

  ''' <summary>
  ''' Copies by position into the two existing slots. A longer array throws
  ''' IndexOutOfRangeException, a shorter one leaves the later slots as they were, and Nothing
  ''' throws.
  ''' </summary>
  Public Sub SetUpgrades(ByVal voUpgrades As Upgrade())
    For liI As Integer = 0 To voUpgrades.Length - 1
      _oUpgrades(liI) = voUpgrades(liI)
    Next
  End Sub

  ''' <summary>
  ''' Modifiers of upgrade 0 come first, then those of upgrade 1.
  ''' </summary>
  Public Function GetUpgradeModifiers() As Modifier()
    Dim loModifiers As New ArrayList()
    loModifiers.AddRange(_oUpgrades(0).GetModifiers())
    loModifiers.AddRange(_oUpgrades(1).GetModifiers())
    Return loModifiers.ToArray(GetType(Modifier))
  End Function

#End Region

  ''' <summary>
  ''' Fields are assigned directly, so no change events fire and the Type setter's _Init reset is
  ''' not triggered. Material is shared by reference while upgrades are cloned.
  ''' </summary>
  Public Function Clone() As Equipment
    Dim loEq As New Equipment(Me.Type)

    loEq._Name = Me._Name
    loEq._iEquipmentType = Me._iEquipmentType
    loEq._sDescription = Me._sDescription
    loEq._iRarety = Me._iRarety
    loEq._oMaterial = Me._oMaterial
    loEq._oUpgrades(0) = Me._oUpgrades(0).Clone
    loEq._oUpgrades(1) = Me._oUpgrades(1).Clone

    Return loEq
  End Function

#Region " Modifiers "

  Public Sub Modifier_Add(ByVal voModifier As Modifier)
  End Sub

  Public Sub Modifier_Remove(ByVal voModifier As Modifier)

  End Sub

#End Region


#Region " Properties "

  Public Property Name() As String
    Get
      Return _Name
    End Get
    Set(ByVal Value As String)
      ' The change event fires only when the value actually differs.
      If _Name <> Value Then
        _Name = Value
        RaiseEventChanged()
      End If
    End Set
  End Property

  Public Property Type() As EquipmentType
    Get
      Return _iEquipmentType
    End Get
    Set(ByVal Value As EquipmentType)
      ' Changing the kind resets rarity to Unknown and the modified count before the event is
      ' raised.
      If _iEquipmentType <> Value Then
        _iEquipmentType = Value
        _Init()
        RaiseEventChanged()
      End If
    End Set
  End Property

  Public ReadOnly Property FullName() As String
    Get
      ' A Weapon has no genus here, so its FullName starts with "Unknown".
      Return GENUS.ToString + " " + SpaceString(Type.ToString())
    End Get
  End Property

  ''' <summary>
  ''' Weapon and any kind not listed map to Genus.Unknown.
  ''' </summary>
  Public Readonly Property GENUS() As Genus
    Get
      Select Case Type
        Case EquipmentType.Head
          Return Genus.Helmet
        Case EquipmentType.Chest
          Return Genus.Chestplate
        Case EquipmentType.Feet
          Return Genus.Boots
        Case EquipmentType.Hands
          Return Genus.Gauntlets
        Case EquipmentType.Legs
          Return Genus.Leggings
        Case EquipmentType.Focus
          Return Genus.Focus
        Case EquipmentType.Shield
          Return Genus.Shield
      End Select
      Return Genus.Unknown
    End Get
  End Property

  Public Property Description() As String
    Get
      Return _sDescription
    End Get
    Set(ByVal Value As String)
      If _sDescription <> Value Then
        _sDescription = Value
        RaiseEventChanged()
      End If
    End Set
  End Property

  Public Property Material() As Material
    Get
      Return _oMaterial
    End Get
    Set(ByVal Value As Material)
      ' Compared by reference: a different Material with equal Code and Name still raises the
      ' change event.
      If _oMaterial IsNot Value Then
        _oMaterial = Value
        RaiseEventChanged()
      End If
    End Set
  End Property

  Public Property RaretyType() As Rarety
    Get
      Return _iRarety
    End Get
    Set(ByVal Value As Rarety)
      If _iRarety <> Value Then
        _iRarety = Value
        RaiseEventChanged()
      End If
    End Set
  End Property

  Public ReadOnly Property IsArmor() As Boolean
    Get
      Return EquipmentTypeInfo.IsArmor(_iEquipmentType)
    End Get
  End Property

  Public ReadOnly Property IsWeapon() As Boolean
    Get
      Return EquipmentTypeInfo.IsWeapon(_iEquipmentType)
    End Get
  End Property

  Public ReadOnly Property IsShield() As Boolean
    Get
      Return EquipmentTypeInfo.IsShield(_iEquipmentType)
    End Get
  End Property


#End Region

#Region " IXmlDatos "

  Public Sub Write(ByVal writer As XmlWriter)
  End Sub

  Public Sub Read(ByVal reader As XmlReader)
  End Sub

#End Region

End Class
