''' <summary>
''' Describes one equipment type with a display name, and classifies types as armor, weapon or
''' shield.
''' </summary>
Public Class EquipmentTypeInfo

  Private _iType As EquipmentType
  Private _sName As String

  Public Sub New()

  End Sub

  Public Sub New(ByVal viType As EquipmentType)
    Me.Type = viType
  End Sub

  Public Property Type() As EquipmentType
    Get
      Return _iType
    End Get
    Set(ByVal Value As EquipmentType)
      _iType = Value
    End Set
  End Property

  Public Property Name() As String
    Get
      ' The name is derived on first read and then cached, so changing Type afterwards keeps the
      ' old name unless Name is set again.
      If _sName Is Nothing Then
        _sName = SpaceString(Me.Type.ToString())
      End If
      Return _sName
    End Get
    Set(ByVal Value As String)
      _sName = Value
    End Set
  End Property

  Public Shared Function IsArmor(ByVal viEquipmentType As EquipmentType) As Boolean
    ' Armor means the five body slots; Focus and Shield are not armor, and only Shield counts as a
    ' shield.
    Return viEquipmentType = EquipmentType.Chest OrElse viEquipmentType = EquipmentType.Feet OrElse viEquipmentType = EquipmentType.Hands OrElse viEquipmentType = EquipmentType.Head OrElse viEquipmentType = EquipmentType.Legs
  End Function

  Public Shared Function IsWeapon(ByVal viEquipmentType As EquipmentType) As Boolean
    Return viEquipmentType = EquipmentType.Weapon
  End Function

  Public Shared Function IsShield(ByVal viEquipmentType As EquipmentType) As Boolean
    Return viEquipmentType = EquipmentType.Shield
  End Function

End Class
