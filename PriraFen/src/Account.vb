''' <summary>
''' Keeps one player account: a name, a note, fame with a rank derived from it, a faction value,
''' four character slots, and three sets of unlocked skill, rune and upgrade codes. Each set is a
''' Hashtable whose keys are the unlocked codes, so a code counts as locked exactly when it is
''' absent. The lock setters and the bulk lock methods save the whole account through
''' Database.SaveAccount and raise change events when something actually changes. The slot setter
''' and Dirty act only while _bInit is True. Read clears _bInit while it parses XML and sets it back
''' at the end, and Write produces the XML with Characters, Unlocks, Fame, Rank and Faction
''' elements.
''' </summary>
Public Class Account

	''' <summary>
	''' These events are Shared, so one handler hears lock changes from every Account instance. The
	''' source argument varies: it can be a skill code, the account itself, or the text "All" after
	''' a bulk change.
	''' </summary>
	Public Shared Event UpgradeLockChanged(ByVal source As Object, ByVal e As EventArgs)
	Public Shared Event SkillLockChanged(ByVal source As Object, ByVal e As EventArgs)
	Public Shared Event RuneLockChanged(ByVal source As Object, ByVal e As EventArgs)
	''' <summary>
	''' This per-instance event is raised after unlock changes and whenever Dirty is set to True.
	''' </summary>
	Public Event AccountChanged(ByVal source As Object, ByVal e As EventArgs)

	''' <summary>
	''' This fixes the size of the slot array and bounds every slot loop, so slots are indexed 0 to
	''' 3.
	''' </summary>
	Private Const NUMBER_PLAYER_PER_ACCOUNT As Integer = 4

	Private _sName As String
	Private _sNote As String
	Private _iFame As Integer
	Private _iFactionBaltazar As Integer

	Private _oPlayer(NUMBER_PLAYER_PER_ACCOUNT - 1) As Player

	''' <summary>
	''' Each table is used as a set: keys are codes, values are always Nothing, and a code that is
	''' present is unlocked.
	''' </summary>
	Private _oSkillUnlocked As New Hashtable
	Private _oRuneUnlocked As New Hashtable
	Private _oUpgradeUnlocked As New Hashtable

	Private _bDirty As Boolean = False
	''' <summary>
	''' This starts True so a newly built account saves on slot changes; Read sets it False while
	''' parsing.
	''' </summary>
	Private _bInit As Boolean = True

	Public Sub New()
		' The default name comes from Database instead of being left empty.
		_sName = Database.NextAccountName()
	End Sub

	Public ReadOnly Property Init() As Boolean
		Get
			Return _bInit
		End Get
	End Property

	Public Property Name() As String
		Get
			Return _sName
		End Get
		Set(ByVal Value As String)
			' The stored name is the result of Common.FileNameReplaceInvalidChar, so the getter
			' may return different text from what was set.
			_sName = Common.FileNameReplaceInvalidChar(value)
		End Set
	End Property

	Public Property Fame() As Integer
		Get
			Return _iFame
		End Get
		Set(ByVal Value As Integer)
			_iFame = Value
		End Set
	End Property

	''' <summary>
	''' Rank walks the fixed ascending thresholds and returns the first band the fame falls below.
	''' For example, Fame 500 fails every test up to &lt; 360 and passes &lt; 600, giving 4. Fame of
	''' 100000 or more gives 15, and negative fame gives 0.
	''' </summary>
	Public ReadOnly Property Rank() As Integer
		Get
			If Fame < 25 Then
				Return 0
			ElseIf Fame < 75 Then
				Return 1
			ElseIf Fame < 180 Then
				Return 2
			ElseIf Fame < 360 Then
				Return 3
			ElseIf Fame < 600 Then
				Return 4
			ElseIf Fame < 1000 Then
				Return 5
			ElseIf Fame < 1680 Then
				Return 6
			ElseIf Fame < 2800 Then
				Return 7
			ElseIf Fame < 4665 Then
				Return 8
			ElseIf Fame < 7665 Then
				Return 9
			ElseIf Fame < 12960 Then
				Return 10
			ElseIf Fame < 20000 Then
				Return 11
			ElseIf Fame < 34500 Then
				Return 12
			ElseIf Fame < 65000 Then
				Return 13
			ElseIf Fame < 100000 Then
				Return 14
			Else
				Return 15
			End If
		End Get
	End Property

	''' <summary>
	''' Write labels this value with a God attribute of Balthazar.
	''' </summary>
	Public Property Faction() As Integer
		Get
			Return _iFactionBaltazar
		End Get
		Set(ByVal Value As Integer)
			_iFactionBaltazar = Value
		End Set
	End Property

	<System.ComponentModel.DefaultValue("")> _
	Public Property Note() As String
		Get
			Return _sNote
		End Get
		Set(ByVal Value As String)
			_sNote = Value
		End Set
	End Property

	''' <summary>
	''' This is the default property, so account(code) reads or sets a skill lock. True means
	''' locked, that is, the code is absent from _oSkillUnlocked.
	''' </summary>
	Default Public Property IsSkillLock(ByVal vsSkillCode As String) As Boolean
		Get
			' Hashtable keys cannot be Nothing, so a null code is looked up as the empty string.
			' That reads as locked unless that key was added.
			If vsSkillCode Is Nothing Then
				vsSkillCode = String.Empty
			End If
			Return Not (_oSkillUnlocked.ContainsKey(vsSkillCode))
		End Get
		Set(ByVal Value As Boolean)
			Debug.Assert(Not vsSkillCode Is Nothing)
			' Only an actual change saves and raises events; setting a lock to its current state
			' does nothing.
			If Value Then
				If _oSkillUnlocked.ContainsKey(vsSkillCode) Then
					_oSkillUnlocked.Remove(vsSkillCode)
					Database.SaveAccount(Me)
					' SkillLockChanged carries the skill code itself as its source, unlike the
					' rune and upgrade events.
					RaiseEvent SkillLockChanged(vsSkillCode, Nothing)
					RaiseEvent AccountChanged(Me, Nothing)
				End If
			Else
				If Not _oSkillUnlocked.ContainsKey(vsSkillCode) Then
					_oSkillUnlocked.Add(vsSkillCode, Nothing)
					Database.SaveAccount(Me)
					RaiseEvent SkillLockChanged(vsSkillCode, Nothing)
					RaiseEvent AccountChanged(Me, Nothing)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' This adds a code without saving or raising events, which is what Read needs while loading; a
	''' repeated code is ignored.
	''' </summary>
	Public Sub AddSkillUnlock(ByVal vsSkillCode As String)
		If Not _oSkillUnlocked.ContainsKey(vsSkillCode) Then
			_oSkillUnlocked.Add(vsSkillCode, Nothing)
		End If
	End Sub

	''' <summary>
	''' This replaces the whole set. Hashtable.Add throws on a duplicate code in vsCodes, leaving
	''' only the codes that came before it. The events fire with source "All", and this method does
	''' not save the account.
	''' </summary>
	Public Sub SetSkillUnlock(ByVal vsCodes As IEnumerable)
		Dim vsCode As String
		_oSkillUnlocked.Clear()
		For Each vsCode In vsCodes
			_oSkillUnlocked.Add(vsCode, Nothing)
		Next
		RaiseEvent SkillLockChanged("All", Nothing)
		RaiseEvent AccountChanged(Me, Nothing)
	End Sub

	Public ReadOnly Property SkillUnlockCount() As Integer
		Get
			Return _oSkillUnlocked.Count
		End Get
	End Property

	''' <summary>
	''' On an already empty set nothing happens, so there is no save and no event.
	''' </summary>
	Public Sub SkillLockAll()
		If _oSkillUnlocked.Count > 0 Then
			_oSkillUnlocked.Clear()
			Database.SaveAccount(Me)
			RaiseEvent SkillLockChanged("All", Nothing)
			RaiseEvent AccountChanged(Me, Nothing)
		End If
	End Sub

	''' <summary>
	''' Runes use the same locking model as skills. The setter ignores a null code, and only
	''' RuneLockChanged is raised, with the account as its source.
	''' </summary>
	Public Property IsRuneLock(ByVal vsRuneCode As String) As Boolean
		Get
			If vsRuneCode Is Nothing Then
				vsRuneCode = String.Empty
			End If
			Return Not (_oRuneUnlocked.ContainsKey(vsRuneCode))
		End Get
		Set(ByVal Value As Boolean)
			If Not vsRuneCode Is Nothing Then
				If Value Then
					If _oRuneUnlocked.ContainsKey(vsRuneCode) Then
						_oRuneUnlocked.Remove(vsRuneCode)
						Database.SaveAccount(Me)
						RaiseEvent RuneLockChanged(Me, Nothing)
					End If
				Else
					If Not _oRuneUnlocked.ContainsKey(vsRuneCode) Then
						_oRuneUnlocked.Add(vsRuneCode, Nothing)
						Database.SaveAccount(Me)
						RaiseEvent RuneLockChanged(Me, Nothing)
					End If
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property RuneUnlock() As String()
		Get
			' The keys are copied into a fresh array sized to the count, in Hashtable enumeration
			' order rather than insertion order. An empty set gives New String(-1), a zero-length
			' array.
			Dim asRuneCode As String() = New String(_oRuneUnlocked.Count - 1) {}
			Dim vi As Integer
			Dim vsRuneCode As String
			For Each vsRuneCode In _oRuneUnlocked.Keys
				asRuneCode(vi) = vsRuneCode
				vi += 1
			Next
			Return asRuneCode
		End Get
	End Property

	Public ReadOnly Property RuneUnlockCount() As Integer
		Get
			Return _oRuneUnlocked.Count
		End Get
	End Property

	Public Sub RuneLockAll()
		If _oRuneUnlocked.Count > 0 Then
			_oRuneUnlocked.Clear()
			Database.SaveAccount(Me)
			RaiseEvent RuneLockChanged("All", Nothing)
			RaiseEvent AccountChanged(Me, Nothing)
		End If
	End Sub

	''' <summary>
	''' This relocks only the runes whose Database.Rune entry requires viClass.
	''' </summary>
	Public Sub RuneLockAll(ByVal viClass As PlayerClassType)
		Dim oList As ArrayList = New ArrayList
		Dim vsCode As String
		Dim vsToDelete As String

		' The codes are gathered first because removing keys while enumerating the Hashtable's
		' Keys throws InvalidOperationException.
		For Each vsCode In _oRuneUnlocked.Keys
			If Database.Rune(vsCode).RequirementClass = viClass Then
				oList.Add(vsCode)
			End If
		Next
		If oList.Count > 0 Then
			For Each vsToDelete In oList
				_oRuneUnlocked.Remove(vsToDelete)
			Next
			Database.SaveAccount(Me)
			RaiseEvent RuneLockChanged("All", Nothing)
			RaiseEvent AccountChanged(Me, Nothing)
		End If
	End Sub


	Public Sub RuneUnLockAll(ByVal viClass As PlayerClassType)
		Dim oRune As Equipment

		' When the set already holds as many codes as Database.RuneListing, the call treats
		' everything as unlocked and does nothing.
		If _oRuneUnlocked.Count <> Database.RuneListing.Count Then
			' The set is cleared only for all classes, so unlocks for runes outside viClass are kept.
			If viClass = PlayerClassType.All Then _oRuneUnlocked.Clear()
			For Each oRune In Database.RuneListing.Values
				If viClass = PlayerClassType.All OrElse oRune.RequirementClass = viClass Then
					' Indexer assignment adds or overwrites, so codes that are already unlocked do
					' not throw as Add would.
					_oRuneUnlocked(oRune.Code) = Nothing
				End If
			Next
			Database.SaveAccount(Me)
			RaiseEvent RuneLockChanged("All", Nothing)
			RaiseEvent AccountChanged(Me, Nothing)
		End If
	End Sub

	Public Sub RuneUnLockAll()
		RuneUnLockAll(PlayerClassType.All)
	End Sub

	''' <summary>
	''' This mirrors IsRuneLock for upgrade codes and raises UpgradeLockChanged with the account as
	''' its source.
	''' </summary>
	Public Property IsUpgradeLock(ByVal vsUpgradeCode As String) As Boolean
		Get
			If vsUpgradeCode Is Nothing Then
				vsUpgradeCode = String.Empty
			End If
			Return Not (_oUpgradeUnlocked.ContainsKey(vsUpgradeCode))
		End Get
		Set(ByVal Value As Boolean)
			If Not vsUpgradeCode Is Nothing Then
				If Value Then
					If _oUpgradeUnlocked.ContainsKey(vsUpgradeCode) Then
						_oUpgradeUnlocked.Remove(vsUpgradeCode)
						Database.SaveAccount(Me)
						RaiseEvent UpgradeLockChanged(Me, Nothing)
					End If
				Else
					If Not _oUpgradeUnlocked.ContainsKey(vsUpgradeCode) Then
						_oUpgradeUnlocked.Add(vsUpgradeCode, Nothing)
						Database.SaveAccount(Me)
						RaiseEvent UpgradeLockChanged(Me, Nothing)
					End If
				End If
			End If
		End Set
	End Property

	Public ReadOnly Property UpgradeUnlock() As String()
		Get
			' Like RuneUnlock, this returns a snapshot array of the keys in Hashtable order.
			Dim asUpgradeCode As String() = New String(_oUpgradeUnlocked.Count - 1) {}
			Dim vi As Integer
			Dim vsUpgradeCode As String
			For Each vsUpgradeCode In _oUpgradeUnlocked.Keys
				asUpgradeCode(vi) = vsUpgradeCode
				vi += 1
			Next
			Return asUpgradeCode
		End Get
	End Property

	Public ReadOnly Property UpgradeUnlockCount() As Integer
		Get
			Return _oUpgradeUnlocked.Count
		End Get
	End Property


	''' <summary>
	''' This searches the four slots in turn by exact name. Empty slots are skipped, and a name with
	''' no match gives Nothing.
	''' </summary>
	Public ReadOnly Property Player(ByVal vsPlayerName As String) As Player
		Get
			Dim vi As Integer
			For vi = 0 To NUMBER_PLAYER_PER_ACCOUNT - 1
				If Not _oPlayer(vi) Is Nothing Then
					If _oPlayer(vi).Name = vsPlayerName Then
						Return _oPlayer(vi)
					End If
				End If
			Next
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' viPlayerNumber must be 0 to 3; any other value throws IndexOutOfRangeException from the
	''' array.
	''' </summary>
	Public Property Player(ByVal viPlayerNumber As Integer) As Player
		Get
			Return _oPlayer(viPlayerNumber)
		End Get
		Set(ByVal Value As Player)
			Dim vbDirty As Boolean

			' Clearing a slot that is already empty is not a change, so nothing is saved.
			If Value Is Nothing Then
				If Not _oPlayer(viPlayerNumber) Is Nothing Then
					_oPlayer(viPlayerNumber) = Value
					vbDirty = True
				End If
			Else
				' First check if player is not set several times
				For vi As Integer = 0 To NUMBER_PLAYER_PER_ACCOUNT - 1
					' If another slot already holds the same player according to
					' Player.SamePlayer, that slot's object is placed here and the change is
					' flagged.
					If vi <> viPlayerNumber AndAlso PriraFen.Player.SamePlayer(_oPlayer(vi), Value) Then
						_oPlayer(viPlayerNumber) = _oPlayer(vi)
						vbDirty = True
					End If
				Next
				' Then a test hoping both have never the same name
				If _oPlayer(viPlayerNumber) Is Nothing OrElse _oPlayer(viPlayerNumber).Name <> Value.Name Then
					_oPlayer(viPlayerNumber) = Value
					vbDirty = True
				End If
			End If
			' During Read, Init is False, so slots filled while loading neither mark the account
			' dirty nor save it.
			If vbDirty AndAlso Init Then
				Dirty = True
				Database.SaveAccount(Me)
			End If
		End Set
	End Property

	Public ReadOnly Property Players() As Player()
		Get
			' This returns the internal array itself, so when callers write its elements they skip
			' the setter's duplicate check and its save.
			Return _oPlayer
		End Get
	End Property

	''' <summary>
	''' index is zero-based. A character already held in another slot is shared instead of reloaded.
	''' A load that throws leaves the slot Nothing instead of aborting Read.
	''' </summary>
	Protected Friend Sub _LoadPlayer(ByVal index As Integer, ByVal vsCharacterName As String)
		For vi As Integer = 0 To NUMBER_PLAYER_PER_ACCOUNT - 1
			If vi <> index AndAlso PriraFen.Player.SamePlayer(_oPlayer(vi), vsCharacterName) Then
				_oPlayer(index) = _oPlayer(vi)
				Exit Sub
			End If
		Next
		Try
			_oPlayer(index) = Database.LoadCharacter(vsCharacterName)
		Catch ex As Exception
			_oPlayer(index) = Nothing
		End Try
	End Sub

	Public Property Dirty() As Boolean
		Get
			Return _bDirty
		End Get
		Set(ByVal Value As Boolean)
			' Setting is ignored while _bInit is False. Setting True raises AccountChanged, and
			' setting False raises nothing.
			If _bInit Then
				_bDirty = Value
				If Value Then
					RaiseEvent AccountChanged(Me, Nothing)
				End If
			End If
		End Set
	End Property

	''' <summary>
	''' Read expects the reader on or inside an Account element and stops at its end tag or at end
	''' of file. Each branch either consumes its element with ReadElementString or calls
	''' reader.Read, so every pass moves the reader forward.
	''' </summary>
	Public Sub Read(ByVal reader As System.Xml.XmlReader)
		Dim vi As Integer
		Dim vsCharacterLink As String
		Dim vsRune As String
		Dim vsUpgrade As String
		Dim vsCharacterName As String

		' Turning _bInit off keeps the Player and Dirty setters from saving or raising
		' AccountChanged for values being loaded.
		_bInit = False
		While Not (reader.Name = "Account" AndAlso reader.NodeType = Xml.XmlNodeType.EndElement) _
		AndAlso reader.ReadState <> System.Xml.ReadState.EndOfFile
			Select Case reader.NodeType
				Case Xml.XmlNodeType.Element
					Select Case reader.Name
						Case "Name"
							Name = reader.ReadElementString()
						Case "Note"
							Note = reader.ReadElementString()
						Case "Fame"
							Fame = CInt(reader.ReadElementString())
						Case "Faction"
							Faction = CInt(reader.ReadElementString())
						Case "Characters"
							' Link elements fill the slots in document order starting at 0, one
							' slot for each Link found.
							vi = 0
							While Not (reader.NodeType = Xml.XmlNodeType.EndElement AndAlso reader.Name = "Characters") _
							AndAlso reader.ReadState <> System.Xml.ReadState.EndOfFile
								Select Case reader.Name
									Case "Link"
										If reader.NodeType = Xml.XmlNodeType.Element Then
											vsCharacterLink = reader.ReadElementString()
											' The path is Database.FolderCharacter joined to the
											' stored link with a backslash.
											Player(vi) = Database.LoadCharacterFromFile(Database.FolderCharacter & "\" & vsCharacterLink)
											vi += 1
										End If
									Case Else
										reader.Read()
								End Select
							End While

						Case "Unlocks"
							While Not (reader.NodeType = Xml.XmlNodeType.EndElement AndAlso reader.Name = "Unlocks") _
							AndAlso reader.ReadState <> System.Xml.ReadState.EndOfFile
								Select Case reader.Name
									Case "SkillId"
										If reader.NodeType = Xml.XmlNodeType.Element Then
											AddSkillUnlock(reader.ReadElementString())
										End If
									Case "RuneId"
										If reader.NodeType = Xml.XmlNodeType.Element Then
											Try
												vsRune = reader.ReadElementString()
												' Only codes known to Database.RuneListing are kept,
												' and empty codes are skipped. The Try swallows the
												' exception Add throws for a repeated code.
												If vsRune.Length > 0 AndAlso Database.RuneListing.ContainsKey(vsRune) Then
													_oRuneUnlocked.Add(vsRune, Nothing)
												End If
											Catch ex As Exception
											End Try
										End If
									Case "UpgradeId"
										If reader.NodeType = Xml.XmlNodeType.Element Then
											Try
												vsUpgrade = reader.ReadElementString()
												' Upgrade codes are not checked against any listing;
												' a duplicate is dropped through the swallowed Add
												' exception.
												If vsUpgrade.Length > 0 Then
													_oUpgradeUnlocked.Add(vsUpgrade, Nothing)
												End If
											Catch ex As Exception
											End Try
										End If
									Case Else
										reader.Read()
								End Select
							End While
						' In this layout the skill codes appear as string child elements, and they
						' join the same set as SkillId entries.
						Case "SkillUnlock"
							While Not (reader.NodeType = Xml.XmlNodeType.EndElement AndAlso reader.Name = "SkillUnlock") _
							AndAlso reader.ReadState <> System.Xml.ReadState.EndOfFile
								Select Case reader.Name
									Case "string"
										If reader.NodeType = Xml.XmlNodeType.Element Then
											AddSkillUnlock(reader.ReadElementString())
										End If
									Case Else
										reader.Read()
								End Select
							End While
						Case "PlayerName1", "PlayerName2", "PlayerName3", "PlayerName4"
							' The trailing digit picks the slot: PlayerName3 gives 3, which is
							' loaded into index 2.
							vi = CInt(reader.Name.Substring(reader.Name.Length - 1))
							vsCharacterName = reader.ReadElementString
							_LoadPlayer(vi - 1, vsCharacterName)
						Case Else
							reader.Read()
					End Select
				Case Else
					reader.Read()
			End Select
		End While
		' This is restored only on a normal exit. An exception escaping the loop leaves _bInit
		' False, so the slot setter and Dirty stay inert.
		_bInit = True
	End Sub

	''' <summary>
	''' Write produces a standalone document whose root is Account. Rank is written from the current
	''' Fame, while Read skips it.
	''' </summary>
	Public Sub Write(ByVal writer As System.Xml.XmlWriter)
		Dim oPlayer As Player

		writer.WriteStartDocument(True)
		writer.WriteStartElement("Account")
		writer.WriteAttributeString("xmlns", "http://www.lorbenor.com/ns/GW")
		writer.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
		writer.WriteElementString("Name", Name)
		' Note is omitted when it is empty or Nothing, which matches its DefaultValue of the empty
		' string.
		If Note IsNot Nothing AndAlso Note.Length > 0 Then
			writer.WriteElementString("Note", Note)
		End If
		writer.WriteStartElement("Characters")
		' Every slot yields a Character element, left empty when the slot is Nothing or its name
		' is empty, so the output always has four of them.
		For Each oPlayer In Players
			writer.WriteStartElement("Character")
			If Not (oPlayer Is Nothing) AndAlso oPlayer.Name.Length > 0 Then
				writer.WriteElementString("Name", oPlayer.Name)
				writer.WriteElementString("Link", oPlayer.FileName)
			End If
			writer.WriteEndElement()
		Next

		writer.WriteEndElement()
		' The Unlocks wrapper and each group inside it appear only when non-empty, and each group
		' carries a Count attribute equal to its number of codes.
		If _oSkillUnlocked.Count > 0 OrElse _oRuneUnlocked.Count > 0 OrElse _oUpgradeUnlocked.Count > 0 Then
			Dim vsCodeRune As String
			Dim vsCodeSkill As String
			Dim vsCodeUpgrade As String

			writer.WriteStartElement("Unlocks")
			If _oSkillUnlocked.Count > 0 Then
				writer.WriteStartElement("Skills")
				writer.WriteAttributeString("Count", _oSkillUnlocked.Count.ToString())
				For Each vsCodeSkill In _oSkillUnlocked.Keys
					writer.WriteElementString("SkillId", vsCodeSkill)
				Next
				writer.WriteEndElement()
			End If
			If _oRuneUnlocked.Count > 0 Then
				writer.WriteStartElement("Runes")
				writer.WriteAttributeString("Count", _oRuneUnlocked.Count.ToString())
				For Each vsCodeRune In _oRuneUnlocked.Keys
					writer.WriteElementString("RuneId", vsCodeRune)
				Next
				writer.WriteEndElement()
			End If
			If _oUpgradeUnlocked.Count > 0 Then
				writer.WriteStartElement("Upgrades")
				writer.WriteAttributeString("Count", _oUpgradeUnlocked.Count.ToString())
				For Each vsCodeUpgrade In _oUpgradeUnlocked.Keys
					writer.WriteElementString("UpgradeId", vsCodeUpgrade)
				Next
				writer.WriteEndElement()
			End If
			writer.WriteEndElement()
		End If

		writer.WriteElementString("Fame", Fame.ToString)
		writer.WriteElementString("Rank", Rank.ToString)
		' Faction is written as element text with a God attribute; Read takes only the text,
		' through ReadElementString.
		writer.WriteStartElement("Faction")
		writer.WriteAttributeString("God", "Balthazar")
		writer.WriteString(Faction.ToString)
		writer.WriteEndElement()
	End Sub

End Class
