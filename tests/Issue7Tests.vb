Imports System.Windows.Forms

Public Class Issue7Tests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so the XML data is preloaded before
    ''' every test; _Item reads Database.EquipmentsListing and needs it filled.
    ''' </summary>
    Public Sub New()
        Database.PreLoadXml()
    End Sub

    ''' <summary>
    ''' Searches the loaded catalogue by code and returns Nothing when no item has that code, so a
    ''' misspelled code makes a Contains check compare against Nothing.
    ''' </summary>
    Private Shared Function _Item(ByVal vsCode As String) As Equipment
        For Each loEquipment As Equipment In Database.EquipmentsListing
            If loEquipment.Code = vsCode Then Return loEquipment
        Next
        Return Nothing
    End Function

    Private Shared Function _Find(ByVal voParent As Control, ByVal vsName As String) As Control
        ' Searches every nested child (the True argument) and takes the first match; with no
        ' match, index 0 throws and the test fails instead of getting Nothing.
        Return voParent.Controls.Find(vsName, True)(0)
    End Function

    ''' <summary>
    ''' Each call builds a fresh Warrior/Monk player, so attribute changes made in one test never
    ''' reach another.
    ''' </summary>
    Private Shared Function _Player() As Player
        Dim loPlayer As New Player()
        loPlayer.PrimaryClass = PlayerClassType.Warrior
        loPlayer.SecondaryClass = PlayerClassType.Monk
        Return loPlayer
    End Function

    <Fact>
    Public Sub ItemsAreFilteredForTheCharacterClassesAndRequirements()
        Dim loPlayer As Player = _Player()
        Assert.False(_Item("SagesCirclet").IsValidForClass(loPlayer.PrimaryClass))
        Dim loItems As ArrayList = Equipment.FilterRequirement(Database.EquipmentsListing, loPlayer)
        Assert.True(loItems.Contains(_Item("WardensHauberk")))
        Assert.True(loItems.Contains(_Item("ScribesGloves")))
        Assert.False(loItems.Contains(_Item("SagesCirclet")))
        Assert.False(loItems.Contains(_Item("GleamingLongblade")))
        ' Before this line the longblade is filtered out; raising Swordsmanship to 9 lets it pass,
        ' and the filter is run again because loItems still holds the earlier call's result.
        loPlayer.Attribute(PlayerAttributeType.Swordsmanship) = 9
        loItems = Equipment.FilterRequirement(Database.EquipmentsListing, loPlayer)
        ' The text "long" must leave exactly one element, the longblade, which is compared element
        ' by element as an Object array.
        Assert.Equal(New Object() {_Item("GleamingLongblade")}, Search.Filter(loItems, "long").ToArray())
    End Sub

    <Fact>
    Public Sub PickingATwoHandedWeaponInTheTabClearsTheShield()
        Dim loPlayer As Player = _Player()
        ' Current.Player is set before the tab is built and shown, so the tab works on this
        ' player.
        Current.Player = loPlayer
        ' A clone is equipped, so clearing the shield slot does not touch the catalogue object.
        loPlayer.Equipment(EquipmentType.Shield) = _Item("TowerBulwark").Clone()
        ' Max health is read with the shield on, as the baseline for the drop checked after the
        ' bow is picked.
        Dim liHealth As Integer = loPlayer.MaxHealth
        Dim loForm As New Form
        Dim loTab As New ucTabEquipments
        loForm.Controls.Add(loTab)
        ' Showing the form creates the control's handles; Current.Tab is then set to Equipments,
        ' and the weapon slot button fills lstEquipment.
        loForm.Show()
        Current.Tab = Tabs.Equipments
        DirectCast(_Find(loTab, "cmdWeapon1"), Button).PerformClick()
        Dim loList As ListBox = DirectCast(_Find(loTab, "lstEquipment"), ListBox)
        For liIndex As Integer = 0 To loList.Items.Count - 1
            ' Setting SelectedIndex is enough to equip the item: the tab reacts to the selection
            ' change, and no confirm step follows.
            If DirectCast(loList.Items(liIndex), Equipment).Code = "ReedwhisperBow" Then loList.SelectedIndex = liIndex
        Next
        Assert.Equal("ReedwhisperBow", loPlayer.Equipment(EquipmentType.Weapon).Code)
        ' Picking the bow empties the shield slot, disables its button and takes 30 off the
        ' baseline health.
        Assert.False(loPlayer.Equipment(EquipmentType.Shield).IsDefine)
        Assert.False(_Find(loTab, "cmdShield1").Enabled)
        Assert.Equal(liHealth - 30, loPlayer.MaxHealth)
        ' The blank "None" weapon is no two-handed weapon.
        loList.SelectedIndex = 0
        Assert.True(_Find(loTab, "cmdShield1").Enabled)
        ' Current.Tab is shared state, so it is reset and the form hidden to keep later tests from
        ' reacting to this tab.
        Current.Tab = Tabs.None
        loForm.Hide()
    End Sub

    <Fact>
    Public Sub RuneBonusCountsOncePerAttributeAlsoAfterSaveAndLoad()
        Dim loPlayer As Player = _Player()
        Dim liHealth As Integer = loPlayer.MaxHealth
        ' Chest and Legs each get a blank item of their own type, and both items carry the same
        ' strength rune.
        For Each liType As EquipmentType In New EquipmentType() {EquipmentType.Chest, EquipmentType.Legs}
            loPlayer.Equipment(liType) = New Equipment(liType)
            loPlayer.Equipment(liType).Name = liType.ToString
            loPlayer.Equipment(liType).Rune = Database.Rune("rune2Strength")
        Next
        Assert.Equal(2, loPlayer.AttributeTotal(PlayerAttributeType.Strength))
        Assert.Equal(liHealth - 100, loPlayer.MaxHealth)
        ' The character is deleted right after being read back, before any assert, so a failing
        ' assert leaves no file behind; the loaded copy must give the same totals.
        Database.SaveCharacter(loPlayer)
        Dim loLoaded As Player = Database.LoadCharacter(loPlayer.Name)
        Database.DeleteCharacter(loPlayer)
        Assert.Equal(2, loLoaded.AttributeTotal(PlayerAttributeType.Strength))
        Assert.Equal(liHealth - 100, loLoaded.MaxHealth)
    End Sub

    <Fact>
    Public Sub CustomItemFromTheBuilderIsSavedAndLoadedWithItsUpgrade()
        Dim loItem As New Equipment(EquipmentType.Weapon)
        ' A GUID code keeps this custom item from colliding with catalogue items or with items
        ' left by earlier runs.
        loItem.Code = Guid.NewGuid.ToString
        loItem.Modifier(0).Type = ModifierType.DamageBonusForced
        loItem.Modifier(0).Value = 15
        loItem.Modifier(0).Value2 = 22
        Dim loBuilder As New frmEquipmentBuilder()
        ' The builder edits the assigned object in place: the name and weapon type entered through
        ' its controls are still on loItem after Dispose, as the asserts show.
        loBuilder.Equipment = loItem
        loBuilder.Show()
        _Find(loBuilder, "txtName").Text = "Issue7 Axe"
        DirectCast(_Find(loBuilder, "lstWeaponType"), ComboBox).SelectedItem = WeaponType.Axe
        loBuilder.Dispose()
        ' The upgrade is looked up by code in UpgradeListing and attached after the builder is
        ' gone.
        loItem.Upgrade1 = DirectCast(Database.UpgradeListing()("AxeBarbed"), Equipment)
        Database.EquipmentsCustomListing.Add(loItem)
        Database.EquipmentsCustomListingSave()
        ' Reloading re-reads the custom listing from the saved file, so loLoaded is a fresh object
        ' found by code, not loItem.
        Database.ReloadEquipment()
        Dim loLoaded As Equipment = Nothing
        For Each loEquipment As Equipment In Database.EquipmentsCustomListing
            If loEquipment.Code = loItem.Code Then loLoaded = loEquipment
        Next
        ' The item is removed and the listing saved again before any assert, so the file is
        ' restored even when an assert fails; if the reload lost the item, loLoaded is Nothing and
        ' the asserts throw.
        Database.EquipmentsCustomListing.Remove(loLoaded)
        Database.EquipmentsCustomListingSave()
        Assert.Equal("Issue7 Axe", loLoaded.Name)
        Assert.Equal(WeaponType.Axe, loLoaded.WeaponType)
        Assert.Equal(ModifierType.DamageBonusForced, loLoaded.Modifier(0).Type)
        Assert.Equal(15, loLoaded.Modifier(0).Value)
        Assert.Equal(22, loLoaded.Modifier(0).Value2)
        Assert.Equal("AxeBarbed", loLoaded.Upgrade1.Code)
        ' The loaded upgrade carries its modifier with Bleeding, so it comes back as a full
        ' definition and not only as a code.
        Assert.Equal(CharacterStateType.Bleeding, loLoaded.Upgrade1.Modifier(0).CharacterStateType)
    End Sub

    <Fact>
    Public Sub ModifierFieldKeepsTheStoredValueAndAttribute()
        Dim loForm As New Form
        Dim loField As New ucEquipmentModifier
        loForm.Controls.Add(loField)
        loForm.Show()
        ' A stored energy regeneration (the sample gloves hold +1) and a lower minimum armor.
        For Each liType As ModifierType In New ModifierType() {ModifierType.EnergyRegeneration, ModifierType.DecrMinArmor}
            Dim loModifier As New Modifier(liType)
            loModifier.Value = 1
            ' Value is set before the modifier is bound, so the field must keep 1 both on the
            ' modifier and in the NumericUpDown.
            loField.Modifier = loModifier
            Assert.Equal(1, loModifier.Value)
            Assert.Equal(1D, DirectCast(_Find(loField, "txtValue"), NumericUpDown).Value)
            ' An empty value still starts at -1.
            Dim loEmpty As New Modifier(liType)
            loField.Modifier = loEmpty
            Assert.Equal(-1, loEmpty.Value)
            ' So does a modifier switched to this type from another one.
            Dim loSwitched As New Modifier(ModifierType.Armor)
            loSwitched.Value = 30
            loField.Modifier = loSwitched
            ' Choosing this type in the combo for the bound Armor modifier replaces its value of
            ' 30 with -1.
            DirectCast(_Find(loField, "lstModifierType"), ComboBox).SelectedItem = Database.ModifierTypeInfo(liType)
            Assert.Equal(-1, loSwitched.Value)
        Next
        ' Offering only a class's attributes keeps the attribute already chosen.
        Dim loArmor As New Modifier(ModifierType.Armor)
        loArmor.Value = 10
        loArmor.AttributeType = PlayerAttributeType.Swordsmanship
        loField.Modifier = loArmor
        ' Filter limits the attribute list to the Warrior's attributes, and Swordsmanship must
        ' stay chosen on the modifier and in the combo.
        loField.Filter(PlayerClassType.Warrior)
        Assert.Equal(PlayerAttributeType.Swordsmanship, loArmor.AttributeType)
        Assert.Equal(PlayerAttributeType.Swordsmanship, DirectCast(_Find(loField, "lstPlayerAttributeType"), ComboBox).SelectedItem)
        loForm.Dispose()
    End Sub

    <Fact>
    Public Sub KeywordSearchKeepsTheEquippedItem()
        Dim loPlayer As New Player()
        loPlayer.PrimaryClass = PlayerClassType.Warrior
        loPlayer.SecondaryClass = PlayerClassType.Monk
        Current.Player = loPlayer
        ' The catalogue object itself is equipped, and the Code checks below compare against it.
        loPlayer.Equipment(EquipmentType.Chest) = _Item("WardensHauberk")
        Dim loVest As New Equipment(EquipmentType.Chest)
        loVest.Code = Guid.NewGuid.ToString
        loVest.Name = "Issue7 Vest"
        ' The vest gets a unique name, so the keyword "Vest" matches only this custom item.
        Database.EquipmentsCustomListing.Add(loVest)
        Dim loForm As New Form
        Dim loTab As New ucTabEquipments
        loForm.Controls.Add(loTab)
        loForm.Show()
        ' The Finally block removes the vest and resets the shared Current state even when an
        ' assert fails.
        Try
            Current.Tab = Tabs.Equipments
            DirectCast(_Find(loTab, "cmdChest"), Button).PerformClick()
            Dim loList As ListBox = DirectCast(_Find(loTab, "lstEquipment"), ListBox)
            Dim loKeywords As TextBox = DirectCast(_Find(loTab, "txtKeywords"), TextBox)
            ' A keyword that matches the equipped item lists and selects it.
            loKeywords.Text = "Hauberk"
            Assert.Equal(1, loList.Items.Count)
            Assert.Equal("WardensHauberk", DirectCast(loList.SelectedItem, Equipment).Code)
            ' A keyword that matches nothing, or only another item, leaves the slot as it was.
            loKeywords.Text = "zzzz"
            Assert.Equal(0, loList.Items.Count)
            Assert.Equal("WardensHauberk", loPlayer.Equipment(EquipmentType.Chest).Code)
            loKeywords.Text = "Vest"
            Assert.Equal(1, loList.Items.Count)
            Assert.Equal("WardensHauberk", loPlayer.Equipment(EquipmentType.Chest).Code)
            ' Clearing the keyword shows the equipped item selected again.
            loKeywords.Text = ""
            Assert.True(loList.Items.Count >= 3)
            Assert.Equal("WardensHauberk", DirectCast(loList.SelectedItem, Equipment).Code)
            Assert.Equal("WardensHauberk", loPlayer.Equipment(EquipmentType.Chest).Code)
        Finally
            Database.EquipmentsCustomListing.Remove(loVest)
            Current.Tab = Tabs.None
            loForm.Hide()
        End Try
    End Sub
End Class
