' Represents one piece of gear with its modifiers, class requirements, crafting cost and attached
' sub parts (rune and upgrades), and serialises it to and from XML. CalculateModifierValue does
' most of the work: it sums matching modifiers on this piece and recursively on each sub part.
' Match and FilterRequirement are built on that sum or on the same modifier and requirement lists.
' Sub parts are changed through the private SubEquipment property, which raises EquipmentChanged
' and notifies the owning Player. Setting a rune also re-evaluates which runes of the same Class,
' across the player's armor slots, keep their bonus active.
Imports System.Xml
Imports System.Collections.Generic

#Region "Equipment"
Partial Public Class Equipment
	Implements ICloneable, ISearchable
#Region "Init"
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal voPlayer As Player)
		MyBase.New()
		_oPlayer = voPlayer
	End Sub

	Public Sub New(ByVal viEquipmentType As EquipmentType)
		MyBase.New()
		_iType = viEquipmentType
	End Sub

	Public Event EquipmentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
	''' <summary>
	''' Raises the event with no sender or arguments, then tells the owning player, if there is one,
	''' that its equipment changed, so listeners on either object can refresh.
	''' </summary>
	Public Sub RaiseEventEquipmentChanged()
		RaiseEvent EquipmentChanged(Nothing, Nothing)

		If _oPlayer IsNot Nothing Then
			_oPlayer.RaiseEventPlayerChanged("Equipment")
		End If
	End Sub
#End Region

	Private _oPlayer As Player
	Private _iType As EquipmentType
	Private _iRarety As RaretyType = RaretyType.White
	Private _iWeaponType As WeaponType
	Private _sCode As String = String.Empty
	Private _sName As String = String.Empty
	Private _oModifier As New ArrayList
	Private _oEquipmentPart As New ArrayList
	Private _oRequirements As New ArrayList
	Private _oCrafting As Crafting
	Private _sImageCode As String = String.Empty
	Private _sClass As String = String.Empty
	''' <summary>
	''' When false, CalculateModifierValue ignores this piece's own modifiers except negative Health
	''' ones; _SetInactiveBonus sets it on runes.
	''' </summary>
	Private _bActiveBonus As Boolean = True
	Private _bReadOnly As Boolean = True
	Public Property [ReadOnly]() As Boolean
		Get
			Return _bReadOnly
		End Get
		Set(ByVal Value As Boolean)
			_bReadOnly = Value
		End Set
	End Property

#Region "Property"
	Public Property Type() As EquipmentType
		Get
			Return _iType
		End Get
		Set(ByVal Value As EquipmentType)
			_iType = Value
		End Set
	End Property

	Public Property WeaponType() As WeaponType
		Get
			Return _iWeaponType
		End Get
		Set(ByVal Value As WeaponType)
			_iWeaponType = Value
		End Set
	End Property

	Public Property Player() As Player
		Get
			Return _oPlayer
		End Get
		Set(ByVal Value As Player)
			_oPlayer = Value
		End Set
	End Property

	Public Property RaretyType() As RaretyType
		Get
			Return _iRarety
		End Get
		Set(ByVal Value As RaretyType)
			_iRarety = Value
		End Set
	End Property

	Public Property Code() As String
		Get
			Return _sCode
		End Get
		Set(ByVal Value As String)
			_sCode = Value
		End Set
	End Property

	Public Property Name() As String
		Get
			Return _sName
		End Get
		Set(ByVal Value As String)
			' Renaming a piece that already has a name gives it a new Code built from the cleaned
			' new name plus a new GUID. The first name set on a blank piece leaves Code alone, so
			' Clone and Read keep the Code they assign.
			If _sName <> Value Then
				If _sName <> String.Empty Then
					_sCode = Common.CleanName(Value) & System.Guid.NewGuid.ToString
				End If
				_sName = Value
			End If
		End Set
	End Property

#Region "Modifier"
	Public ReadOnly Property Modifiers() As Modifier()
		Get
			Return _oModifier.ToArray(GetType(Modifier))
		End Get
	End Property

	Default Public ReadOnly Property Modifier(ByVal viIndex As Integer) As Modifier
		Get
			' Reading past the end pads the list with new modifiers owned by this piece and its
			' player, so index n always exists; Read relies on this to fill slots in order.
			While viIndex >= _oModifier.Count
				_oModifier.Add(New Modifier(_oPlayer, Me))
			End While
			Return _oModifier.Item(viIndex)
		End Get
	End Property
#End Region

#Region "RequirementALL"
	Public ReadOnly Property Requirements() As ArrayList
		Get
			Return _oRequirements
		End Get
	End Property
#End Region

#Region "Requirement Class"
	Public Property RequirementClass() As PlayerClassType
		Get
			' Returns the class of the first requirement that names a specific class, or All when
			' none does.
			Dim oRequirement As Requirement
			For Each oRequirement In _oRequirements
				If oRequirement.ClassType <> PlayerClassType.All Then
					Return oRequirement.ClassType
				End If
			Next
			Return PlayerClassType.All
		End Get
		Set(ByVal Value As PlayerClassType)
			' All removes only the first class-specific requirement; returning right after Remove
			' also stops enumerating the list that was just changed.
			If Value = PlayerClassType.All Then
				Dim oRequirement As Requirement
				For Each oRequirement In _oRequirements
					If oRequirement.ClassType <> PlayerClassType.All Then
						_oRequirements.Remove(oRequirement)
						Return
					End If
				Next
			Else
				' Otherwise the first class-specific requirement is retargeted, and a new Class
				' requirement is added only when none exists.
				Dim oRequirement As Requirement
				For Each oRequirement In _oRequirements
					If oRequirement.ClassType <> PlayerClassType.All Then
						oRequirement.ClassType = Value
						Return
					End If
				Next
				oRequirement = New Requirement(RequirementType.Class)
				oRequirement.ClassType = Value
				_oRequirements.Add(oRequirement)
			End If
		End Set
	End Property
#End Region

	Public Property Crafting() As Crafting
		Get
			' Created on first access, so this getter never returns Nothing and Write always
			' reaches Crafting.Write, which itself skips an undefined cost.
			If _oCrafting Is Nothing Then
				_oCrafting = New Crafting
			End If
			Return _oCrafting
		End Get
		Set(ByVal Value As Crafting)
			_oCrafting = Value
		End Set
	End Property

	Public ReadOnly Property IsArmor() As Boolean
		Get
			Return EquipmentTypeInfo.IsArmor(_iType)
		End Get
	End Property

	Public ReadOnly Property IsWeapon() As Boolean
		Get
			Return EquipmentTypeInfo.IsWeapon(_iType)
		End Get
	End Property

	Public ReadOnly Property IsShield() As Boolean
		Get
			Return EquipmentTypeInfo.IsShield(_iType)
		End Get
	End Property

	Public ReadOnly Property IsTwoHand() As Boolean
		Get
			Return WeaponType = WeaponType.FlatBow OrElse _
			  WeaponType = WeaponType.HornBow OrElse _
			  WeaponType = WeaponType.LongBow OrElse _
			  WeaponType = WeaponType.RecurveBow OrElse _
			  WeaponType = WeaponType.ShortBow OrElse _
			  WeaponType = WeaponType.Staff OrElse _
			  WeaponType = WeaponType.Hammer
		End Get
	End Property

	Public ReadOnly Property IsValidForClass(ByVal viPlayerClassType As PlayerClassType) As Boolean
		Get
			' With no requirements any class passes; otherwise any requirement naming a different
			' specific class rejects the piece, while All requirements never do.
			If Me.Requirements Is Nothing OrElse Me.Requirements.Count = 0 Then
				Return True
			Else
				Dim oRequirement As Requirement
				For Each oRequirement In Me.Requirements
					If oRequirement.ClassType <> PlayerClassType.All _
					  AndAlso oRequirement.ClassType <> viPlayerClassType Then
						Return False
					End If
				Next
				Return True
			End If
		End Get
	End Property

	Public ReadOnly Property IsValidForWeapon(ByVal viWeaponType As WeaponType) As Boolean
		Get
			' Only upgrade pieces can pass. For axe, hammer, sword and staff, the upgrade's own
			' WeaponType must match; any bow accepts any upgrade; other weapon kinds give False.
			If Me.Type = EquipmentType.Upgrade1 OrElse Me.Type = EquipmentType.Upgrade2 Then
				Select Case viWeaponType
					Case WeaponType.Axe
						Return Me.WeaponType = WeaponType.Axe
					Case WeaponType.Hammer
						Return Me.WeaponType = WeaponType.Hammer
					Case WeaponType.Sword
						Return Me.WeaponType = WeaponType.Sword
					Case WeaponType.Staff
						Return Me.WeaponType = WeaponType.Staff
					Case WeaponType.ShortBow, WeaponType.LongBow, WeaponType.FlatBow, WeaponType.RecurveBow, WeaponType.HornBow
						Return True
				End Select
			End If
			Return False
		End Get
	End Property

#Region "Sub Equipment"
	Public ReadOnly Property SubEquipment() As Equipment()
		Get
			Return _oEquipmentPart.ToArray(GetType(Equipment))
		End Get
	End Property

	Public Property Upgrade1() As Equipment
		Get
			' Never Nothing: when no part of this type is attached, the private getter returns a
			' new blank piece that is not stored.
			Return SubEquipment(EquipmentType.Upgrade1)
		End Get
		Set(ByVal Value As Equipment)
			SubEquipment(EquipmentType.Upgrade1) = Value
		End Set
	End Property

	Public Property Upgrade2() As Equipment
		Get
			Return SubEquipment(EquipmentType.Upgrade2)
		End Get
		Set(ByVal Value As Equipment)
			SubEquipment(EquipmentType.Upgrade2) = Value
		End Set
	End Property

	Public Property Rune() As Equipment
		Get
			Return SubEquipment(EquipmentType.Rune)
		End Get
		Set(ByVal Value As Equipment)
			' The rune is cloned, so the stored part is separate from the caller's object; the
			' clone starts with its bonus active until _SetInactiveBonus runs.
			If Value IsNot Nothing Then
				Value = Value.Clone()
			End If
			SubEquipment(EquipmentType.Rune) = Value
			_SetInactiveBonus()
		End Set
	End Property

	Private Sub _SetInactiveBonus()
		' Walks the owning player's armor slots in EquipmentType order. The first rune found for
		' each non-empty Class keeps its bonus, and each later rune with that Class is switched
		' off; for example, two runes of one Class leave only the one in the earlier slot active.
		' Runes with an empty Class are left as they are, and nothing happens without a player.
		If _oPlayer IsNot Nothing Then
			Dim oClasses As New Hashtable
			Dim iEquipmentType As EquipmentType
			Dim oEquipment As Equipment
			For Each iEquipmentType In System.Enum.GetValues(GetType(EquipmentType))
				If EquipmentTypeInfo.IsArmor(iEquipmentType) Then
					oEquipment = _oPlayer.Equipment(iEquipmentType).Rune
					If oEquipment.[Class] <> String.Empty Then
						If oClasses.ContainsKey(oEquipment.[Class]) Then
							oEquipment._bActiveBonus = False
						Else
							oClasses.Add(oEquipment.[Class], Nothing)
							oEquipment._bActiveBonus = True
						End If
					End If
				End If
			Next
		End If
	End Sub

	Private Property SubEquipment(ByVal viEquipmentType As EquipmentType) As Equipment
		Get
			' Returns the attached part with that Type; when there is none, it returns a new blank
			' piece without storing it, so edits made to that piece are not kept.
			Dim oEquipment As Equipment
			For Each oEquipment In _oEquipmentPart
				If oEquipment.Type = viEquipmentType Then
					Return oEquipment
				End If
			Next
			Return New Equipment(viEquipmentType)
		End Get
		Set(ByVal Value As Equipment)
			Dim oEquipment As Equipment
			' Removes at most one existing part of that type and leaves the loop at once because
			' the list changed; assigning Nothing therefore just detaches the part. Each
			' assignment raises EquipmentChanged.
			For Each oEquipment In _oEquipmentPart
				If oEquipment.Type = viEquipmentType Then
					_oEquipmentPart.Remove(oEquipment)
					Exit For
				End If
			Next
			If Value IsNot Nothing Then
				_oEquipmentPart.Add(Value)
			End If
			RaiseEventEquipmentChanged()
		End Set
	End Property

	Public ReadOnly Property IsDefine() As Boolean
		Get
			' A piece counts as defined when it has a non-empty name other than the placeholder
			' None, or any defined modifier; Write emits nothing otherwise.
			If Me.Name IsNot Nothing AndAlso Me.Name.Length > 0 AndAlso Me.Name <> "None" Then
				Return True
			End If
			Dim oModifier As Modifier
			For Each oModifier In _oModifier
				If oModifier.IsDefine Then
					Return True
				End If
			Next
			Return False
		End Get
	End Property

	Public Property ImageCode() As String
		Get
			Return _sImageCode
		End Get
		Set(ByVal Value As String)
			_sImageCode = Value
		End Set
	End Property

	Public Property [Class]() As String
		Get
			Return _sClass
		End Get
		Set(ByVal Value As String)
			_sClass = Value
		End Set
	End Property

	Public Function CalculateModifierValue(ByVal voModifier As Modifier, ByVal voPlayer As Player) As Integer
		' Shortcut that requires Type, AttributeType and DamageType all to match.
		Return CalculateModifierValue(voModifier, voPlayer, True, True, True)
	End Function

	Public Function CalculateModifierValue(ByVal voModifier As Modifier, ByVal voPlayer As Player, ByVal vbValidType As Boolean, ByVal vbValidAttributeType As Boolean, ByVal vbValidDamageType As Boolean) As Integer
		Dim iValue As Integer = 0
		Dim bValid As Boolean = True
		Dim oMod As Modifier
		For Each oMod In Modifiers()
			' Setting a flag to False drops that field from the comparison, so passing all three
			' as False sums every modifier.
			If oMod.Type = voModifier.Type OrElse Not vbValidType Then
				If oMod.AttributeType = voModifier.AttributeType OrElse Not vbValidAttributeType Then
					If oMod.DamageType = voModifier.DamageType OrElse Not vbValidDamageType Then
						' With the bonus inactive, only Health penalties still count; for example,
						' Health +30 and Health -20 on a switched-off rune give -20.
						If Me._bActiveBonus OrElse (oMod.Type = ModifierType.Health AndAlso oMod.Value < 0) Then
							' Modifiers tied to a character state or carrying a non-zero second
							' value are conditional and are not added here.
							If oMod.CharacterStateType = CharacterStateType.None AndAlso oMod.Value2 = 0 Then
								bValid = True
							Else
								bValid = False
							End If
							' When a player is given, a modifier tied to an attribute needs the
							' player's total in that attribute to reach ReqLevel, except Attribute
							' modifiers, which always count; for example, ReqLevel 9 against a
							' total of 8 skips it. Without a player, no requirement is checked.
							If bValid AndAlso voPlayer IsNot Nothing AndAlso oMod.AttributeType <> PlayerAttributeType.None Then
								If oMod.Type = ModifierType.Attribute Then
									bValid = True
								ElseIf voPlayer.AttributeTotal(oMod.AttributeType) >= oMod.ReqLevel Then
									bValid = True
								Else
									bValid = False
								End If
							End If
							If bValid Then
								iValue += oMod.Value
							Else
								' Resets the flag for the next modifier.
								bValid = True
							End If
						End If
					End If
				End If
			End If
		Next
		Dim oEquipment As Equipment
		' Sub parts add their own totals recursively with the same filters, each using its own
		' bonus state.
		For Each oEquipment In SubEquipment()
			If oEquipment IsNot Nothing Then
				iValue += oEquipment.CalculateModifierValue(voModifier, voPlayer, vbValidType, vbValidAttributeType, vbValidDamageType)
			End If
		Next
		Return iValue
	End Function

	''' <summary>
	''' Copies Code, Name, rarity, crafting, requirements, modifiers (re-parented to the copy), Class
	''' and Type. Weapon type, image, sub parts and player keep their defaults.
	''' </summary>
	Public Function Clone() As Object Implements ICloneable.Clone
		Dim oEquipment As New Equipment
		' Code survives because the copy's name starts empty, so setting Name does not regenerate
		' it; the Crafting getter supplies an empty cost if the source had none.
		oEquipment.Code = Code
		oEquipment.Name = Name
		oEquipment.RaretyType = RaretyType
		oEquipment.Crafting = Crafting.Clone()
		Dim oRequirement As Requirement
		For Each oRequirement In Requirements
			oEquipment.Requirements.Add(oRequirement.Clone)
		Next
		Dim oModifier As Modifier
		For Each oModifier In Modifiers
			oEquipment._oModifier.Add(oModifier.Clone(oEquipment))
		Next
		oEquipment.[Class] = [Class]
		oEquipment.Type = Type

		Return oEquipment
	End Function

	Public Function Match(ByVal voEquipment As Equipment) As Boolean
		Return Equipment.Match(Me, voEquipment)
	End Function

	Public Shared Function Match(ByVal voEquipment1 As Equipment, ByVal voEquipment2 As Equipment) As Boolean
		' Two pieces match when their Type and modifier count agree and, for each modifier of the
		' first piece, both give the same total without a player. Attribute requirements are
		' therefore ignored, and sub-part values are included.
		If voEquipment1.Type <> voEquipment2.Type OrElse _
		  voEquipment1.Modifiers.Length <> voEquipment2.Modifiers.Length Then
			Return False
		Else
			Dim oModifier As Modifier

			For Each oModifier In voEquipment1.Modifiers
				If voEquipment1.CalculateModifierValue(oModifier, Nothing) <> voEquipment2.CalculateModifierValue(oModifier, Nothing) Then
					Return False
				End If
			Next
			Return True
		End If
	End Function
#End Region
	Public Sub Read(ByVal reader As XmlReader, ByVal vsEndTag As String)
		Dim iModifierIndex As Integer = 0
		' Runs until the end tag named vsEndTag or end of file, and leaves that end tag for the
		' caller.
		While (reader.NodeType <> XmlNodeType.EndElement OrElse reader.Name <> vsEndTag) AndAlso _
		  reader.ReadState <> System.Xml.ReadState.EndOfFile
			If reader.Name = "Name" Then
				Me.Name = reader.ReadElementString
			ElseIf reader.Name = "ID" Then
				Me.Code = reader.ReadElementString
			ElseIf reader.Name = "Modifier" AndAlso reader.NodeType = XmlNodeType.Element Then
				' Modifiers fill slots 0, 1, 2 and so on in document order through the growing
				' indexer.
				Dim oModifier As Modifier = Me.Modifier(iModifierIndex)
				oModifier.Read(reader)
				iModifierIndex += 1
			ElseIf reader.Name = "Rarety" AndAlso reader.NodeType = XmlNodeType.Element Then
				Me.RaretyType = DirectCast([Enum].Parse(GetType(RaretyType), reader.ReadElementString), RaretyType)
			ElseIf reader.Name = "Rune" AndAlso reader.NodeType = XmlNodeType.Element Then
				' Steps into the Rune element and reads its children with a recursive call that
				' stops at the matching end tag; the Rune setter then clones the result and
				' rechecks rune bonuses.
				Dim oRune As New Equipment
				oRune.Type = EquipmentType.Rune
				reader.Read()
				oRune.Read(reader, "Rune")
				Me.Rune = oRune
			ElseIf (reader.Name = "Upgrade1" OrElse reader.Name = "Upgrade2") AndAlso reader.NodeType = XmlNodeType.Element Then
				' The slot type is parsed from the element name itself, and the new part replaces
				' any existing part of that type.
				Dim oUpgrade As New Equipment(CType([Enum].Parse(GetType(EquipmentType), reader.Name), EquipmentType))
				reader.Read()
				oUpgrade.Read(reader, oUpgrade.Type.ToString)
				SubEquipment(oUpgrade.Type) = oUpgrade
			ElseIf reader.Name = "Class" AndAlso reader.NodeType = XmlNodeType.Element Then
				Me.[Class] = reader.ReadElementString
			ElseIf reader.Name = "Requirement" AndAlso reader.NodeType = XmlNodeType.Element Then
				Dim oRequirement As New Requirement
				oRequirement.Read(reader)
				Requirements.Add(oRequirement)
			ElseIf reader.Name = "Crafting" AndAlso reader.NodeType = XmlNodeType.Element Then
				Dim oCrafting As New Crafting
				oCrafting.Read(reader)
				Me.Crafting = oCrafting
			ElseIf reader.Name = EquipmentType.Chest.ToString Then
				Me.Type = EquipmentType.Chest
				reader.Read()
			ElseIf reader.Name = EquipmentType.Feet.ToString Then
				Me.Type = EquipmentType.Feet
				reader.Read()
			ElseIf reader.Name = EquipmentType.Hands.ToString Then
				Me.Type = EquipmentType.Hands
				reader.Read()
			ElseIf reader.Name = EquipmentType.Head.ToString Then
				Me.Type = EquipmentType.Head
				reader.Read()
			ElseIf reader.Name = EquipmentType.Legs.ToString Then
				Me.Type = EquipmentType.Legs
				reader.Read()
			ElseIf reader.Name = EquipmentType.Shield.ToString Then
				Me.Type = EquipmentType.Shield
				reader.Read()
			ElseIf reader.Name = EquipmentType.Weapon.ToString Then
				Me.Type = EquipmentType.Weapon
				reader.Read()
			ElseIf reader.Name = "Type" AndAlso reader.NodeType = XmlNodeType.Element Then
				' Here Type means the weapon kind; a name that is not a WeaponType member makes
				' Enum.Parse throw.
				Me.WeaponType = DirectCast([Enum].Parse(GetType(WeaponType), reader.ReadElementString), WeaponType)
			Else
				reader.Read()
			End If
		End While
	End Sub

	Public Sub Write(ByVal writer As XmlWriter)
		If Me.IsDefine Then
			' The outer element is named after Type, matching the slot names Read recognises;
			' armor adds an inner Armor element, which is closed before the outer one.
			writer.WriteStartElement(Type.ToString)
			If IsArmor Then
				writer.WriteStartElement("Armor")
			End If
			If Code IsNot Nothing AndAlso Code.Length > 0 Then
				writer.WriteElementString("ID", Code)
			End If
			writer.WriteElementString("Rarety", Me.RaretyType.ToString)
			If Name IsNot Nothing AndAlso Name.Length > 0 Then
				writer.WriteElementString("Name", Name)
			End If
			If [Class] <> String.Empty Then writer.WriteElementString("Class", [Class])
			' WeaponType is written only for weapons, and only when it is a defined member, so the
			' text is a member name Read can parse.
			If IsWeapon AndAlso [Enum].IsDefined(GetType(WeaponType), Me.WeaponType) Then
				writer.WriteElementString("Type", Me.WeaponType.ToString)
			End If

			Dim oModifier As Modifier
			For Each oModifier In Modifiers
				oModifier.Write(writer)
			Next

			Dim oEquipment As Equipment
			' Sub parts write themselves, named by their own Type, and write nothing when they are
			' not defined.
			For Each oEquipment In SubEquipment
				If oEquipment IsNot Nothing Then
					oEquipment.Write(writer)
				End If
			Next

			Dim oRequirement As Requirement
			For Each oRequirement In Requirements
				oRequirement.Write(writer)
			Next

			If Me.Crafting IsNot Nothing Then
				Crafting.Write(writer)
			End If

			If IsArmor Then
				writer.WriteEndElement()
			End If
			writer.WriteEndElement()
		End If
	End Sub

	Public Function Match(ByVal vsSearchTokens() As String) As Boolean Implements ISearchable.Match
		Dim bMatch As Boolean = True
		Dim sToken As String
		' Every non-empty token must appear in the lowercased name or in some modifier's
		' lowercased text; the first token found in neither ends the search with False. Tokens are
		' compared as given, so they must already be lowercase to match, and an empty list
		' matches.
		For Each sToken In vsSearchTokens
			If sToken <> String.Empty Then
				If Name.ToLower.IndexOf(sToken) <> -1 Then
					bMatch = True
				Else
					bMatch = False
					Dim oModifier As Modifier
					For Each oModifier In Modifiers
						If oModifier.ToString.ToLower.IndexOf(sToken) <> -1 Then
							bMatch = True
							Exit For
						End If
					Next
					If Not bMatch Then
						Exit For
					End If
				End If
			End If
		Next
		Return bMatch
	End Function

	Public Shared Function FilterRequirement(ByVal voEquipments As IEnumerable, ByVal voPlayer As Player) As ArrayList
		Dim oResults As New ArrayList
		Dim iClass As PlayerClassType
		' Keeps pieces whose class requirement is All or one of the player's two classes, and
		' whose modifiers with a ReqLevel and an attribute are all within the player's attribute
		' totals; for example, ReqLevel 12 against a total of 10 drops the piece. voPlayer must
		' not be Nothing.
		For Each oEquipment As Equipment In voEquipments
			iClass = oEquipment.RequirementClass
			If iClass = PlayerClassType.All OrElse iClass = voPlayer.PrimaryClass OrElse iClass = voPlayer.SecondaryClass Then
				Dim bValid As Boolean = True
				For Each oModifier As Modifier In oEquipment.Modifiers
					If oModifier.ReqLevel <> 0 AndAlso oModifier.AttributeType <> PlayerAttributeType.None AndAlso oModifier.ReqLevel > voPlayer.AttributeTotal(oModifier.AttributeType) Then
						bValid = False
						Exit For
					End If
				Next
				If bValid Then
					oResults.Add(oEquipment)
				End If
			End If
		Next
		Return oResults

	End Function
#End Region
End Class
#End Region
