''' <summary>
''' Stores a modifier type, value, player attribute and damage type.
''' </summary>
Public Class EquipmentEffect

  Private _iType As ModifierType
  Private _iValue As Integer
  Private _iPlayerAttributeType As PlayerAttributeType
  Private _iDamageType As DamageType

  Public Sub New()

  End Sub

End Class
