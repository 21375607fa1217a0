''' <summary>
''' Builds the catalogue of first-slot weapon upgrades. LoadRun replaces the shared sorted list with
''' a new one, fills it through AddEquipment and returns it. Each entry is an Equipment whose first
''' modifier gets a modifier type and a character state, keyed by the weapon type followed by the
''' cleaned name. Because of that key, the same name used on two weapons produces two separate
''' entries.
''' </summary>
Public Class Upgrade1
    ''' <summary>
    ''' Filled by LoadRun, which starts a new list on each call, so a second call does not hit
    ''' duplicate keys.
    ''' </summary>
    Private Shared oUpgrade As New SortedList()

    Public Shared Function LoadRun() As SortedList
        ' The lock is on a string literal, and since literals are interned, any other SyncLock on
        ' the text "Upgrade" anywhere in the process contends for this same lock.
        SyncLock "Upgrade"
            oUpgrade = New SortedList()

            AddEquipment("Barbed", EquipmentType.Upgrade1, WeaponType.Axe, ModifierType.Lengthen, CharacterStateType.Bleeding)
            AddEquipment("Crippling", EquipmentType.Upgrade1, WeaponType.Axe, ModifierType.Lengthen, CharacterStateType.Crippled)
            AddEquipment("Curel", EquipmentType.Upgrade1, WeaponType.Axe, ModifierType.Lengthen, CharacterStateType.DeepWound)
            AddEquipment("Poisoner's", EquipmentType.Upgrade1, WeaponType.Axe, ModifierType.Lengthen, CharacterStateType.Poison)
            AddEquipment("Heavy", EquipmentType.Upgrade1, WeaponType.Axe, ModifierType.Lengthen, CharacterStateType.Weakness)

            AddEquipment("Barbed", EquipmentType.Upgrade1, WeaponType.Sword, ModifierType.Lengthen, CharacterStateType.Bleeding)
            AddEquipment("Crippling", EquipmentType.Upgrade1, WeaponType.Sword, ModifierType.Lengthen, CharacterStateType.Crippled)
            AddEquipment("Curel", EquipmentType.Upgrade1, WeaponType.Sword, ModifierType.Lengthen, CharacterStateType.DeepWound)
            AddEquipment("Poisoner's", EquipmentType.Upgrade1, WeaponType.Sword, ModifierType.Lengthen, CharacterStateType.Poison)

            AddEquipment("Poisoner's", EquipmentType.Upgrade1, WeaponType.FlatBow, ModifierType.Lengthen, CharacterStateType.Poison)

            AddEquipment("Curel", EquipmentType.Upgrade1, WeaponType.Hammer, ModifierType.Lengthen, CharacterStateType.DeepWound)


            ' This is the list itself, not a copy, so changes made by a caller are seen by every
            ' other holder of it.
            Return oUpgrade
        End SyncLock
    End Function

    Private Shared Sub AddEquipment(ByVal vsName As String, ByVal viEquipmentType As EquipmentType, ByVal viWeaponType As WeaponType, ByVal viModifierType As ModifierType, ByVal viCharacterState As CharacterStateType)
        Dim loEquip As New Equipment
        loEquip.Type = viEquipmentType
        loEquip.WeaponType = viWeaponType
        Dim loMod As Modifier = loEquip.Modifier(0)
        loMod.Type = viModifierType
        loMod.CharacterStateType = viCharacterState
        ' SortedList.Add throws ArgumentException on a duplicate key, so a name may appear only
        ' once per weapon type. For example, "Poisoner's" on Axe is keyed as "Axe" followed by
        ' Common.CleanName of that name.
        loEquip.Code = viWeaponType.ToString & Common.CleanName(vsName)
        loEquip.Name = vsName
        oUpgrade.Add(loEquip.Code, loEquip)
    End Sub

End Class
