' Holds an equipment piece's description, material and upgrade slots, and derives its genus and
' full display name from the equipment type. The Description and Material setters call
' RaiseEventEquipmentChanged only when the value actually changes.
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

  Private Sub _Init()
    _iRarety = RaretyType.White
    _iModifiedCount = 0
  End Sub

#End Region

#Region " Public Methods "

  Public Function GetUpgrades() As Upgrade()
    ' Returns the stored array itself, so writes into it change this equipment's upgrades without
    ' raising any change event.
    Return _oUpgrades
  End Function

  ''' <summary>
  ''' Copies element by element into the existing array, so _oUpgrades must already have at least as
  ''' many slots as the input; a shorter input leaves the remaining slots as they were.
  ''' </summary>
  Public Sub SetUpgrades(ByVal voUpgrades As Upgrade())
    For liI As Integer = 0 To voUpgrades.Length - 1
      _oUpgrades(liI) = voUpgrades(liI)
    Next
  End Sub

  Public Function GetUpgradeModifiers() As Modifier()
    Dim loModifiers As New ArrayList()
    ' Reads slots 0 and 1 only, and both must be non-null; modifiers from slot 0 come first in the
    ' result.
    loModifiers.AddRange(_oUpgrades(0).GetModifiers())
    loModifiers.AddRange(_oUpgrades(1).GetModifiers())
    Return loModifiers.ToArray(GetType(Modifier))
  End Function

#End Region


#Region " Modifiers "

  Public Sub Modifier_Add(ByVal voModifier As Modifier)
  End Sub

  Public Sub Modifier_Remove(ByVal voModifier As Modifier)

  End Sub

#End Region


#Region " Properties "

  Public ReadOnly Property FullName() As String
    Get
      ' Example: a Head piece gives "Helmet", a space, then the spaced type name.
      Return Genus.ToString + " " + SpaceString(Type.ToString())
    End Get
  End Property

  Public ReadOnly Property Genus() As Genus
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
      ' VB string comparison treats Nothing and an empty string as equal, so swapping one for the
      ' other raises no event.
      If _sDescription <> Value Then
        _sDescription = Value
        RaiseEventEquipmentChanged()
      End If
    End Set
  End Property

  Public Property Material() As Material
    Get
      Return _oMaterial
    End Get
    Set(ByVal Value As Material)
      ' Compared by reference, so assigning a different but equal Material object still raises the
      ' event.
      If _oMaterial IsNot Value Then
        _oMaterial = Value
        RaiseEventEquipmentChanged()
      End If
    End Set
  End Property

#End Region

#Region " IXmlDatos "


  Public Sub Read(ByVal reader As XmlReader)
  End Sub

#End Region

End Class
