Imports System.Windows.Forms

Public Class Issue7EquipTests
    Public Sub New()
        Database.PreLoadXml()
    End Sub

    Private Shared Function _Item(ByVal vsCode As String) As Equipment
        For Each loEquipment As Equipment In Database.EquipmentsListing
            If loEquipment.Code = vsCode Then Return loEquipment
        Next
        Return Nothing
    End Function

    Private Shared Function _Find(ByVal voParent As Control, ByVal vsName As String) As Control
        Return voParent.Controls.Find(vsName, True)(0)
    End Function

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
            DirectCast(_Find(loField, "lstModifierType"), ComboBox).SelectedItem = Database.ModifierTypeInfo(liType)
            Assert.Equal(-1, loSwitched.Value)
        Next
        ' Offering only a class's attributes keeps the attribute already chosen.
        Dim loArmor As New Modifier(ModifierType.Armor)
        loArmor.Value = 10
        loArmor.AttributeType = PlayerAttributeType.Swordsmanship
        loField.Modifier = loArmor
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
        loPlayer.Equipment(EquipmentType.Chest) = _Item("WardensHauberk")
        Dim loVest As New Equipment(EquipmentType.Chest)
        loVest.Code = Guid.NewGuid.ToString
        loVest.Name = "Issue7 Vest"
        Database.EquipmentsCustomListing.Add(loVest)
        Dim loForm As New Form
        Dim loTab As New ucTabEquipments
        loForm.Controls.Add(loTab)
        loForm.Show()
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
