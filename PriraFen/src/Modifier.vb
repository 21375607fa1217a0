' Models one stat modifier on an item: its type, two integer values, and a damage type, attribute
' and character state that each live either in the modifier's own fields or in an attached
' Requirement, depending on the modifier type. Changing Type wipes every other setting, so callers
' and Read set Type first and the rest afterwards. Every change made through a property calls
' _RaiseChanged, which notifies the owning equipment and, when an attribute is set, the owning
' player. ToString builds display text from the Database lookup lists, and Write and Read move a
' modifier to and from a Modifier XML element with matching element names.
Imports System.Xml

Public Class Modifier

#Region " Fields "

  ''' <summary>
  ''' Set only by the owner constructor, which Clone also uses; either may be Nothing, in which case
  ''' no notice goes to it.
  ''' </summary>
  Private _oPlayer As Player
  Private _oEquipment As Equipment

  Private _iModifierType As ModifierType
  ''' <summary>
  ''' _iDamageType, _iCharacterState and _iAttribute are read for only some modifier types; for the
  ''' rest, the matching properties go to _oRequirement instead.
  ''' </summary>
  Private _iDamageType As DamageType
  Private _iCharacterState As CharacterStateType
  ''' <summary>
  ''' Value is the main number; Value2 is the maximum for Damage and a chance percentage for the
  ''' other types, as ToString and Write use them.
  ''' </summary>
  Private _iValue As Integer
  Private _iValue2 As Integer
  Private _iAttribute As PlayerAttributeType
  Private _oRequirement As Requirement


#End Region

  ''' <summary>
  ''' Type and the owner references are not reset here.
  ''' </summary>
  Private Sub _Init()
    _iDamageType = DamageType.All
    _iCharacterState = CharacterStateType.None
    _iValue = 0
    _iValue2 = 0
    _iAttribute = PlayerAttributeType.None
    ' A fresh Requirement each time, so a reset never shares requirement data with an earlier
    ' setting.
    _oRequirement = New Requirement()
  End Sub

#Region " Properties "

  Public Property Type() As ModifierType
    Get
      Return _iModifierType
    End Get
    Set(ByVal Value As ModifierType)
      ' A new type discards damage type, state, values, attribute and requirement through _Init,
      ' while setting the same type keeps everything.
      If _iModifierType <> Value Then
        _iModifierType = Value
        _Init()
        _RaiseChanged()
      End If
    End Set
  End Property

  Public Property Value() As Integer
    Get
      Return _iValue
    End Get
    Set(ByVal Value As Integer)
      If _iValue <> Value Then
        _iValue = Value
        _RaiseChanged()
      End If
    End Set
  End Property

  Public Property Value2() As Integer
    Get
      Return _iValue2
    End Get
    Set(ByVal Value As Integer)
      If _iValue2 <> Value Then
        _iValue2 = Value
        _RaiseChanged()
      End If
    End Set
  End Property

  Public Property AttributeType() As PlayerAttributeType
    Get
      Select Case Type
        ' For these three types the attribute belongs to the requirement, so both getter and
        ' setter go through _oRequirement.
        Case ModifierType.Damage, ModifierType.Energy, ModifierType.Armor
          Return _oRequirement.AttributeType
      End Select
      Return _iAttribute
    End Get
    Set(ByVal Value As PlayerAttributeType)
      Select Case Type
        Case ModifierType.Damage, ModifierType.Energy, ModifierType.Armor
          If _oRequirement.AttributeType <> Value Then
            _oRequirement.AttributeType = Value
            _RaiseChanged()
          End If
          ' Stops here so the requirement's attribute is not also copied into _iAttribute.
          Exit Property
      End Select


      If _iAttribute <> Value Then
        _iAttribute = Value
        _RaiseChanged()
      End If
    End Set
  End Property

  Public Property DamageType() As DamageType
    Get
      Select Case Type
        ' Example: a Damage modifier given a damage type stores it in _iDamageType, while an Armor
        ' modifier stores the same call in the requirement.
        Case ModifierType.Damage, ModifierType.ConvertDamage
          Return _iDamageType
        Case Else
          Return _oRequirement.DamageType
      End Select
    End Get
    Set(ByVal Value As DamageType)
      Select Case Type
        Case ModifierType.Damage, ModifierType.ConvertDamage
          If _iDamageType <> Value Then
            _iDamageType = Value
            _RaiseChanged()
          End If
        Case Else
          If _oRequirement.DamageType <> Value Then
            _oRequirement.DamageType = Value
            _RaiseChanged()
          End If
      End Select
    End Set
  End Property

  Public Property CharacterStateType() As CharacterStateType
    Get
      Select Case Type
        ' Only these two types carry their own state; for the rest the state is held in the
        ' requirement, and ToString shows it as a " while " condition.
        Case ModifierType.QuickRecovery, ModifierType.Lengthen
          Return _iCharacterState
        Case Else
          Return _oRequirement.CharacterStateType
      End Select
    End Get
    Set(ByVal Value As CharacterStateType)
      Select Case Type
        Case ModifierType.QuickRecovery, ModifierType.Lengthen
          If _iCharacterState <> Value Then
            _iCharacterState = Value
            _RaiseChanged()
          End If
        Case Else
          If _oRequirement.CharacterStateType <> Value Then
            _oRequirement.CharacterStateType = Value
            _RaiseChanged()
          End If
      End Select
    End Set
  End Property

  Public Property ReqLevel() As Integer
    Get
      ' Reads and writes the requirement's Value, which ToString shows as the required level.
      Return _oRequirement.Value
    End Get
    Set(ByVal Value As Integer)
      If _oRequirement.Value <> Value Then
        _oRequirement.Value = Value
        _RaiseChanged()
      End If
    End Set
  End Property

  Public Property IsCastFasterOnCorpse() As Boolean
    Get
    End Get
    Set(ByVal Value As Boolean)
      If Value <> IsCastFasterOnCorpse Then
        _RaiseChanged()
      End If
    End Set
  End Property

  Public ReadOnly Property IsDefine() As Boolean
    Get
      ' Write emits nothing for a modifier whose type is None.
      Return Me.Type <> ModifierType.None
    End Get
  End Property

#End Region

#Region " Constructors "

  Public Sub New(ByVal voPlayer As Player, ByVal voEquipment As Equipment)
    _Init()
    _oPlayer = voPlayer
    _oEquipment = voEquipment
  End Sub

  ''' <summary>
  ''' The owners stay Nothing, so no change is reported; if viType equals the field's default value,
  ''' the Type setter does nothing and the fields keep what _Init just set.
  ''' </summary>
  Public Sub New(ByVal viType As ModifierType)
    _Init()
    Me.Type = viType
  End Sub

  Public Sub New(ByVal viType As ModifierType, ByVal viAttributeType As PlayerAttributeType)
    _Init()
    Me.Type = viType
    ' Assigned to the field directly, which skips the AttributeType routing and raises no event;
    ' for Damage, Energy and Armor the AttributeType getter does not return this value.
    _iAttribute = viAttributeType
  End Sub

#End Region

  Public ReadOnly Property EquipmentType() As EquipmentType
    Get
      Dim liType As EquipmentType

      ' Without equipment the result is the enum's default zero value.
      If _oEquipment IsNot Nothing Then liType = _oEquipment.Type

      Return liType
    End Get
  End Property

  Public Function Equals(ByVal voModifier As Modifier) As Boolean
    ' An overload, not an override of Object.Equals. It compares only type, damage type and
    ' attribute through the routed properties, ignores the values and requirement level, and needs
    ' a non-null argument.
    Return voModifier.Type = Me.Type AndAlso voModifier.DamageType = Me.DamageType AndAlso voModifier.AttributeType = Me.AttributeType
  End Function

  Public Function Clone(ByVal voNewEquipment As Equipment) As Modifier
    ' The copy has no player, so only the new equipment receives its change notices.
    Dim loNew As New Modifier(Nothing, voNewEquipment)

    ' Type goes through the setter first so its _Init reset happens before the direct field copies
    ' below, which raise no further events.
    loNew.Type = Me.Type
    loNew._iCharacterState = Me._iCharacterState
    loNew._iDamageType = Me._iDamageType
    ' Cloned so the two modifiers do not share one requirement object.
    loNew._oRequirement = Me._oRequirement.Clone()
    loNew._iAttribute = Me._iAttribute

    loNew._iValue = Me._iValue
    loNew._iValue2 = Me._iValue2

    Return loNew
  End Function

#Region " ToString "

  Public Overrides Function ToString() As String
    Dim lsString As String = String.Empty
    ' Needs Database.ModifierTypes to have been loaded, since ModifierTypeInfo reads the cached
    ' list directly.
    Dim lsName As String = Database.ModifierTypeInfo(Me.Type).Name

    ' Types not handled below leave the text empty before the suffixes are appended.
    Select Case Type
      Case ModifierType.Absorption
        lsString = String.Format("Received damage -{0}", Me.Value)
      Case ModifierType.Armor
        If Me.DamageType <> DamageType.All Then
          lsString = String.Format(lsName + " {0} vs {1} damage", Me.Value, Database.DamageTypeInfo(Me.DamageType).Name)
        Else
          lsString = lsName & " " & Me.Value
        End If
      Case ModifierType.ArmorPenetration
        lsString = lsName + String.Format(" +{0}%", Me.Value)
      Case ModifierType.Attribute
        lsString = String.Format("{0} +{1}", Database.PlayerAttribute(Me.AttributeType).Name, Me.Value)
      Case ModifierType.CastFasterOnCorpse
        lsString = lsName
      Case ModifierType.ConvertDamage
        lsString = String.Format("Converts damage to {0}", Database.DamageTypeInfo(Me.DamageType).Name)
      Case ModifierType.Damage
        ' Example: Value 15 and Value2 22 give the damage type name followed by " Dmg: 15-22";
        ' Value2 is the maximum here, which is why the chance suffix below skips Damage.
        lsString = String.Format("{2} Dmg: {0}-{1}", Me.Value, Me.Value2, Database.DamageTypeInfo(Me.DamageType).Name)
      Case ModifierType.DamageBonus
        lsString = lsName & " " & Me.Value & "%"
      Case ModifierType.DoubleAdrenaline
        lsString = lsName
      Case ModifierType.EnchantmentsLastLonger
        lsString = String.Format("Enchantments last {0}% longer", Me.Value)
      Case ModifierType.Energy
        lsString = lsName & " " & Me.Value
      Case ModifierType.EnergyRegeneration
        lsString = lsName & " " & Me.Value
      Case ModifierType.EnergyGainOnHit
        lsString = lsName & ": " & Me.Value
      Case ModifierType.Health
        lsString = lsName & " " & Me.Value
      Case ModifierType.HealthRegeneration
        lsString = lsName & " " & Me.Value
      Case ModifierType.ImproveSkillRecharge, ModifierType.ImproveCastTime
        lsString = lsName

        ' Reads the field rather than AttributeType, which for these two types returns the same
        ' value.
        If _iAttribute <> PlayerAttributeType.None Then
          lsString = lsString & " " & String.Format("using {0} skill", Database.PlayerAttribute(_iAttribute).Name)
        End If

      Case ModifierType.Lengthen
        lsString = String.Format("Lengthen {0} duration on foe by 33%", Database.CharacterState(Me.CharacterStateType).Name)
      Case ModifierType.LifeStealing
        lsString = String.Format(lsName + " : {0}", Me.Value)
      Case ModifierType.QuickRecovery
        lsString = String.Format("Quick recovery from {0} (-33%)", Database.CharacterState(Me.CharacterStateType).Name)
      Case ModifierType.ReduceProtection
        lsString = lsName + " " + Database.DamageTypeInfo(Me.DamageType).Name
    End Select

    ' QuickRecovery and Lengthen already name their state in the main text, so only the other
    ' types get the " while <state>" suffix.
    If Me.CharacterStateType <> PriraFen.CharacterStateType.None Then
      If Type <> ModifierType.QuickRecovery AndAlso Type <> ModifierType.Lengthen Then
        lsString = lsString + " while " + Database.CharacterState(Me.CharacterStateType).Name
      End If
    End If

    If Me.ReqLevel > 0 Then
      lsString = lsString & " " & String.Format("(req. {0} {1})", Me.ReqLevel, Database.PlayerAttribute(Me.AttributeType).Name)
    End If

    ' Example: ArmorPenetration with Value 20 and Value2 10 ends with the type name, " +20%" and "
    ' (Chance 10%)".
    If Type <> ModifierType.Damage AndAlso Me.Value2 > 0 Then
      lsString = lsString & " " & String.Format("(Chance {0}%)", Me.Value2)
    End If

    Return lsString
  End Function

#End Region

  Private Sub _RaiseChanged()
    ' The player is notified only when the _iAttribute field itself is not None; the equipment,
    ' when present, is notified of every change.
    If _oPlayer IsNot Nothing AndAlso _iAttribute <> PlayerAttributeType.None Then
      _oPlayer.RaiseEventItemsAttributeChanged()
    End If

    If _oEquipment IsNot Nothing Then
      _oEquipment.RaiseEventEquipmentChanged()
    End If
  End Sub

#Region " IXmlData "

  Public Sub Write(ByVal writer As XmlWriter)
    If Me.IsDefine Then
      With writer
        .WriteStartElement("Modifier")
        .WriteAttributeString("Type", Me.Type.ToString())

        ' Description comes from ToString, so the Database lists it uses must already be loaded
        ' before writing.
        .WriteElementString("Description", Me.ToString())

        Select Case _iModifierType
          Case ModifierType.Absorption
            .WriteElementString("Absorption", Me.Value.ToString())
          Case ModifierType.Armor
            .WriteElementString("ArmorRating", Me.Value.ToString())
          Case ModifierType.ArmorPenetration
            .WriteElementString("Value", Me.Value.ToString())
            .WriteElementString("Chance", Me.Value2.ToString())
          Case ModifierType.Attribute
            .WriteStartElement("Attribute")
            .WriteElementString("ID", Me.AttributeType.ToString())
            .WriteElementString("Value", Me.Value.ToString())
            .WriteEndElement()
            If Me.Value2 > 0 Then
              .WriteElementString("Chance", Me.Value2.ToString())
            End If
          Case ModifierType.ConvertDamage
            .WriteStartElement("Damage")
            .WriteElementString("Type", Me.DamageType.ToString())
            .WriteEndElement()
          Case ModifierType.Damage
            .WriteStartElement("Damage")
            .WriteElementString("Type", Me.DamageType.ToString())
            ' Read looks for these exact element names, so both sides must change together.
            .WriteElementString("Minimun", Me.Value.ToString())
            .WriteElementString("Maximun", Me.Value2.ToString())
            .WriteEndElement()
          Case ModifierType.DamageBonus
            .WriteElementString("Bonus", Me.Value.ToString())
          Case ModifierType.DoubleAdrenaline
            .WriteElementString("Chance", Me.Value2.ToString())
          Case ModifierType.EnchantmentsLastLonger
            .WriteElementString("Value", Me.Value.ToString())
          Case ModifierType.Energy
            .WriteElementString("Energy", Me.Value.ToString())
          Case ModifierType.EnergyRegeneration
            .WriteStartElement("Energy")
            .WriteAttributeString("Pips", Me.Value.ToString())
            .WriteEndElement()
          Case ModifierType.EnergyGainOnHit
            .WriteElementString("Value", Me.Value.ToString())
          Case ModifierType.Health
            .WriteElementString("Health", Me.Value.ToString())
          Case ModifierType.HealthRegeneration
            .WriteStartElement("Health")
            .WriteAttributeString("Pips", Me.Value.ToString())
            .WriteEndElement()
          Case ModifierType.Lengthen
            .WriteStartElement("Duration")
            .WriteElementString("TargetState", Me.CharacterStateType.ToString)
            ' Read's Duration loop skips Enhancement, so this number is not restored.
            .WriteElementString("Enhancement", 0.33.ToString)
            .WriteEndElement()
          Case ModifierType.LifeStealing
            .WriteElementString("Value", Me.Value.ToString())
          Case ModifierType.QuickRecovery
            .WriteStartElement("Duration")
            .WriteElementString("TargetState", Me.CharacterStateType.ToString)
            .WriteElementString("Enhancement", 0.33.ToString)
            .WriteEndElement()
          Case ModifierType.ReduceProtection
            .WriteStartElement("Damage")
            .WriteElementString("Type", Me.DamageType.ToString())
            .WriteEndElement()
          ' These two types write a fixed Value of 20, or 50 inside an Attribute element when an
          ' attribute is set, instead of Me.Value; reading back then stores that constant in
          ' Value.
          Case ModifierType.ImproveSkillRecharge, ModifierType.ImproveCastTime
            If Me.AttributeType = PlayerAttributeType.None Then
              .WriteElementString("Value", 20.ToString())
            Else
              .WriteStartElement("Attribute")
              .WriteElementString("ID", Me.AttributeType.ToString())
              .WriteElementString("Value", 50.ToString())
              .WriteEndElement()
            End If
            .WriteElementString("Chance", Me.Value2.ToString)
          Case Else
            .WriteElementString("Value", Me.Value.ToString())
            .WriteElementString("Chance", Me.Value2.ToString())
        End Select
        ' ReduceProtection keeps its damage type in the requirement through the DamageType
        ' property; it is written in the Damage element above, and Read puts it back there.
        If Me.Type <> ModifierType.ReduceProtection Then
          _oRequirement.Write(writer)
        End If

        .WriteEndElement()
      End With
    End If
  End Sub

  Public Sub Read(ByVal reader As XmlReader)
    ' Type is applied before anything else because its setter resets all other fields; Enum.Parse
    ' throws if the attribute is missing or names no ModifierType.
    Me.Type = CType([Enum].Parse(GetType(ModifierType), reader.GetAttribute("Type")), ModifierType)

    ' Reads until the reader reaches the Modifier end element or the end of file. Recognized
    ' elements are consumed with ReadElementString, and anything else is stepped over one node at
    ' a time with Read.
    Do While Not (reader.Name = "Modifier" AndAlso reader.NodeType = XmlNodeType.EndElement) AndAlso reader.ReadState <> ReadState.EndOfFile
      Select Case True
        Case (reader.Name = "ArmorRating" AndAlso reader.NodeType = XmlNodeType.Element)
          Me.Value = CInt(reader.ReadElementString())
        ' The inner loop reads the nested Type, Minimun and Maximun children through the routed
        ' properties and stops on the Damage end element, which the outer loop then steps past
        ' through its Case Else.
        Case (reader.Name = "Damage" AndAlso reader.NodeType = XmlNodeType.Element)
          reader.Read()
          Do While Not (reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "Damage") AndAlso reader.ReadState <> ReadState.EndOfFile
            Select Case True
              Case (reader.Name = "Type")
                Me.DamageType = CType([Enum].Parse(GetType(DamageType), reader.ReadElementString()), DamageType)
              Case (reader.Name = "Minimun")
                Me.Value = CInt(reader.ReadElementString())
              Case (reader.Name = "Maximun")
                Me.Value2 = CInt(reader.ReadElementString())
              Case Else
                reader.Read()
            End Select
          Loop
        Case (reader.Name = "Attribute" AndAlso reader.NodeType = XmlNodeType.Element)
          reader.Read()
          Do While Not (reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "Attribute") AndAlso reader.ReadState <> ReadState.EndOfFile
            Select Case True
              Case (reader.Name = "ID")
                Me.AttributeType = CType([Enum].Parse(GetType(PlayerAttributeType), reader.ReadElementString()), PlayerAttributeType)
              Case (reader.Name = "Value")
                Me.Value = CInt(reader.ReadElementString())
              Case Else
                reader.Read()
            End Select
          Loop
        Case (reader.Name = "Energy" AndAlso reader.NodeType = XmlNodeType.Element)
          ' A Pips attribute, as Write emits for EnergyRegeneration, supplies the value and Read
          ' moves past the empty element; otherwise the element text is the value, as Write emits
          ' for Energy.
          If reader.AttributeCount > 0 Then
            Dim lsPips As String = reader.GetAttribute("Pips")
            If lsPips IsNot Nothing Then Me.Value = CInt(lsPips)
            reader.Read()
          Else
            Me.Value = CInt(reader.ReadElementString())
          End If

        Case (reader.Name = "Health" AndAlso reader.NodeType = XmlNodeType.Element)
          If reader.AttributeCount > 0 Then
            Dim lsPips As String = reader.GetAttribute("Pips")
            If lsPips IsNot Nothing Then
              Me.Value = CInt(lsPips)
              reader.Read()
            End If
          Else
            Me.Value = CInt(reader.ReadElementString())
          End If
        Case (reader.Name = "Absorption" AndAlso reader.NodeType = XmlNodeType.Element)
          Me.Value = CInt(reader.ReadElementString())
        Case (reader.Name = "Value" AndAlso reader.NodeType = XmlNodeType.Element)
          Me.Value = CInt(reader.ReadElementString())
        Case (reader.Name = "Chance" AndAlso reader.NodeType = XmlNodeType.Element)
          Me.Value2 = CInt(reader.ReadElementString())
        Case (reader.Name = "Bonus" AndAlso reader.NodeType = XmlNodeType.Element)
          Me.Value = CInt(reader.ReadElementString())
        Case (reader.Name = "Duration" AndAlso reader.NodeType = XmlNodeType.Element)
          reader.Read()
          Do While Not (reader.NodeType = XmlNodeType.EndElement AndAlso reader.Name = "Duration") AndAlso reader.ReadState <> ReadState.EndOfFile
            Select Case True
              Case (reader.Name = "Value" AndAlso reader.NodeType = XmlNodeType.Element)
                Me.Value = CInt(reader.ReadElementString())
              Case (reader.Name = "TargetState" AndAlso reader.NodeType = XmlNodeType.Element)
                Dim lsState As String = reader.ReadElementString()
                ' An unknown state name falls back to KnockedDown instead of throwing.
                If [Enum].IsDefined(GetType(CharacterStateType), lsState) Then
                  Me.CharacterStateType = CType([Enum].Parse(GetType(CharacterStateType), lsState), CharacterStateType)
                Else
                  Me.CharacterStateType = CharacterStateType.KnockedDown
                End If


              Case Else
                reader.Read()
            End Select
          Loop
        Case (reader.Name = "Requirement" AndAlso reader.NodeType = XmlNodeType.Element)
          _oRequirement.Read(reader)
        Case Else
          reader.Read()
      End Select
    Loop

    ' Steps past the Modifier end element so the caller's reader sits on the following node.
    reader.Read()
  End Sub

#End Region

End Class
