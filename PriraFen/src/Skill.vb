' Models a skill and its effects as XML-serializable records, and derives from them display text,
' adjusted energy costs and cast times, damage and duration totals, NPC locations and search
' matches. A Skill owns an ordered list of Effect objects. Each Effect stores, per effect value
' type, an integer array indexed by attribute level, plus bit masks of effect kinds and
' conditions. Description placeholders {n} are filled from _SkillLevel, which flattens the present
' arrays of all effects in list order, so description text and effect layout must agree. Several
' read-only properties build their result once and keep it in a field; only the Name and
' Description setters clear any of these caches, so effects, linked attribute and Database must be
' ready before first reads.
#Region " Skill "
''' <summary>
''' XmlInclude lets the serializer handle the Effect objects held in the untyped Effects ArrayList.
''' </summary>
<Serializable(), System.Xml.serialization.XmlInclude(GetType(Effect))> _
Public Class Skill
    Implements ISearchable
    Implements ISearchableEx

    Public Const MaxSkillPoint As Integer = 20
    ''' <summary>
    ''' Attribute level used for the upper end of description ranges and by the parameterless Damage
    ''' and Duration, so every present effect value array needs at least thirteen entries, indexes 0
    ''' to 12.
    ''' </summary>
    Public Const DefaultAttributeLevel As Integer = 12

    ''' <summary>
    ''' Root of the page path that Folder builds.
    ''' </summary>
    Private Const PAGE_PREFIX_SKILL As String = "/Library/"

    ''' <summary>
    ''' Wraps each placeholder in DescriptionHtml, so the filled value or range is highlighted on
    ''' the page.
    ''' </summary>
    Public Const HtmlHighlightStart As String = "<span class=hlt>"
    Public Const HtmlHighlightEnd As String = "</span>"

#Region "Fields"
    Private _sCode As String
    Private _iId As Integer
    Private _sName As String = String.Empty
    Private _sDescription As String = String.Empty
    Private _fEnergyCost As Single
    Private _iEnergyArrow As Integer
    Private _fCastTime As Single
    Private _iRechargeTime As Integer
    Private _iAdrenaline As Integer
    ''' <summary>
    ''' These field defaults match the DefaultValue attributes on the properties, so a value that
    ''' XmlSerializer omits on write because it equals the default reads back unchanged.
    ''' </summary>
    Private _iLinkedAttribute As PlayerAttributeType = PlayerAttributeType.None
    Private _iSkillType As SkillType = SkillType.Spell
    Private _bElite As Boolean
    Private _iCampaign As Campaign = Campaign.Core

    ''' <summary>
    ''' Effects in order; this order fixes placeholder numbering in descriptions through
    ''' _SkillLevel, and GetEffect grows the list on demand.
    ''' </summary>
    Private _oEffects As New ArrayList
    ''' <summary>
    ''' Filled once by Npcs from Database.NpcListing and never cleared.
    ''' </summary>
    Private _oNpcs As ArrayList
    ''' <summary>
    ''' Filled once by PlaceNpc from Npcs and never cleared.
    ''' </summary>
    Private _oLocation() As PlaceNpc

    ''' <summary>
    ''' Cache for the parameterless DescriptionWithValue; the Description setter clears it, but
    ''' changes to effects do not.
    ''' </summary>
    Private _sDescWithValue As String
    ''' <summary>
    ''' Cache for DisplayName; only the Name setter clears it, so LinkedAttribute should be final
    ''' before DisplayName is first read.
    ''' </summary>
    Private _sClassAttributeTitle As String

    ''' <summary>
    ''' Caches for Folder and Url, built from LinkedAttribute and Name on first read and never
    ''' cleared afterwards.
    ''' </summary>
    Private _sFolder As String
    Private _sUrl As String
#End Region

#Region "Methods"

    Public Property Code() As String
        Get
            Return _sCode
        End Get
        Set(ByVal Value As String)
            _sCode = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer skips Name, so it is neither read from nor written to the serialized skill
    ''' data.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property Name() As String
        Get
            Return _sName
        End Get
        Set(ByVal Value As String)
            _sName = Value

            ' Reset class attribute title in case the player class need
            ' to be updated
            _sClassAttributeTitle = Nothing
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property DisplayName() As String
        Get
            ' Builds the title once from the owning class name, or the literal "_all" prefix when
            ' the attribute belongs to every class, then the attribute name, then the skill name:
            ' for class C, attribute A and skill S the result is "C A S".
            If (_sClassAttributeTitle Is Nothing) Then
                If (PlayerAttribute.PlayerClassType = PriraFen.PlayerClassType.All) Then
                    _sClassAttributeTitle = "_all " & PlayerAttribute.Name & " " & Name
                Else
                    _sClassAttributeTitle = Database.PlayerClass(PlayerAttribute.PlayerClassType).Name _
                        & " " & PlayerAttribute.Name & " " & Name
                End If
            End If

            Return _sClassAttributeTitle
        End Get
    End Property

    Public ReadOnly Property Display() As String
        Get
            ' Unlike DisplayName this is rebuilt on each read, so it follows later changes to
            ' LinkedAttribute.
            Return Name & " (" & Database.PlayerAttribute(LinkedAttribute).Name & ")"
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property Description() As String
        Get
            Return _sDescription
        End Get
        Set(ByVal Value As String)
            ' Clears the cached DescriptionWithValue only when the text really changes.
            If Value <> _sDescription Then
                _sDescription = Value
                _sDescWithValue = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property DescriptionWithValue() As String
        Get
            ' Avoid to re-generate this all the time
            If _sDescWithValue Is Nothing Then
                ' Fills each placeholder with a range from attribute level 0 to
                ' DefaultAttributeLevel in two formatting passes. Each {i} becomes "{i}..#i#". The
                ' first Format fills {i} with level-0 values and leaves the #i# markers as text.
                ' The markers are then turned back into {i}, and the second Format fills them with
                ' level-12 values. With "Deals {0} damage" and a damage array holding 5 at index 0
                ' and 17 at index 12, the result is "Deals 5..17 damage".
                Dim oStringBuilder As New System.Text.StringBuilder(Description)
                Dim iIndex As Integer

                ' Only placeholders {0} to {10} get a range; a higher index is filled once, with
                ' its level-0 value only.
                For iIndex = 0 To 10
                    oStringBuilder.Replace("{" & iIndex & "}", "{" & iIndex & "}..#" & iIndex & "#")
                Next

                ' _SkillLevel must supply at least one more value than the highest placeholder
                ' index, otherwise String.Format throws FormatException.
                oStringBuilder = New System.Text.StringBuilder(String.Format(oStringBuilder.ToString, _SkillLevel(0)))

                For iIndex = 0 To 10
                    oStringBuilder.Replace("#" & iIndex & "#", "{" & iIndex & "}")
                Next

                ' Stored so later reads skip both passes until Description is given a different
                ' text.
                _sDescWithValue = String.Format(oStringBuilder.ToString, _SkillLevel(DefaultAttributeLevel))
            End If

            Return _sDescWithValue
        End Get
    End Property

    Public ReadOnly Property DescriptionWithValue(ByVal voPlayer As Player) As String
        Get
            ' Uses the player's total in this skill's linked attribute; a total of 0 returns the
            ' range form.
            Return DescriptionWithValue(voPlayer.AttributeTotal(LinkedAttribute))
        End Get
    End Property

    Public ReadOnly Property DescriptionWithValue(ByVal viAttributeLevel As Integer) As String
        Get
            ' Level 0 returns the cached range text instead of the level-0 values, so a player
            ' without points sees "5..17" rather than "5".
            If (viAttributeLevel = 0) Then
                Return Me.DescriptionWithValue
            End If

            Try
                ' Fills each placeholder with the single value for this level; every present
                ' effect array must be longer than viAttributeLevel.
                Return String.Format(Description, _SkillLevel(viAttributeLevel))
            Catch oException As System.FormatException
                ' Logs the skill code, level and raw description before rethrowing, so a
                ' placeholder with no matching effect value can be traced to its skill.
                LogFile.Log("Error while getting description of skill " & Code & " for attribute level " _
                    & viAttributeLevel & Environment.NewLine & "Description was: " & Description, oException)

                Throw oException
            End Try
        End Get
    End Property

	Public ReadOnly Property DescriptionHtml() As String
		Get
			' Same two-pass range fill as DescriptionWithValue, but each range is wrapped in the
			' highlight span and nothing is cached: for the values above, "{0}" becomes "<span
			' class=hlt>5..17</span>".
			Dim oStringBuilder As New System.Text.StringBuilder(Description)
			Dim iIndex As Integer

			For iIndex = 0 To 10
				' The markers sit inside the span, so both ends of the range end up highlighted
				' together.
				oStringBuilder.Replace("{" & iIndex & "}", HtmlHighlightStart & "{" & iIndex & "}..#" & iIndex & "#" & HtmlHighlightEnd)
			Next

			oStringBuilder = New System.Text.StringBuilder(String.Format(oStringBuilder.ToString, _SkillLevel(0)))

			For iIndex = 0 To 10
				oStringBuilder.Replace("#" & iIndex & "#", "{" & iIndex & "}")
			Next

			Return String.Format(oStringBuilder.ToString, _SkillLevel(DefaultAttributeLevel))
		End Get
	End Property

	Public ReadOnly Property DescriptionHtml(ByVal voPlayer As Player) As String
		Get
			' Unlike DescriptionWithValue(Player), a total of 0 is not turned into a range; it
			' shows the level-0 values highlighted.
			Return Me.DescriptionHtml(voPlayer.AttributeTotal(LinkedAttribute))
		End Get
	End Property

	Public ReadOnly Property DescriptionHtml(ByVal viAttributeLevel As Integer) As String
		Get
			Dim oStringBuilder As New System.Text.StringBuilder(Description)
			Dim iIndex As Integer

			For iIndex = 0 To 10
				' Single pass: each {i} from 0 to 10 is wrapped in the highlight span and then
				' filled with the value at this level.
				oStringBuilder.Replace("{" & iIndex & "}", HtmlHighlightStart & "{" & iIndex & "}" & HtmlHighlightEnd)
			Next

			Return String.Format(oStringBuilder.ToString, _SkillLevel(viAttributeLevel))
		End Get
	End Property


    <System.ComponentModel.DefaultValue(PlayerAttributeType.None)> _
    Public Property LinkedAttribute() As PlayerAttributeType
        Get
            Return _iLinkedAttribute
        End Get
        Set(ByVal Value As PlayerAttributeType)
            _iLinkedAttribute = Value
        End Set
    End Property

    Public ReadOnly Property PlayerAttribute() As PlayerAttribute
        Get
            ' Looked up in Database on each read rather than stored.
            Return Database.PlayerAttribute(LinkedAttribute)
        End Get
    End Property

    <System.ComponentModel.DefaultValue(SkillType.Spell)> _
    Public Property SkillType() As SkillType
        Get
            Return _iSkillType
        End Get
        Set(ByVal Value As SkillType)
            _iSkillType = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    Public Property Elite() As Boolean
        Get
            Return _bElite
        End Get
        Set(ByVal Value As Boolean)
            _bElite = Value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as an XML attribute named ID instead of a child element.
    ''' </summary>
    <Xml.Serialization.XmlAttribute("ID")> Public Property Id() As Integer
        Get
            Return _iId
        End Get
        Set(ByVal Value As Integer)
            _iId = Value
        End Set
    End Property

    Public Property Campaign() As Campaign
        Get
            Return _iCampaign
        End Get
        Set(ByVal Value As Campaign)
            _iCampaign = Value
        End Set
    End Property

    Public ReadOnly Property Folder() As String
        Get
            If (_sFolder Is Nothing) Then
                ' Built once from the prefix, the class web name and the attribute web name, each
                ' followed by a slash: class web name c and attribute web name a give
                ' "/Library/c/a/".
                _sFolder = PAGE_PREFIX_SKILL & PlayerClass.WebName & "/" _
                          & Database.PlayerAttribute(LinkedAttribute).WebName & "/"
            End If
            Return _sFolder
        End Get
    End Property
    Public ReadOnly Property Url() As String
        Get
            If (_sUrl Is Nothing) Then
                ' Appends the skill's web name and the common file extension to Folder, so skill
                ' web name s gives "/Library/c/a/s" followed by that extension.
                _sUrl = Folder & WebName & Common.FILE_EXTENTION
            End If
            Return _sUrl
        End Get
    End Property

    Public ReadOnly Property PlayerClass() As PlayerClass
        Get
            ' Resolves the class that owns the linked attribute through two Database lookups on
            ' each read.
            Return Database.PlayerClass(Database.PlayerAttribute(LinkedAttribute).PlayerClassType)
        End Get
    End Property

    Public ReadOnly Property WebName() As String
        Get
            ' Derived from Name on every read, although Url keeps the value it built first.
            Return Common.WebName(Name)
        End Get
    End Property

#End Region

#Region " Energy related methods "
    Public ReadOnly Property EnergyCostAdjusted(ByVal voPlayer As Player) As Single
        Get
            ' Energy cost depends on the player's Expertise total, not on the skill's linked
            ' attribute.
            Return EnergyCostAdjusted(voPlayer.AttributeTotal(PlayerAttributeType.Expertise))
        End Get
    End Property

    Public ReadOnly Property EnergyCostAdjusted(ByVal viExpertiseLevel As Integer) As Single
        Get
            ' Factor 1 keeps the base cost for types outside the list below, such as the default
            ' Spell. Example: cost 10 at Expertise 12 gives 1 - 0.48 = 0.52, so an adjusted cost
            ' of 5.2. The final CInt rounds halves to the even neighbour, so 0.125 would become
            ' 0.12.
            Dim dFactor As Double = 1

            If Me.SkillType = SkillType.Attack _
                OrElse Me.SkillType = SkillType.Glyph _
                OrElse Me.SkillType = SkillType.MeleeAttack _
                OrElse Me.SkillType = SkillType.NatureRitual _
                OrElse Me.SkillType = SkillType.Preparation _
                OrElse Me.SkillType = SkillType.Shout _
                OrElse Me.SkillType = SkillType.Skill _
                OrElse Me.SkillType = SkillType.Stance _
                OrElse Me.SkillType = SkillType.BowAttack _
                OrElse Me.SkillType = SkillType.AxeAttack _
                OrElse Me.SkillType = SkillType.SwordAttack _
                OrElse Me.SkillType = SkillType.HammerAttack _
                OrElse Me.SkillType = SkillType.Trap Then

                ' Each level takes off 4%, with no clamping. Level 25 gives 0, and higher levels
                ' give a negative cost.
                dFactor = dFactor - (0.04 * viExpertiseLevel)
            End If

            ' Rounds to two decimals by scaling to hundredths.
            Return (CInt((_fEnergyCost * dFactor) * 100)) / 100
        End Get
    End Property

    Public Property EnergyCost() As Single
        Get
            Return _fEnergyCost
        End Get
        Set(ByVal Value As Single)
            _fEnergyCost = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(0)> _
    Public Property EnergyArrow() As Integer
        Get
            Return _iEnergyArrow
        End Get
        Set(ByVal Value As Integer)
            _iEnergyArrow = Value
        End Set
    End Property

#End Region

#Region " Timing related methods "

    Public ReadOnly Property CastTimeAdjusted(ByVal voPlayer As Player) As Single
        Get
            ' Cast time depends on the player's Fast Casting total, not on the linked attribute.
            Return CastTimeAdjusted(voPlayer.AttributeTotal(PlayerAttributeType.FastCasting))
        End Get
    End Property

    Public ReadOnly Property CastTimeAdjusted(ByVal viAttributeFastCastingLevel As Integer) As Single
        Get
            Dim fFactor As Single = 1

            ' Signets keep their base cast time; other types follow the table, from 1.0 at level 1
            ' down to 0.52 at level 16. Example: a cast time of 2 at level 12 gives 2 * 0.62 =
            ' 1.24.
            If Me.SkillType <> SkillType.Signet Then
                ' Levels outside 1 to 16, including 0, leave the cast time unchanged.
                Select Case viAttributeFastCastingLevel
                    Case 1 : fFactor = 1.0
                    Case 2 : fFactor = 0.96
                    Case 3 : fFactor = 0.92
                    Case 4 : fFactor = 0.88
                    Case 5 : fFactor = 0.84
                    Case 6 : fFactor = 0.81
                    Case 7 : fFactor = 0.77
                    Case 8 : fFactor = 0.74
                    Case 9 : fFactor = 0.71
                    Case 10 : fFactor = 0.68
                    Case 11 : fFactor = 0.65
                    Case 12 : fFactor = 0.62
                    Case 13 : fFactor = 0.59
                    Case 14 : fFactor = 0.57
                    Case 15 : fFactor = 0.55
                    Case 16 : fFactor = 0.52
                    Case Else : fFactor = 1
                End Select
            End If

            ' Because it is Single we are sure that rounding up will give the correct result
            Return (CInt((_fCastTime * fFactor) * 100)) / 100
        End Get
    End Property

    Public Property CastTime() As Single
        Get
            Return _fCastTime
        End Get
        Set(ByVal Value As Single)
            _fCastTime = Value
        End Set
    End Property

    Public Property RechargeTime() As Integer
        Get
            Return _iRechargeTime
        End Get
        Set(ByVal Value As Integer)
            _iRechargeTime = Value
        End Set
    End Property
#End Region

#Region " Adrenaline related methods "
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Adrenaline() As Integer
        Get
            Return _iAdrenaline
        End Get
        Set(ByVal Value As Integer)
            _iAdrenaline = Value
        End Set
    End Property
#End Region

#Region " Condition "

    ''' <summary>
    ''' Tells if the skill can affect any of the effects with this condition.
    ''' </summary>
    ''' <param name="viCondition">Condition to check</param>
    Public Property ConditionAffected(ByVal viCondition As CharacterStateType) As Boolean
        Get
            ' True when any effect has every bit of viCondition set; a skill without effects
            ' returns False.
            Dim oEffect As Effect

            For Each oEffect In _oEffects
                If oEffect.ConditionAffected(viCondition) Then
                    Return True
                End If
            Next

            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Applies the flag to every effect; with no effects nothing is stored, so the getter
            ' still returns False afterwards.
            Dim oEffect As Effect

            For Each oEffect In _oEffects
                oEffect.ConditionAffected(viCondition) = Value
            Next
        End Set
    End Property

#End Region

#Region " Effects "
    Public Function GetEffect(ByVal viIndex As Integer) As Effect
        ' Appends new effects parented to this skill until the index exists, so GetEffect(2) on an
        ' empty list creates three effects.
        While viIndex >= _oEffects.Count
            _oEffects.Add(New Effect(Me))
        End While

        Return CType(_oEffects.Item(viIndex), Effect)
    End Function

    Public Property Effects() As ArrayList
        Get
            Return _oEffects
        End Get
        Set(ByVal Value As ArrayList)
            ' Replacing the list does not set ParentSkill on the new effects.
            _oEffects = Value
        End Set
    End Property

    Public ReadOnly Property Damage() As Integer
        Get
            Return Damage(DefaultAttributeLevel)
        End Get
    End Property

    Public ReadOnly Property Damage(ByVal voPlayer As Player) As Integer
        Get
            Return Damage(voPlayer.AttributeTotal(LinkedAttribute))
        End Get
    End Property

    Public ReadOnly Property Damage(ByVal viAttributeLevel As Integer) As Integer
        Get
            ' An Effects list set to Nothing gives a damage of 0.
            If _oEffects Is Nothing Then
                Return 0
            End If

            Dim oEffect As Effect
            Dim iDamage As Integer

            For Each oEffect In _oEffects
                ' Sums the signed Damage values of effects that target enemies; other targets are
                ' ignored, and an effect without a Damage array adds 0. Two enemy effects with 10
                ' and 5 at this level give 15.
                If oEffect.Affect = Target.Ennemy Then
                    iDamage += oEffect.EffectValue(EffectValueType.Damage, viAttributeLevel)
                End If
            Next

            Return iDamage
        End Get
    End Property

    Public ReadOnly Property Duration() As Integer
        Get
            Return Duration(DefaultAttributeLevel)
        End Get
    End Property

    Public ReadOnly Property Duration(ByVal voPlayer As Player) As Integer
        Get
            Return Duration(voPlayer.AttributeTotal(LinkedAttribute))
        End Get
    End Property

    Public ReadOnly Property Duration(ByVal viAttributeLevel As Integer) As Integer
        Get
            Dim oEffect As Effect
            Dim iDuration As Integer

            For Each oEffect In _oEffects
                ' Takes the longest duration among the effects rather than a sum; because it
                ' starts from 0, no effects or only negative values give 0.
                iDuration = Math.Max(iDuration, oEffect.EffectValue(EffectValueType.Duration, viAttributeLevel))
            Next

            Return iDuration
        End Get
    End Property

    Private Function _SkillLevel(ByVal viAttributeLevel As Integer) As Object()
        Dim oValues As New ArrayList
        Dim oEffect As Effect
        Dim iEffectValueType As EffectValueType
        Dim iValue As Integer

        ' Flattens values into the order that description placeholders index: effects in list
        ' order, and within each effect the value types that have an array, in the ascending order
        ' of underlying enum values that Enum.GetValues returns. An effect with Damage and
        ' Duration followed by one with HealthGain yields three entries, the first effect's two
        ' values and then the HealthGain value as {2}.
        For Each oEffect In _oEffects
            For Each iEffectValueType In System.Enum.GetValues(GetType(EffectValueType))
                If Not oEffect.EffectValues(iEffectValueType) Is Nothing Then
                    ' Values are stored without sign and as strings; the attribute level must be a
                    ' valid index into each present array.
                    iValue = Math.Abs(oEffect.EffectValue(iEffectValueType, viAttributeLevel))
                    oValues.Add(iValue.ToString)
                End If
            Next
        Next

        Return oValues.ToArray
    End Function
#End Region

#Region "Npc having skill"
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property Npcs() As ArrayList
        Get
            ' Scans every NPC once and keeps those whose skill list contains this code, in the
            ' listing's enumeration order; the list is never rebuilt.
            If _oNpcs Is Nothing Then
                _oNpcs = New ArrayList

                For Each oNpc As Npc In Database.NpcListing.Values
                    If oNpc.Skills.Contains(Code) Then
                        _oNpcs.Add(oNpc)
                    End If
                Next
            End If

            Return _oNpcs
        End Get
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property PlaceNpc() As PlaceNpc()
        Get
            If _oLocation Is Nothing Then
                Dim oPlaceNpcs As New ArrayList
                Dim sLastPlaceCode As String = String.Empty
                Dim oNpc As Npc
                Dim oPlaceNpc As PlaceNpc
                Dim iIndex As Integer

                For Each oNpc In Me.Npcs
                    For iIndex = 0 To oNpc.Places.Length - 1
                        ' Only consecutive entries with the same place code are merged: place
                        ' codes A, A, B, A give three entries A, B, A.
                        If sLastPlaceCode <> oNpc.Places(iIndex).Code Then
                            oPlaceNpc = New PlaceNpc
                            oPlaceNpc.Npc = oNpc
                            oPlaceNpc.Place = oNpc.Places(iIndex).Place

                            oPlaceNpcs.Add(oPlaceNpc)
                        End If
                        sLastPlaceCode = oNpc.Places(iIndex).Code
                    Next

                    ' Reset for each NPC, so NPCs that share a place each get their own entry.
                    sLastPlaceCode = String.Empty
                Next

                ' Sorted by PlaceNpcComparer and stored as a typed array, which every later read
                ' returns.
                oPlaceNpcs.Sort(New PlaceNpcComparer)
                _oLocation = oPlaceNpcs.ToArray(GetType(PlaceNpc))
            End If

            Return _oLocation
        End Get
    End Property

#End Region

#Region " Search "
    Public Function Match(ByVal vsSearchTokens() As String) As Boolean Implements ISearchable.Match
        Dim bCurrent As Boolean = True
        Dim sToken As String

        ' Every token must match, so the tokens combine as a logical AND, and an empty token array
        ' returns True. Field text is lowered but tokens are not, so tokens should already be
        ' lowercase.
        For Each sToken In vsSearchTokens
            ' "elite" matches an elite skill directly; on a non-elite skill it falls through to
            ' the text checks and still matches if the word appears in the name, description,
            ' attribute or type.
            If Me.Elite And sToken = "elite" Then
                bCurrent = True
            ElseIf sToken = "-elite" Then
                bCurrent = Not Me.Elite
                If Not bCurrent Then Exit For
            ElseIf Name.ToLower.IndexOf(sToken) <> -1 _
                OrElse Description.ToLower.IndexOf(sToken) <> -1 _
                OrElse LinkedAttribute.ToString.ToLower.IndexOf(sToken) <> -1 Then

                ' LinkedAttribute.ToString gives the enum member name, so the attribute is matched
                ' by its identifier, not by its display name.
                bCurrent = True
            ElseIf sToken = String.Empty Then
                ' An empty token is already caught by the name check above, because IndexOf of an
                ' empty string returns 0.
                bCurrent = True
            ElseIf SkillTypeInfo.Desc(Me.SkillType).ToLower.IndexOf(sToken) <> -1 Then
                ' The type is matched through its SkillTypeInfo description text.
                bCurrent = True
            Else
                bCurrent = False
                Exit For
            End If
        Next

        Return bCurrent
    End Function
    Public Function MatchEx(ByVal vsSearchTokens() As String) As Boolean Implements ISearchableEx.MatchEx
        ' The skill's own match comes first; otherwise the whole token set must match a single NPC
        ' or a single place where the skill is found. Reading PlaceNpc here builds the NPC and
        ' location caches on first use.
        If Match(vsSearchTokens) Then
            Return True
        End If

        Dim oLocation As PlaceNpc

        For Each oLocation In Me.PlaceNpc
            If oLocation.Npc.Match(vsSearchTokens) _
                OrElse oLocation.Place.Match(vsSearchTokens) Then

                Return True
            End If
        Next

        Return False
    End Function

    Public Overrides Function ToString() As String
        Return Name
    End Function
#End Region
End Class
#End Region

#Region " Effect "
<Serializable()> _
Public Class Effect
    ''' <summary>
    ''' Set by the Skill constructor overload and by GetEffect; an effect made with the
    ''' parameterless constructor, as XmlSerializer does, starts with Nothing here.
    ''' </summary>
    Private _oParentSkill As Skill

    ''' <summary>
    ''' These defaults match the DefaultValue attributes of Affect, LandType and AreaOfEffects.
    ''' </summary>
    Private _iTarget As Target = Target.Ennemy
    Private _iLandType As LandType = LandType.Range
    Private _iAreaOfEffect As AreaOfEffect = AreaOfEffect.Target
    ''' <summary>
    ''' Maps an EffectValueType to an Integer array indexed by attribute level. XmlSerializer cannot
    ''' write a Hashtable, so each value type is exposed below as its own array property.
    ''' </summary>
    Private _oEffectWithValue As New Hashtable
    ''' <summary>
    ''' Bit masks read and changed by ConditionAffected and EffectAffected.
    ''' </summary>
    Private _iCondition As CharacterStateType
    Private _iEffect As EffectType
    
    ''' <summary>
    ''' ParentSkill stays Nothing until it is set.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' XmlIgnore keeps the serializer from following this back-reference into the skill, which
    ''' would form a cycle.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property ParentSkill() As Skill
        Get
            Return _oParentSkill
        End Get
        Set(ByVal Value As Skill)
            _oParentSkill = Value
        End Set
    End Property

    ''' <summary>
    ''' Used by GetEffect to tie a new effect to its skill.
    ''' </summary>
    Public Sub New(ByVal voSkill As Skill)
        _oParentSkill = voSkill
    End Sub

    <System.ComponentModel.DefaultValue(Target.Ennemy)> _
    Public Property Affect() As Target
        Get
            Return _iTarget
        End Get
        Set(ByVal Value As Target)
            _iTarget = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(LandType.Range)> _
    Public Property LandType() As LandType
        Get
            Return _iLandType
        End Get
        Set(ByVal Value As LandType)
            _iLandType = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(AreaOfEffect.Target)> _
    Public Property AreaOfEffects() As AreaOfEffect
        Get
            Return _iAreaOfEffect
        End Get
        Set(ByVal Value As AreaOfEffect)
            _iAreaOfEffect = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the default property. It returns 0 for a value type with no array. Otherwise the
    ''' array must have more than viAttributeLevel entries.
    ''' </summary>
    Default Public ReadOnly Property EffectValue(ByVal viEffectValueType As EffectValueType, _
                                                 ByVal viAttributeLevel As Integer) As Integer
        Get
            ' Returns the stored value with its sign; Skill._SkillLevel takes the absolute value
            ' itself.
            If _oEffectWithValue.ContainsKey(viEffectValueType) Then
                Return CType(Me._oEffectWithValue(viEffectValueType), Integer())(viAttributeLevel)
            End If

            Return 0
        End Get
    End Property

    Public Property EffectValues(ByVal viEffectValueType As EffectValueType) As Integer()
        Get
            If _oEffectWithValue.ContainsKey(viEffectValueType) Then
                ' Returns the stored array itself, so changing its elements changes this effect.
                Return CType(_oEffectWithValue.Item(viEffectValueType), Integer())
            End If

            Return Nothing
        End Get
        Set(ByVal Value As Integer())
            ' Adds the key on first assignment and replaces the array after that; assigning
            ' Nothing keeps the key with no array, which _SkillLevel treats the same as an absent
            ' type.
            If _oEffectWithValue.ContainsKey(viEffectValueType) Then
                _oEffectWithValue.Item(viEffectValueType) = Value
            Else
                _oEffectWithValue.Add(viEffectValueType, Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each of these array properties is a typed view of one entry in the value table, so the
    ''' serializer can read and write every value type by name.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    Public Property EnergyGains() As Integer()
        Get
            Return EffectValues(EffectValueType.EnergyGain)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.EnergyGain) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property EnergyArrowGains() As Integer()
        Get
            Return EffectValues(EffectValueType.EnergyArrowGain)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.EnergyArrowGain) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property HealthGains() As Integer()
        Get
            Return EffectValues(EffectValueType.HealthGain)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.HealthGain) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property HealthArrows() As Integer()
        Get
            Return EffectValues(EffectValueType.HealthArrow)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.HealthArrow) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property HitsPSacrifices() As Integer()
        Get
            Return EffectValues(EffectValueType.HitsPSacrifice)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.HitsPSacrifice) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Adrenalines() As Integer()
        Get
            Return EffectValues(EffectValueType.Adrenaline)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Adrenaline) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Durations() As Integer()
        Get
            Return EffectValues(EffectValueType.Duration)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Duration) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Movements() As Integer()
        Get
            Return EffectValues(EffectValueType.Movement)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Movement) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Damages() As Integer()
        Get
            Return EffectValues(EffectValueType.Damage)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Damage) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property AdditionalDamages() As Integer()
        Get
            Return EffectValues(EffectValueType.AdditionalDamage)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.AdditionalDamage) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Armors() As Integer()
        Get
            Return EffectValues(EffectValueType.Armor)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Armor) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Blocks() As Integer()
        Get
            Return EffectValues(EffectValueType.Block)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Block) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Evades() As Integer()
        Get
            Return EffectValues(EffectValueType.Evade)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Evade) = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    Public Property Parrys() As Integer()
        Get
            Return EffectValues(EffectValueType.Parry)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Parry) = Value
        End Set
    End Property
    
    <System.ComponentModel.DefaultValue("")> _
    Public Property HitMisss() As Integer()
        Get
            Return EffectValues(EffectValueType.HitMiss)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.HitMiss) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("")> _
    Public Property Specials() As Integer()
        Get
            Return EffectValues(EffectValueType.Special)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Special) = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("")> _
    Public Property Special2s() As Integer()
        Get
            Return EffectValues(EffectValueType.Special2)
        End Get
        Set(ByVal Value As Integer())
            EffectValues(EffectValueType.Special2) = Value
        End Set
    End Property

#Region " Effect "

    Public Property EffectAffected(ByVal viEffectType As EffectType) As Boolean
        Get
            ' True only when every bit of viEffectType is set: with a mask of 5, testing 4 gives
            ' True and testing 2 gives False, and a zero argument always gives True.
            Return (_iEffect And viEffectType) = viEffectType
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                _iEffect = _iEffect Or viEffectType
            Else
                ' Clears just the given bits and leaves the others set.
                _iEffect = _iEffect And (Not viEffectType)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Named wrappers over single bits of the effect mask, so each bit is serialized as its own
    ''' Boolean.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property CureCondition() As Boolean
        Get
            Return EffectAffected(EffectType.CureCondition)
        End Get
        Set(ByVal Value As Boolean)
            EffectAffected(EffectType.CureCondition) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    Public Property IgnoreArmor() As Boolean
        Get
            Return EffectAffected(EffectType.IgnoreArmor)
        End Get
        Set(ByVal Value As Boolean)
            EffectAffected(EffectType.IgnoreArmor) = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    Public Property ExploitCorpse() As Boolean
        Get
            Return EffectAffected(EffectType.ExploitCorpse)
        End Get
        Set(ByVal Value As Boolean)
            EffectAffected(EffectType.ExploitCorpse) = Value
        End Set
    End Property


#End Region

#Region " CharacterStateType "

    Public Property ConditionAffected(ByVal viCondition As CharacterStateType) As Boolean
        Get
            ' Same all-bits test as EffectAffected, applied to the condition mask.
            Return (_iCondition And viCondition) = viCondition
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                _iCondition = _iCondition Or viCondition
            Else
                _iCondition = _iCondition And (Not viCondition)
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(CharacterStateType.None)> _
    Public Property AllCondition() As CharacterStateType
        Get
            ' Raw condition mask: setting it replaces all bits at once, while ConditionAffected
            ' changes only the bits it is given.
            Return _iCondition
        End Get
        Set(ByVal Value As CharacterStateType)
            _iCondition = Value
        End Set
    End Property
#End Region
End Class
#End Region
