''' <summary>
''' Character jobs: save and load alone and inside a team, attribute points, the template code, typing
''' in the Character tab, and the empty team character removed on close.
''' </summary>
Public Class Issue3Tests

   ''' <summary>
   ''' xUnit builds a new instance of the class for each test, so the XML data is loaded again
   ''' before every test; the Database listings and skills the tests read depend on it.
   ''' </summary>
   Public Sub New()
      Database.PreLoadXml()
   End Sub

   ''' <summary>
   ''' A W/Mo build with every field the Character tab edits, both bars and a built-in chest item.
   ''' </summary>
   Private Shared Function _NewPlayer(ByVal vsName As String) As Player
      ' Other tests depend on these values. The points test expects ranks 12, 9 and 8 to cost 97,
      ' 48 and 37. The typed test expects the Character tab's first primary score box to edit
      ' Strength.
      Dim loPlayer As New Player
      loPlayer.Name = vsName
      loPlayer.Note = "Front line"
      loPlayer.Level = 17
      loPlayer.PrimaryClass = PlayerClassType.Warrior
      loPlayer.SecondaryClass = PlayerClassType.Monk
      loPlayer.QuestForgottenOneCompleted = True
      loPlayer.Attribute(PlayerAttributeType.Strength) = 12
      loPlayer.Attribute(PlayerAttributeType.Tactics) = 9
      loPlayer.Attribute(PlayerAttributeType.HealingPrayers) = 8
      ' The item bonus counts in AttributeTotal but not in spent points. The 182 expected later is
      ' only 97 + 48 + 37.
      loPlayer.ItemsAttribute(PlayerAttributeType.Tactics) = 3
      ' The first index is the bar and the second is the slot. _AssertSame walks bars 0 to 1 and
      ' slots 0 to 7, so these fill both ends of bar 0 and one slot of bar 1.
      loPlayer.ToolBarSkill(0, 0) = "CleavingArc"
      loPlayer.ToolBarSkill(0, 7) = "MendingLight"
      loPlayer.ToolBarSkill(1, 2) = "IronRally"
      Return loPlayer
   End Function

   Private Shared Sub _AssertSame(ByVal voExpected As Player, ByVal voActual As Player)
      Assert.Equal(voExpected.Name, voActual.Name)
      Assert.Equal(voExpected.Note, voActual.Note)
      Assert.Equal(voExpected.Level, voActual.Level)
      Assert.Equal(voExpected.PrimaryClass, voActual.PrimaryClass)
      Assert.Equal(voExpected.SecondaryClass, voActual.SecondaryClass)
      Assert.Equal(voExpected.QuestForgottenOneCompleted, voActual.QuestForgottenOneCompleted)
      ' _NewPlayer never sets this flag, so this checks that its default survives the round trip.
      Assert.Equal(voExpected.QuestSecondaryJobChange, voActual.QuestSecondaryJobChange)
      ' Going through every enum value means an attribute added later is compared without changing
      ' this method.
      For Each liType As PlayerAttributeType In [Enum].GetValues(GetType(PlayerAttributeType))
         Assert.Equal(voExpected.Attribute(liType), voActual.Attribute(liType))
         Assert.Equal(voExpected.ItemsAttribute(liType), voActual.ItemsAttribute(liType))
      Next
      For liBar As Integer = 0 To 1
         For liSlot As Integer = 0 To 7
            Assert.Equal(voExpected.ToolBarSkill(liBar, liSlot), voActual.ToolBarSkill(liBar, liSlot))
         Next
      Next
      Assert.Equal(voExpected.Equipment(EquipmentType.Chest).Code, voActual.Equipment(EquipmentType.Chest).Code)
      Assert.Equal(voExpected.MaxHealth, voActual.MaxHealth)
      ' Only the second player is checked here: a player that was just loaded must not count as
      ' changed.
      Assert.False(voActual.Dirty)
   End Sub

   <Fact>
   Public Sub CharacterSavesAndLoadsAloneAndInTeam()
      Dim loPlayer As Player = _NewPlayer("Issue3 Saved")
      Dim loTeam As New Team
      ' Stays Nothing unless the listing has an item with this code. The player gets the item's
      ' Clone, not the listing entry itself.
      Dim loChest As Equipment = Nothing
      For Each loItem As Equipment In Database.EquipmentsListing
         If loItem.Code = "WardensHauberk" Then loChest = CType(loItem.Clone, Equipment)
      Next
      loPlayer.Equipment(EquipmentType.Chest) = loChest
      ' Setting equipment marks the player dirty, and SaveCharacter clears it again.
      Assert.True(loPlayer.Dirty)

      Database.SaveCharacter(loPlayer)
      Assert.False(loPlayer.Dirty)
      _AssertSame(loPlayer, Database.LoadCharacter("Issue3 Saved"))

      loTeam.Name = "Issue3 Team"
      ' The team indexer takes 1 for the first member, while Players is read from 0. No save call
      ' is made, so the test expects this assignment to write the team that LoadTeam reads.
      loTeam(1) = loPlayer
      Assert.Equal(loPlayer.Name, Database.LoadTeam("Issue3 Team").Players(0).Name)
      _AssertSame(loPlayer, Database.LoadTeam("Issue3 Team").Players(0))

      Database.DeleteTeam(loTeam)
      Database.DeleteCharacter(loPlayer)
   End Sub

   <Fact>
   Public Sub AttributePointsFollowRanksLevelQuestsAndClasses()
      Dim loPlayer As Player = _NewPlayer("Issue3 Points")
      ' 97 + 48 + 37 spent; level 17 gives its table points and one quest 15 more.
      Assert.Equal(182, loPlayer.AttributePoints)
      ' Common.AttributePoint(17) is the level's table value. The extra 15 comes from
      ' QuestForgottenOneCompleted being set.
      Assert.Equal(Common.AttributePoint(17) + 15, loPlayer.AttributePointsTotal)
      ' 12 + 9 + 3 = 24: Strength has no item bonus, and Tactics adds its 3 item points to its
      ' rank of 9.
      Assert.Equal(12 + 9 + 3, loPlayer.AttributeTotal(PlayerAttributeType.Strength) + loPlayer.AttributeTotal(PlayerAttributeType.Tactics))

      ' Taking the secondary class as primary swaps them: Monk's primary attribute is no longer
      ' out of reach, and the Warrior's Strength (now a secondary primary) drops.
      loPlayer.PrimaryClass = PlayerClassType.Monk
      Assert.Equal(PlayerClassType.Warrior, loPlayer.SecondaryClass)
      Assert.Equal(0, loPlayer.Attribute(PlayerAttributeType.Strength))
      Assert.Equal(9, loPlayer.Attribute(PlayerAttributeType.Tactics))
      Assert.Equal(8, loPlayer.Attribute(PlayerAttributeType.HealingPrayers))
   End Sub

   <Fact>
   Public Sub TemplateCodeRoundTripsAndBadCodeIsRefused()
      Dim loPlayer As Player = _NewPlayer("Issue3 Code")
      Dim loCopy As New Player
      ' Encoding the player gives the template string. Assigning it to loCopy below decodes it
      ' back into classes, ranks and bar 0 skills.
      Dim lsCode As String = loPlayer.ArenaNetTemplate

      ' The documented header: type 14, version 0, then a warrior primary gives "OQ".
      Assert.StartsWith("OQ", lsCode)
      loCopy.ArenaNetTemplate = lsCode
      Assert.Equal(PlayerClassType.Warrior, loCopy.PrimaryClass)
      Assert.Equal(PlayerClassType.Monk, loCopy.SecondaryClass)
      Assert.Equal(12, loCopy.Attribute(PlayerAttributeType.Strength))
      Assert.Equal(9, loCopy.Attribute(PlayerAttributeType.Tactics))
      Assert.Equal(8, loCopy.Attribute(PlayerAttributeType.HealingPrayers))
      Assert.Equal("CleavingArc", loCopy.ToolBarSkill(0, 0))
      Assert.Equal("MendingLight", loCopy.ToolBarSkill(0, 7))
      ' Re-encoding the decoded copy must give the same string, so the fields carried by the code
      ' survive the round trip.
      Assert.Equal(lsCode, loCopy.ArenaNetTemplate)

      ' Not base64, no class, a cut code, and a class the program has no attributes for.
      loPlayer.PrimaryClass = PlayerClassType.Dervish
      ' The third value keeps only the first five characters of a valid code. The fourth is a
      ' correctly built code whose primary class is now Dervish.
      For Each lsBad As String In New String() {"not a code!", "AAAA", lsCode.Substring(0, 5), loPlayer.ArenaNetTemplate}
         Assert.Throws(Of FormatException)(Sub() loCopy.ArenaNetTemplate = lsBad)
      Next
      ' A refused assignment leaves the copy as it was, so it still encodes to the first code.
      Assert.Equal(lsCode, loCopy.ArenaNetTemplate)
   End Sub

   <Fact>
   Public Sub ClosingRemovesTeamCharacterWithoutSkill()
      ' This player has only a name and no skill on either bar. loBuilt has three, so
      ' DeleteIfEmpty must remove only this one's file.
      Dim loEmpty As New Player
      Dim loBuilt As Player = _NewPlayer("Issue3 Built")
      loEmpty.Name = "Issue3 Empty"
      Database.SaveCharacter(loEmpty)
      Database.SaveCharacter(loBuilt)

      Database.DeleteIfEmpty(loEmpty)
      Database.DeleteIfEmpty(loBuilt)
      Assert.False(File.Exists(Database.FolderCharacter() & "\" & loEmpty.FileName))
      Assert.True(File.Exists(Database.FolderCharacter() & "\" & loBuilt.FileName))
      Database.DeleteCharacter(loBuilt)
   End Sub

   <Fact>
   Public Sub TypedLevelRankAndBonusSetThePlayerAndAreSaved()
      Dim loPlayer As Player = _NewPlayer("Issue3 Typed")
      Dim loForm As New System.Windows.Forms.Form
      Dim loTab As New LorbeNor.ucTabCharacter
      ' The tab edits LorbeNor.Current.Player, which is set before the tab is added and shown.
      LorbeNor.Current.Player = loPlayer
      loForm.Controls.Add(loTab)
      loForm.Show()
      LorbeNor.Current.Tab = LorbeNor.Tabs.Character
      ' The box's text field is emptied, as Backspace leaves it, and each key adds a digit to it, as typing does.
      Dim lType As Action(Of String, String) = Sub(vsBox As String, vsText As String)
                                                  ' Find searches nested controls. The named control
                                                  ' holds the TextBox that is typed into, and index 0
                                                  ' throws if the name is missing.
                                                  Dim loBox As System.Windows.Forms.Control = loTab.Controls.Find(vsBox, True)(0).Controls.OfType(Of System.Windows.Forms.TextBox)().First()
                                                  loBox.Text = ""
                                                  For Each lcDigit As Char In vsText
                                                     loBox.Text &= lcDigit
                                                  Next
                                               End Sub
      lType("txtLevel", "15")
      lType("txtPrimaryAttributeScore1", "10")
      lType("txtItemAttributeScore1", "2")
      ' The boxes edit the player directly: level 15, and for this Warrior primary, Strength rank
      ' 10 with 2 item points.
      Assert.Equal(15, loPlayer.Level)
      Assert.Equal(10, loPlayer.Attribute(PlayerAttributeType.Strength))
      Assert.Equal(2, loPlayer.ItemsAttribute(PlayerAttributeType.Strength))
      ' Strength 10 costs 61 in place of 97, and the item points add nothing, so 146 points are
      ' spent.
      Assert.Equal(61 + 48 + 37, loPlayer.AttributePoints)
      Database.SaveCharacter(loPlayer)
      Assert.Equal(15, Database.LoadCharacter("Issue3 Typed").Level)
      ' The tab is set back to none before the form closes, so later tests do not start on the
      ' Character tab.
      LorbeNor.Current.Tab = LorbeNor.Tabs.None
      loForm.Close()
      Database.DeleteCharacter(loPlayer)
   End Sub
End Class
