' Builds and caches lookup lists describing modifier, damage and character-state types; each list
' is filled on the first read of its list property and kept for the life of the instance. The
' indexed properties return an entry by using the enum value as the list position, and they read
' the cached fields directly, so the matching list property must have run first, because before
' that the field is Nothing. Modifier-type entries are written out one by one, while damage and
' state entries are generated by walking their enums from zero upward.
Partial Public Class Database

#Region " ModifierType "
  Private _oModifierTypes As ArrayList

  Public ReadOnly Property ModifierTypes() As ArrayList
    Get
      ' The first read builds the list and later reads return the same ArrayList, so any change a
      ' caller makes to it is seen by every later reader.
      If _oModifierTypes Is Nothing Then _oModifierTypes = _LoadModifierType()
      Return _oModifierTypes
    End Get
  End Property

  ''' <summary>
  ''' Adds one ModifierTypeInfo per supported type in a fixed order. ModifierTypeInfo(type) looks
  ''' entries up by enum value, so the Add order must follow the numeric ModifierType values, and a
  ''' type left out or moved shifts every later lookup. For example, if ModifierType.Damage had
  ''' value 6, it must be the seventh Add, as it is here.
  ''' </summary>
  Private Function _LoadModifierType() As ArrayList
    Dim loTypes As New ArrayList()
    Dim loInfo As ModifierTypeInfo

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.None
      ' None gets a literal name, where every other entry uses the SpaceString form of its member
      ' name.
      .Name = "None"
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = PriraFen.ModifierType.ConvertDamage
      ' UseDamageType is set only for ConvertDamage, ReduceProtection and Armor, and
      ' UseCharacterStateType only for Lengthen; every other entry leaves both at False.
      .UseDamageType = True
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.ImproveCastTime
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.ReduceProtection
      .UseDamageType = True
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Attribute
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)
    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.ImproveSkillRecharge
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Damage
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.EnchantmentsLastLonger
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.HealthRegeneration
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Lengthen
      .UseCharacterStateType = True
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.LifeStealing
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Absorption
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.ArmorPenetration
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.DoubleAdrenaline
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.EnergyGainOnHit
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.CastFasterOnCorpse
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.EnergyRegeneration
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Energy
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.DamageBonus
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Armor
      .UseDamageType = True
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)

    '-------------

    loInfo = New ModifierTypeInfo()
    With loInfo
      .Type = ModifierType.Health
      .Name = SpaceString(.Type.ToString)
    End With
    loTypes.Add(loInfo)
    '-------------
    Return loTypes
  End Function

  Public ReadOnly Property ModifierTypeInfo(ByVal viType As ModifierType) As ModifierTypeInfo
    Get
      ' Indexes by enum value, and throws if ModifierTypes was never read, since the field is
      ' still Nothing, or if the value is past the last entry.
      Return _oModifierTypes(viType)
    End Get
  End Property
#End Region

#Region " DamageType "
  Private _oDamageTypes As ArrayList

  Public ReadOnly Property DamageTypes() As ArrayList
    Get
      If _oDamageTypes Is Nothing Then
        ' Example: if DamageType had members with values 0, 1 and 2, Length is 3 and the bound
        ' resolves to 2, so three DamageTypeInfo entries are added in value order.
        _oDamageTypes = New ArrayList()
        ' The bound is the member count minus one, and a member with that value must exist, or
        ' Enum.Parse throws.
        For liValue As Integer = 0 To CInt([Enum].Parse(GetType(DamageType), [Enum].GetName(GetType(DamageType), [Enum].GetValues(GetType(DamageType)).Length - 1)))
          ' Values with no member are skipped. DamageTypeInfo indexes by value, which matches list
          ' position only while the values have no gaps.
          If [Enum].GetName(GetType(DamageType), liValue) <> String.Empty Then
            _oDamageTypes.Add(New DamageTypeInfo(CType([Enum].Parse(GetType(DamageType), [Enum].GetName(GetType(DamageType), liValue)), DamageType)))
          End If
        Next
      End If
      Return _oDamageTypes
    End Get
  End Property

  Public ReadOnly Property DamageTypeInfo(ByVal viDamageType As DamageType) As DamageTypeInfo
    Get
      ' Same rule as ModifierTypeInfo: the value is the list position, and DamageTypes must have
      ' been read first.
      Return _oDamageTypes(viDamageType)
    End Get
  End Property
#End Region

#Region " CharacterState "

  Private _oCharacterStates As ArrayList

  Public ReadOnly Property CharacterStates() As ArrayList
    Get
      If _oCharacterStates Is Nothing Then
        _oCharacterStates = New ArrayList()
        ' Unlike DamageTypes, no value is skipped here, so every integer from zero to the bound
        ' must name a member; for a gap GetName returns Nothing and Enum.Parse then throws.
        For liValue As Integer = 0 To CInt([Enum].Parse(GetType(CharacterStateType), [Enum].GetName(GetType(CharacterStateType), [Enum].GetValues(GetType(CharacterStateType)).Length - 1)))
          _oCharacterStates.Add(New CharacterStateTypeInfo(CType([Enum].Parse(GetType(CharacterStateType), [Enum].GetName(GetType(CharacterStateType), liValue)), CharacterStateType)))
        Next
      End If
      Return _oCharacterStates
    End Get
  End Property

  Public ReadOnly Property CharacterState(ByVal viCharacterState As CharacterStateType) As CharacterStateTypeInfo
    Get
      ' Works only after CharacterStates has filled the field, with the state's value used as the
      ' list position.
      Return _oCharacterStates(viCharacterState)
    End Get
  End Property

#End Region

End Class
