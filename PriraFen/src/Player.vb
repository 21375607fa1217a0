''' <summary>
''' One character: name, classes, level, attributes, two skill bars and equipment. A change marks it
''' dirty and raises PlayerChanged, except while Init is False (during Read, or from New(False)
''' until Read ends).
''' </summary>
Public Class Player

#Region " Member "
   Public Event PlayerChanged(ByVal sender As Object, ByVal e As EventArgs)
   Public Event ClassChanged(ByVal sender As Object, ByVal e As EventArgs)
   Public Event AttributeChanged(ByVal sender As Object, ByVal e As EventArgs)

   Private Const NUMBER_TOOLBAR As Integer = 2
   Private Const NUMBER_SKILL_PER_TOOLBAR As Integer = 8
   Private Const MAX_LEVEL As Integer = 20
   Private Const MAX_ITEMS_ATTRIBUTE As Integer = 4
   Private Const QUEST_ATTRIBUTE_POINTS As Integer = 15
   Private Const TEMPLATE_TYPE As Integer = 14
   Private Const TEMPLATE_ALPHABET As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"

   Private _sName As String = String.Empty
   Private _sNote As String = String.Empty
   Private _iLevel As Integer = MAX_LEVEL
   Private _iPrimaryClass As PlayerClassType = PlayerClassType.Warrior
   Private _iSecondaryClass As PlayerClassType = PlayerClassType.Monk
   Private _bQuestSecondaryJobChange As Boolean
   Private _bQuestForgottenOneCompleted As Boolean
   Private _iAttribute([Enum].GetValues(GetType(PlayerAttributeType)).Length - 1) As Integer
   Private _iItemsAttribute(_iAttribute.Length - 1) As Integer
   Private _sToolBarSkill(NUMBER_TOOLBAR - 1, NUMBER_SKILL_PER_TOOLBAR - 1) As String
   Private _oEquipment(EquipmentType.Shield) As Equipment
   Private _bDirty As Boolean = False
   Private _bInit As Boolean = True

#End Region

#Region " Constructor "
   Public Sub New()
      Me.New(True)
   End Sub

   ''' <summary>
   ''' New(False) makes a player that Read is about to fill: it takes no default name and raises
   ''' nothing until Read ends.
   ''' </summary>
   Public Sub New(ByVal vbInit As Boolean)
      _bInit = vbInit
      If vbInit Then _sName = Database.NextCharacterName()
   End Sub

   ''' <summary>
   ''' Same character when both save to the same file; a Nothing slot is never the same.
   ''' </summary>
   Public Shared Function SamePlayer(ByVal voPlayer1 As Player, ByVal voPlayer2 As Player) As Boolean
      If voPlayer1 Is Nothing OrElse voPlayer2 Is Nothing Then Return False
      Return voPlayer1 Is voPlayer2 OrElse SamePlayer(voPlayer1, voPlayer2.Name)
   End Function

   Public Shared Function SamePlayer(ByVal voPlayer As Player, ByVal vsCharacterName As String) As Boolean
      If voPlayer Is Nothing OrElse vsCharacterName Is Nothing Then Return False
      Return String.Compare(voPlayer.FileName, FileNameReplaceInvalidChar(vsCharacterName) & ".xml", True) = 0
   End Function
#End Region

#Region " Property "
   Public Property Init() As Boolean
      Get
         Return _bInit
      End Get
      Set(ByVal value As Boolean)
         _bInit = value
      End Set
   End Property

   Public Property Dirty() As Boolean
      Get
         Return _bDirty
      End Get
      Set(ByVal value As Boolean)
         If _bInit Then
            _bDirty = value
            If value Then RaiseEvent PlayerChanged(Me, EventArgs.Empty)
         End If
      End Set
   End Property

   Public Property Name() As String
      Get
         Return _sName
      End Get
      Set(ByVal value As String)
         ' Stored cleaned, like Account and Team, since the name is also the file name.
         If value Is Nothing Then value = String.Empty
         value = FileNameReplaceInvalidChar(value)
         If value <> _sName Then
            _sName = value
            RaiseEventPlayerChanged("Name")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The file name under the character folder, as Database.LoadCharacter builds it from the name.
   ''' </summary>
   Public ReadOnly Property FileName() As String
      Get
         Return FileNameReplaceInvalidChar(_sName) & ".xml"
      End Get
   End Property

   Public Property Note() As String
      Get
         Return _sNote
      End Get
      Set(ByVal value As String)
         If value <> _sNote Then
            _sNote = value
            RaiseEventPlayerChanged("Note")
         End If
      End Set
   End Property

   Public Property Level() As Integer
      Get
         Return _iLevel
      End Get
      Set(ByVal value As Integer)
         value = Math.Max(1, Math.Min(MAX_LEVEL, value))
         If value <> _iLevel Then
            _iLevel = value
            RaiseEventPlayerChanged("Level")
         End If
      End Set
   End Property

   ''' <summary>
   ''' The two classes stay distinct: taking the secondary class as primary swaps them. Attributes
   ''' the new pair cannot hold drop to 0.
   ''' </summary>
   Public Property PrimaryClass() As PlayerClassType
      Get
         Return _iPrimaryClass
      End Get
      Set(ByVal value As PlayerClassType)
         If value <> _iPrimaryClass Then
            If value = _iSecondaryClass Then _iSecondaryClass = _iPrimaryClass
            _iPrimaryClass = value
            _CheckAttributes()
            RaiseEventPlayerChanged("Class")
         End If
      End Set
   End Property

   Public Property SecondaryClass() As PlayerClassType
      Get
         Return _iSecondaryClass
      End Get
      Set(ByVal value As PlayerClassType)
         If value <> _iSecondaryClass Then
            If value = _iPrimaryClass Then _iPrimaryClass = _iSecondaryClass
            _iSecondaryClass = value
            _CheckAttributes()
            RaiseEventPlayerChanged("Class")
         End If
      End Set
   End Property

   ''' <summary>
   ''' For example "W/Mo", from the language texts of both classes.
   ''' </summary>
   Public ReadOnly Property ClassAbbreviated() As String
      Get
         Return Database.PlayerClass(_iPrimaryClass).Abbreviated & "/" & Database.PlayerClass(_iSecondaryClass).Abbreviated
      End Get
   End Property

   Public Property QuestSecondaryJobChange() As Boolean
      Get
         Return _bQuestSecondaryJobChange
      End Get
      Set(ByVal value As Boolean)
         If value <> _bQuestSecondaryJobChange Then
            _bQuestSecondaryJobChange = value
            RaiseEventPlayerChanged("Quest")
         End If
      End Set
   End Property

   Public Property QuestForgottenOneCompleted() As Boolean
      Get
         Return _bQuestForgottenOneCompleted
      End Get
      Set(ByVal value As Boolean)
         If value <> _bQuestForgottenOneCompleted Then
            _bQuestForgottenOneCompleted = value
            RaiseEventPlayerChanged("Quest")
         End If
      End Set
   End Property
#End Region

#Region " Attribute "
   ''' <summary>
   ''' The rank bought with attribute points, 0 to 12.
   ''' </summary>
   Public Property Attribute(ByVal viAttributeType As PlayerAttributeType) As Integer
      Get
         Return _iAttribute(viAttributeType)
      End Get
      Set(ByVal value As Integer)
         value = Math.Max(0, Math.Min(Common.AttributeCost.Length - 1, value))
         If value <> _iAttribute(viAttributeType) Then
            _iAttribute(viAttributeType) = value
            RaiseEventPlayerChanged("Attribute")
         End If
      End Set
   End Property

   Public ReadOnly Property Attribute(ByVal voAttribute As PlayerAttribute) As Integer
      Get
         If voAttribute Is Nothing Then Return 0
         Return _iAttribute(voAttribute.Type)
      End Get
   End Property

   ''' <summary>
   ''' The bonus of runes and items, 0 to 4. With custom equipment it is what the equipment gives;
   ''' otherwise it is the number set here. Setting it while custom equipment is used keeps every
   ''' bonus the equipment gave as a number and takes the equipment off.
   ''' </summary>
   Public Property ItemsAttribute(ByVal viAttributeType As PlayerAttributeType) As Integer
      Get
         If UseCustomEquipment Then
            Return _EquipmentValue(New Modifier(ModifierType.Attribute, viAttributeType))
         End If
         Return _iItemsAttribute(viAttributeType)
      End Get
      Set(ByVal value As Integer)
         value = Math.Max(0, Math.Min(MAX_ITEMS_ATTRIBUTE, value))
         If UseCustomEquipment Then
            For liType As Integer = 0 To _iItemsAttribute.Length - 1
               _iItemsAttribute(liType) = Math.Min(MAX_ITEMS_ATTRIBUTE, ItemsAttribute(liType))
            Next
            Array.Clear(_oEquipment, 0, _oEquipment.Length)
         ElseIf value = _iItemsAttribute(viAttributeType) Then
            Return
         End If
         _iItemsAttribute(viAttributeType) = value
         RaiseEventPlayerChanged("Equipment")
      End Set
   End Property

   Public ReadOnly Property AttributeTotal(ByVal viAttributeType As PlayerAttributeType) As Integer
      Get
         Return Attribute(viAttributeType) + ItemsAttribute(viAttributeType)
      End Get
   End Property

   ''' <summary>
   ''' Points spent on the ranks, from Common.AttributeCost.
   ''' </summary>
   Public ReadOnly Property AttributePoints() As Integer
      Get
         Dim liPoints As Integer
         For Each liRank As Integer In _iAttribute
            liPoints += Common.AttributeCost(liRank)
         Next
         Return liPoints
      End Get
   End Property

   ''' <summary>
   ''' Points the level gives, from Common.AttributePoint, and 15 for each of the two quests.
   ''' </summary>
   Public ReadOnly Property AttributePointsTotal() As Integer
      Get
         Dim liPoints As Integer = Common.AttributePoint(_iLevel)
         If _bQuestSecondaryJobChange Then liPoints += QUEST_ATTRIBUTE_POINTS
         If _bQuestForgottenOneCompleted Then liPoints += QUEST_ATTRIBUTE_POINTS
         Return liPoints
      End Get
   End Property

   ''' <summary>
   ''' An attribute the pair of classes can raise: any of the primary class, and those of the
   ''' secondary class but its primary attribute. The None entries of each class never count.
   ''' </summary>
   Private Function _IsValidAttribute(ByVal voAttribute As PlayerAttribute) As Boolean
      Return _IsValidAttribute(voAttribute, _iPrimaryClass, _iSecondaryClass)
   End Function

   Private Shared Function _IsValidAttribute(ByVal voAttribute As PlayerAttribute, ByVal viPrimary As PlayerClassType, ByVal viSecondary As PlayerClassType) As Boolean
      If voAttribute.Type = PlayerAttributeType.None OrElse Not (voAttribute.IsSpecable OrElse voAttribute.IsPrimary) Then Return False
      Return voAttribute.PlayerClassType = viPrimary _
         OrElse (voAttribute.PlayerClassType = viSecondary AndAlso Not voAttribute.IsPrimary)
   End Function

   Private Sub _CheckAttributes()
      For Each loAttribute As PlayerAttribute In Database.PlayerAttributeListing.Values
         If Not _IsValidAttribute(loAttribute) Then
            _iAttribute(loAttribute.Type) = 0
            _iItemsAttribute(loAttribute.Type) = 0
         End If
      Next
   End Sub
#End Region

#Region " Skill "
   ''' <summary>
   ''' Skill codes of bar 0 or 1, slots 0 to 7; an empty slot gives "".
   ''' </summary>
   Public Property ToolBarSkill(ByVal viToolBar As Integer, ByVal viSlot As Integer) As String
      Get
         If _sToolBarSkill(viToolBar, viSlot) Is Nothing Then Return String.Empty
         Return _sToolBarSkill(viToolBar, viSlot)
      End Get
      Set(ByVal value As String)
         If value Is Nothing Then value = String.Empty
         If value <> ToolBarSkill(viToolBar, viSlot) Then
            _sToolBarSkill(viToolBar, viSlot) = value
            RaiseEventPlayerChanged("Skill")
         End If
      End Set
   End Property

   Public ReadOnly Property HasSkill() As Boolean
      Get
         Return _HasSkill(0) OrElse _HasSkill(1)
      End Get
   End Property

   ''' <summary>
   ''' True when the second bar holds a skill.
   ''' </summary>
   Public ReadOnly Property IsAlternativeConfigurationDefine() As Boolean
      Get
         Return _HasSkill(1)
      End Get
   End Property

   Private Function _HasSkill(ByVal viToolBar As Integer) As Boolean
      For liSlot As Integer = 0 To NUMBER_SKILL_PER_TOOLBAR - 1
         If ToolBarSkill(viToolBar, liSlot).Length > 0 Then Return True
      Next
      Return False
   End Function
#End Region

#Region " Equipment "
   ''' <summary>
   ''' Never Nothing: an empty slot holds a blank item of its type, owned by this player.
   ''' </summary>
   Public Property Equipment(ByVal viEquipmentType As EquipmentType) As Equipment
      Get
         If _oEquipment(viEquipmentType) Is Nothing Then _oEquipment(viEquipmentType) = _NewEquipment(viEquipmentType)
         Return _oEquipment(viEquipmentType)
      End Get
      Set(ByVal value As Equipment)
         If value Is Nothing Then value = _NewEquipment(viEquipmentType)
         value.Player = Me
         _oEquipment(viEquipmentType) = value
         RaiseEventPlayerChanged("Equipment")
      End Set
   End Property

   ''' <summary>
   ''' True once any slot holds a defined item; the item bonuses then come from the equipment.
   ''' </summary>
   Public ReadOnly Property UseCustomEquipment() As Boolean
      Get
         For Each loEquipment As Equipment In _oEquipment
            If loEquipment IsNot Nothing AndAlso loEquipment.IsDefine Then Return True
         Next
         Return False
      End Get
   End Property

   Public ReadOnly Property MaxHealth() As Integer
      Get
         Return 100 + 20 * (_iLevel - 1) + _EquipmentValue(New Modifier(ModifierType.Health))
      End Get
   End Property

   ''' <summary>
   ''' The energy of the primary class with its armour, 3 for each rank of Energy Storage, and the
   ''' equipment's Energy modifiers.
   ''' </summary>
   Public ReadOnly Property MaxEnergy() As Integer
      Get
         Return _ClassEnergy(False) + 3 * AttributeTotal(PlayerAttributeType.EnergyStorage) _
            + _EquipmentValue(New Modifier(ModifierType.Energy))
      End Get
   End Property

   ''' <summary>
   ''' In pips (arrows) as the game shows them.
   ''' </summary>
   Public ReadOnly Property EnergyRegeneration() As Integer
      Get
         Return _ClassEnergy(True) + _EquipmentValue(New Modifier(ModifierType.EnergyRegeneration))
      End Get
   End Property

   Public ReadOnly Property HealthRegeneration() As Integer
      Get
         Return _EquipmentValue(New Modifier(ModifierType.HealthRegeneration))
      End Get
   End Property

   Private Function _ClassEnergy(ByVal vbRegeneration As Boolean) As Integer
      Select Case _iPrimaryClass
         Case PlayerClassType.Warrior, PlayerClassType.Paragon : Return If(vbRegeneration, 2, 25)
         Case PlayerClassType.Ranger, PlayerClassType.Dervish : Return If(vbRegeneration, 3, 25)
         Case PlayerClassType.Assassin : Return If(vbRegeneration, 4, 25)
         Case Else : Return If(vbRegeneration, 4, 30)
      End Select
   End Function

   ''' <summary>
   ''' Sums the modifiers of voModifier's type over the slots; attribute bonuses also match the
   ''' attribute, and other types count only when their attribute requirement is met.
   ''' </summary>
   Private Function _EquipmentValue(ByVal voModifier As Modifier) As Integer
      Dim liValue As Integer
      Dim lbAttribute As Boolean = (voModifier.Type = ModifierType.Attribute)
      For Each loEquipment As Equipment In _oEquipment
         If loEquipment IsNot Nothing Then
            liValue += loEquipment.CalculateModifierValue(voModifier, If(lbAttribute, Nothing, Me), True, lbAttribute, False)
         End If
      Next
      Return liValue
   End Function

   Private Function _NewEquipment(ByVal viEquipmentType As EquipmentType) As Equipment
      Dim loEquipment As New Equipment(Me)
      loEquipment.Type = viEquipmentType
      Return loEquipment
   End Function
#End Region

#Region " Event "
   ''' <summary>
   ''' vsSource names what changed: "Class" also raises ClassChanged, and "Class", "Attribute" and
   ''' "Equipment" raise AttributeChanged. Then the player is marked dirty, which raises
   ''' PlayerChanged. Nothing is raised while Init is False.
   ''' </summary>
   Public Sub RaiseEventPlayerChanged(ByVal vsSource As String)
      If Not _bInit Then Return
      If vsSource = "Class" Then RaiseEvent ClassChanged(Me, EventArgs.Empty)
      If vsSource = "Class" OrElse vsSource = "Attribute" OrElse vsSource = "Equipment" Then
         RaiseEvent AttributeChanged(Me, EventArgs.Empty)
      End If
      Dirty = True
   End Sub

   Public Sub RaiseEventItemsAttributeChanged()
      RaiseEventPlayerChanged("Attribute")
   End Sub
#End Region

#Region " Xml "
   ''' <summary>
   ''' Reads a Character element, from the node before it up to its own end tag, where the reader
   ''' is left. Nothing is raised and the player is clean afterwards.
   ''' </summary>
   Public Sub Read(ByVal reader As XmlReader)
      Dim liType As Integer
      Dim loEquipment As Equipment

      _bInit = False
      While Not (reader.Name = "Character" AndAlso reader.NodeType = XmlNodeType.EndElement) _
      AndAlso reader.ReadState <> ReadState.EndOfFile
         If reader.NodeType <> XmlNodeType.Element Then
            reader.Read()
         Else
            Select Case reader.Name
               Case "Name" : _sName = FileNameReplaceInvalidChar(reader.ReadElementString())
               Case "Note" : _sNote = reader.ReadElementString()
               Case "Level" : _iLevel = Math.Max(1, Math.Min(MAX_LEVEL, CInt(reader.ReadElementString())))
               Case "PrimaryClass" : _iPrimaryClass = CType([Enum].Parse(GetType(PlayerClassType), reader.ReadElementString()), PlayerClassType)
               Case "SecondaryClass" : _iSecondaryClass = CType([Enum].Parse(GetType(PlayerClassType), reader.ReadElementString()), PlayerClassType)
               Case "QuestSecondaryJobChange" : _bQuestSecondaryJobChange = XmlConvert.ToBoolean(reader.ReadElementString())
               Case "QuestForgottenOneCompleted" : _bQuestForgottenOneCompleted = XmlConvert.ToBoolean(reader.ReadElementString())
               Case "Attribute"
                  liType = CInt([Enum].Parse(GetType(PlayerAttributeType), reader.GetAttribute("Type")))
                  If reader.GetAttribute("Items") IsNot Nothing Then
                     _iItemsAttribute(liType) = Math.Min(MAX_ITEMS_ATTRIBUTE, CInt(reader.GetAttribute("Items")))
                  End If
                  _iAttribute(liType) = Math.Min(Common.AttributeCost.Length - 1, CInt(reader.ReadElementString()))
               Case "Skill"
                  _sToolBarSkill(CInt(reader.GetAttribute("Bar")), CInt(reader.GetAttribute("Slot"))) = reader.ReadElementString()
               Case "Head", "Chest", "Legs", "Hands", "Feet", "Weapon", "Shield"
                  ' In its slot before it is read, so that its rune is ranked with those already
                  ' read. Equipment.Read stops on the item's end tag, which is stepped over here.
                  loEquipment = _NewEquipment(CType([Enum].Parse(GetType(EquipmentType), reader.Name), EquipmentType))
                  _oEquipment(loEquipment.Type) = loEquipment
                  loEquipment.Read(reader, reader.Name)
                  reader.Read()
               Case Else : reader.Read()
            End Select
         End If
      End While
      _bInit = True
      _bDirty = False
   End Sub

   Public Sub Write(ByVal writer As XmlWriter)
      Write(writer, False)
   End Sub

   ''' <summary>
   ''' With vbDocument the whole character file is written, the writer closed and the player marked
   ''' clean; without it only the Character element, as a team file embeds it.
   ''' </summary>
   Public Sub Write(ByVal writer As XmlWriter, ByVal vbDocument As Boolean)
      If vbDocument Then writer.WriteStartDocument(True)
      writer.WriteStartElement("Character")
      If vbDocument Then
         writer.WriteAttributeString("xmlns", "http://www.lorbenor.com/ns/GW")
         writer.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
      End If
      writer.WriteAttributeString("Link", FileName)
      writer.WriteElementString("Name", _sName)
      writer.WriteElementString("Note", _sNote)
      writer.WriteElementString("Level", _iLevel.ToString)
      writer.WriteElementString("PrimaryClass", _iPrimaryClass.ToString)
      writer.WriteElementString("SecondaryClass", _iSecondaryClass.ToString)
      writer.WriteElementString("QuestSecondaryJobChange", XmlConvert.ToString(_bQuestSecondaryJobChange))
      writer.WriteElementString("QuestForgottenOneCompleted", XmlConvert.ToString(_bQuestForgottenOneCompleted))

      writer.WriteStartElement("Attributes")
      For liType As Integer = 0 To _iAttribute.Length - 1
         If _iAttribute(liType) > 0 OrElse _iItemsAttribute(liType) > 0 Then
            writer.WriteStartElement("Attribute")
            writer.WriteAttributeString("Type", CType(liType, PlayerAttributeType).ToString)
            If _iItemsAttribute(liType) > 0 Then writer.WriteAttributeString("Items", _iItemsAttribute(liType).ToString)
            writer.WriteString(_iAttribute(liType).ToString)
            writer.WriteEndElement()
         End If
      Next
      writer.WriteEndElement()

      writer.WriteStartElement("ToolBars")
      For liToolBar As Integer = 0 To NUMBER_TOOLBAR - 1
         For liSlot As Integer = 0 To NUMBER_SKILL_PER_TOOLBAR - 1
            If ToolBarSkill(liToolBar, liSlot).Length > 0 Then
               writer.WriteStartElement("Skill")
               writer.WriteAttributeString("Bar", liToolBar.ToString)
               writer.WriteAttributeString("Slot", liSlot.ToString)
               writer.WriteString(ToolBarSkill(liToolBar, liSlot))
               writer.WriteEndElement()
            End If
         Next
      Next
      writer.WriteEndElement()

      ' Equipment.Write skips an undefined item.
      writer.WriteStartElement("Equipments")
      For Each loEquipment As Equipment In _oEquipment
         If loEquipment IsNot Nothing Then loEquipment.Write(writer)
      Next
      writer.WriteEndElement()

      writer.WriteEndElement()
      If vbDocument Then
         writer.WriteEndDocument()
         writer.Close()
         _bDirty = False
      End If
   End Sub
#End Region

#Region " Template "
   ''' <summary>
   ''' The game's template code of this build: classes, attribute ranks and the first skill bar,
   ''' as bit fields written lowest bit first, six bits to a base64 digit. Setting it reads such a
   ''' code back and throws a FormatException when it does not decode.
   ''' </summary>
   Public Property ArenaNetTemplate() As String
      Get
         Dim loBits As New System.Text.StringBuilder
         Dim loCode As New System.Text.StringBuilder
         Dim loAttributes As New ArrayList
         Dim liSkillId(NUMBER_SKILL_PER_TOOLBAR - 1) As Integer
         Dim liPrimaryId As Integer = Database.PlayerClass(_iPrimaryClass).Id
         Dim liSecondaryId As Integer = Database.PlayerClass(_iSecondaryClass).Id
         Dim liBits As Integer
         Dim liPosition As Integer

         _WriteBits(loBits, TEMPLATE_TYPE, 4)
         _WriteBits(loBits, 0, 4)
         ' Class ids take 4 + 2 * n bits.
         liBits = Math.Max(4, _BitLength(Math.Max(liPrimaryId, liSecondaryId)))
         liBits += liBits Mod 2
         _WriteBits(loBits, (liBits - 4) \ 2, 2)
         _WriteBits(loBits, liPrimaryId, liBits)
         _WriteBits(loBits, liSecondaryId, liBits)

         liBits = 4
         For Each loAttribute As PlayerAttribute In Database.PlayerAttributeListing.Values
            If _iAttribute(loAttribute.Type) > 0 AndAlso _IsValidAttribute(loAttribute) Then
               loAttributes.Add(loAttribute)
               liBits = Math.Max(liBits, _BitLength(loAttribute.Id))
            End If
         Next
         _WriteBits(loBits, loAttributes.Count, 4)
         _WriteBits(loBits, liBits - 4, 4)
         For Each loAttribute As PlayerAttribute In loAttributes
            _WriteBits(loBits, loAttribute.Id, liBits)
            _WriteBits(loBits, _iAttribute(loAttribute.Type), 4)
         Next

         liBits = 8
         For liSlot As Integer = 0 To NUMBER_SKILL_PER_TOOLBAR - 1
            Dim loSkill As Skill = Database.Skill(ToolBarSkill(0, liSlot))
            If loSkill IsNot Nothing Then liSkillId(liSlot) = loSkill.Id
            liBits = Math.Max(liBits, _BitLength(liSkillId(liSlot)))
         Next
         _WriteBits(loBits, liBits - 8, 4)
         For Each liId As Integer In liSkillId
            _WriteBits(loBits, liId, liBits)
         Next

         While loBits.Length Mod 6 <> 0
            loBits.Append("0"c)
         End While
         While liPosition < loBits.Length
            loCode.Append(TEMPLATE_ALPHABET(_ReadBits(loBits.ToString, liPosition, 6)))
         End While
         Return loCode.ToString
      End Get
      Set(ByVal value As String)
         Dim loBits As New System.Text.StringBuilder
         Dim lsBits As String
         Dim liPosition As Integer
         Dim liBits As Integer
         Dim liCount As Integer
         Dim liId As Integer
         Dim liRank As Integer
         Dim liPrimary As PlayerClassType
         Dim liSecondary As PlayerClassType
         Dim liSecondaryId As Integer
         Dim loRanks As New Hashtable
         Dim liAttribute(_iAttribute.Length - 1) As Integer
         Dim lsSkills(NUMBER_SKILL_PER_TOOLBAR - 1) As String

         If value Is Nothing OrElse value.Trim.Length = 0 Then Throw New FormatException("Empty template code")
         For Each lcDigit As Char In value.Trim
            If TEMPLATE_ALPHABET.IndexOf(lcDigit) < 0 Then Throw New FormatException("Invalid character in template code: " & lcDigit)
            _WriteBits(loBits, TEMPLATE_ALPHABET.IndexOf(lcDigit), 6)
         Next
         lsBits = loBits.ToString

         ' Older codes start with the version, without the type.
         If _ReadBits(lsBits, liPosition, 4) <> TEMPLATE_TYPE Then liPosition = 0
         If _ReadBits(lsBits, liPosition, 4) <> 0 Then Throw New FormatException("Not a skill template code")
         liBits = 4 + 2 * _ReadBits(lsBits, liPosition, 2)
         liPrimary = _ClassType(_ReadBits(lsBits, liPosition, liBits))
         liSecondaryId = _ReadBits(lsBits, liPosition, liBits)
         liSecondary = _ClassType(liSecondaryId)
         If liPrimary = 0 OrElse (liSecondaryId <> 0 AndAlso liSecondary = 0) Then Throw New FormatException("Unknown class in template code")
         ' A code without a secondary class (or with the primary twice) keeps the player's one.
         If liSecondary = 0 OrElse liSecondary = liPrimary Then
            liSecondary = If(liPrimary = _iSecondaryClass, _iPrimaryClass, _iSecondaryClass)
         End If

         liCount = _ReadBits(lsBits, liPosition, 4)
         liBits = 4 + _ReadBits(lsBits, liPosition, 4)
         For liIndex As Integer = 1 To liCount
            liId = _ReadBits(lsBits, liPosition, liBits)
            liRank = _ReadBits(lsBits, liPosition, 4)
            If liRank > Common.AttributeCost.Length - 1 Then Throw New FormatException("Attribute rank too high in template code")
            loRanks(liId) = liRank
         Next
         For Each loAttribute As PlayerAttribute In Database.PlayerAttributeListing.Values
            If loRanks.ContainsKey(loAttribute.Id) AndAlso _IsValidAttribute(loAttribute, liPrimary, liSecondary) Then
               liAttribute(loAttribute.Type) = CInt(loRanks(loAttribute.Id))
               loRanks.Remove(loAttribute.Id)
            End If
         Next
         If loRanks.Count > 0 Then Throw New FormatException("Unknown attribute in template code")

         liBits = 8 + _ReadBits(lsBits, liPosition, 4)
         For liSlot As Integer = 0 To NUMBER_SKILL_PER_TOOLBAR - 1
            lsSkills(liSlot) = _SkillCode(_ReadBits(lsBits, liPosition, liBits))
         Next

         ' Everything decoded: only now does the player change, with one round of events.
         _iPrimaryClass = liPrimary
         _iSecondaryClass = liSecondary
         _iAttribute = liAttribute
         _CheckAttributes()
         For liSlot As Integer = 0 To NUMBER_SKILL_PER_TOOLBAR - 1
            _sToolBarSkill(0, liSlot) = lsSkills(liSlot)
         Next
         RaiseEventPlayerChanged("Class")
      End Set
   End Property

   ''' <summary>
   ''' A class with no attributes in the data (Dervish, Paragon) is unknown here, like a missing id.
   ''' </summary>
   Private Shared Function _ClassType(ByVal viId As Integer) As PlayerClassType
      If viId <> 0 Then
         For Each loClass As PlayerClass In Database.PlayerClassListing.Values
            If loClass.Id = viId AndAlso loClass.PrimaryAttribute <> PlayerAttributeType.None Then Return loClass.Type
         Next
      End If
      Return 0
   End Function

   ''' <summary>
   ''' An id that no skill has gives an empty slot.
   ''' </summary>
   Private Shared Function _SkillCode(ByVal viId As Integer) As String
      If viId <> 0 Then
         For Each loSkill As Skill In Database.SkillListing.Values
            If loSkill.Id = viId Then Return loSkill.Code
         Next
      End If
      Return String.Empty
   End Function

   Private Shared Function _BitLength(ByVal viValue As Integer) As Integer
      Dim liBits As Integer
      While viValue > 0
         liBits += 1
         viValue >>= 1
      End While
      Return liBits
   End Function

   ''' <summary>
   ''' Appends viCount bits of viValue as "0" and "1", lowest bit first.
   ''' </summary>
   Private Shared Sub _WriteBits(ByVal voBits As System.Text.StringBuilder, ByVal viValue As Integer, ByVal viCount As Integer)
      For liBit As Integer = 0 To viCount - 1
         voBits.Append(If(((viValue >> liBit) And 1) = 1, "1"c, "0"c))
      Next
   End Sub

   Private Shared Function _ReadBits(ByVal vsBits As String, ByRef viPosition As Integer, ByVal viCount As Integer) As Integer
      Dim liValue As Integer
      If viPosition + viCount > vsBits.Length Then Throw New FormatException("Template code too short")
      For liBit As Integer = 0 To viCount - 1
         If vsBits(viPosition + liBit) = "1"c Then liValue = liValue Or (1 << liBit)
      Next
      viPosition += viCount
      Return liValue
   End Function
#End Region

End Class
