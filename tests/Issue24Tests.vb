''' <summary>
''' These tests check account, modifier, skill, upgrade and rune data without any form. Rune unlocks
''' and account notes must survive a save and load through Database. Cloned modifiers must keep
''' their requirement fields, and a skill's condition flag must reach its first effect. Named and
''' library runes on armour must keep their name, rarity and code after a reload. xUnit creates a
''' new instance for each test, so the constructor runs Database.PreLoadXml before every test; saved
''' accounts and characters are deleted right after being read back, before the assertions.
''' </summary>
Public Class Issue24Tests
    Public Sub New()
        Database.PreLoadXml()
    End Sub

    ''' <summary>
    ''' Returns the code of the first rune in RuneListing whose class equals viClass when
    ''' vbSameClass is True, or differs from it when False, and Nothing when no rune matches. With
    ''' Warrior and False, the result is a rune of some other class.
    ''' </summary>
    Private Shared Function _RuneCode(ByVal viClass As PlayerClassType, ByVal vbSameClass As Boolean) As String
        For Each loRune As Equipment In Database.RuneListing.Values
            If (loRune.RequirementClass = viClass) = vbSameClass Then Return loRune.Code
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub UnlockAllRunesOfOneClassKeepsTheOtherClassesUnlocks()
        Dim loAccount As New Account
        Dim lsOther As String = _RuneCode(PlayerClassType.Warrior, False)
        Dim lsWarrior As String = _RuneCode(PlayerClassType.Warrior, True)
        ' The other-class rune is unlocked before the bulk unlock, which must not lock it again.
        loAccount.IsRuneLock(lsOther) = False
        loAccount.RuneUnLockAll(PlayerClassType.Warrior)
        Assert.False(loAccount.IsRuneLock(lsOther))
        Assert.False(loAccount.IsRuneLock(lsWarrior))
        ' No SaveAccount call comes before this load, so the test expects the unlocks to be on
        ' disk already.
        Dim loLoaded As Account = Database.LoadAccount(loAccount.Name)
        Database.DeleteAccount(loAccount)
        Assert.False(loLoaded.IsRuneLock(lsOther))
        Assert.False(loLoaded.IsRuneLock(lsWarrior))
    End Sub

    <Fact>
    Public Sub AccountNoteIsSavedAndLoaded()
        Dim loAccount As New Account
        loAccount.Note = "Issue24 note"
        Database.SaveAccount(loAccount)
        Dim loLoaded As Account = Database.LoadAccount(loAccount.Name)
        Database.DeleteAccount(loAccount)
        Assert.Equal("Issue24 note", loLoaded.Note)
    End Sub

    <Fact>
    Public Sub ClonedModifiersKeepTheirRequirement()
        For Each liType As ModifierType In New ModifierType() {ModifierType.Armor, ModifierType.Damage, ModifierType.ReduceProtection}
            Dim loModifier As New Modifier(liType)
            loModifier.AttributeType = PlayerAttributeType.Strength
            loModifier.ReqLevel = 9
            loModifier.DamageType = DamageType.Fire
            loModifier.CharacterStateType = CharacterStateType.Enchanted
            Dim loClone As Modifier = loModifier.Clone(Nothing)
            Assert.Equal(loModifier.AttributeType, loClone.AttributeType)
            Assert.Equal(9, loClone.ReqLevel)
            Assert.Equal(DamageType.Fire, loClone.DamageType)
            Assert.Equal(CharacterStateType.Enchanted, loClone.CharacterStateType)
            ' ToString is compared as well, so every field shown in the text must carry over to
            ' the clone.
            Assert.Equal(loModifier.ToString, loClone.ToString)
        Next
    End Sub

    <Fact>
    Public Sub SkillConditionAffectedTakesTheAssignedValue()
        Dim loSkill As New Skill
        loSkill.GetEffect(0)
        loSkill.ConditionAffected(CharacterStateType.Bleeding) = True
        Assert.True(loSkill.ConditionAffected(CharacterStateType.Bleeding))
        ' The flag set on the skill must also show on its first effect.
        Assert.True(loSkill.GetEffect(0).ConditionAffected(CharacterStateType.Bleeding))
        ' Setting False must read back False, so the setter has to store the value it is given
        ' rather than only switch the flag on.
        loSkill.ConditionAffected(CharacterStateType.Bleeding) = False
        Assert.False(loSkill.ConditionAffected(CharacterStateType.Bleeding))
    End Sub

    <Fact>
    Public Sub UpgradeCatalogueLoadsTwice()
        Upgrade1.LoadRun()
        ' A second load must return the same full catalogue of 11 entries as the first.
        Dim loList As SortedList = Upgrade1.LoadRun()
        Assert.Equal("Barbed", DirectCast(loList("AxeBarbed"), Equipment).Name)
        Assert.Equal(11, loList.Count)
    End Sub

    <Fact>
    Public Sub NamedRuneKeepsItsNameAndRarityAlsoAfterSaveAndLoad()
        Dim loPlayer As New Player()
        loPlayer.Name = "Issue24 Runes"
        loPlayer.Equipment(EquipmentType.Chest) = New Equipment(EquipmentType.Chest)
        loPlayer.Equipment(EquipmentType.Chest).Name = "Issue24 Chest"
        Dim loRune As New Equipment(EquipmentType.Rune)
        loRune.Name = "Issue24 Rune"
        loRune.RaretyType = RaretyType.Gold
        loPlayer.Equipment(EquipmentType.Chest).Rune = loRune
        loPlayer.Equipment(EquipmentType.Legs) = New Equipment(EquipmentType.Legs)
        loPlayer.Equipment(EquipmentType.Legs).Name = "Issue24 Legs"
        ' The legs take a rune from the library, while the chest takes a new rune with its own
        ' name and Gold rarity.
        loPlayer.Equipment(EquipmentType.Legs).Rune = Database.Rune("rune2Strength")
        Assert.Equal("Issue24 Rune", loPlayer.Equipment(EquipmentType.Chest).Rune.Name)
        Assert.Equal(RaretyType.Gold, loPlayer.Equipment(EquipmentType.Chest).Rune.RaretyType)
        Assert.Equal(Database.Rune("rune2Strength").Name, loPlayer.Equipment(EquipmentType.Legs).Rune.Name)
        Database.SaveCharacter(loPlayer)
        Dim loLoaded As Player = Database.LoadCharacter(loPlayer.Name)
        Database.DeleteCharacter(loPlayer)
        Assert.Equal("Issue24 Rune", loLoaded.Equipment(EquipmentType.Chest).Rune.Name)
        Assert.Equal(RaretyType.Gold, loLoaded.Equipment(EquipmentType.Chest).Rune.RaretyType)
        Assert.Equal(Database.Rune("rune2Strength").Name, loLoaded.Equipment(EquipmentType.Legs).Rune.Name)
        ' After the reload, the library rune keeps its library code as well as its name.
        Assert.Equal("rune2Strength", loLoaded.Equipment(EquipmentType.Legs).Rune.Code)
    End Sub
End Class
