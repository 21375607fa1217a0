''' <summary>
''' Builds a new rune catalogue on each call, keyed by Code. The returned list is ordered by Code,
''' not by the order in which runes are added.
''' </summary>
Public Class Rune
    ''' <summary>
    ''' Returns three runes for each specable attribute plus six fixed absorption and vigor runes. A
    ''' repeated Code makes SortedList.Add throw ArgumentException, which abandons the whole load.
    ''' </summary>
    Public Shared Function LoadRun() As SortedList
        ' Keys are the Code strings. Tiered codes start with "rune" plus a digit and the fixed
        ' ones with "runeX", so the two groups can never produce the same key.
        Dim loSortedList As New SortedList

        ' Each specable attribute gets three tiers: +1, +2 with -50 health, and +3 with -75
        ' health. The tier number and the attribute type name in the code keep keys unique.
        For Each loAttrib As PlayerAttribute In Database.PlayerAttributeListing.Values
            ' Attributes that are not specable get no runes, so if none are specable only the six
            ' fixed runes are returned.
            If loAttrib.IsSpecable Then

                ' The same variable is reused for each tier, but every tier is a new Equipment, so
                ' reassigning it does not alter the rune already added to the list.
                Dim loRune As Equipment = New Equipment()
                loRune.Type = EquipmentType.Rune
                loRune.Name = "Rune of Minor " & loAttrib.Name
                ' Modifier(0) is written without being created here, so a new Equipment must
                ' already expose this slot, and slot 1 for the higher tiers.
                loRune.Modifier(0).Type = ModifierType.Attribute
                loRune.Modifier(0).AttributeType = loAttrib.Type
                loRune.Modifier(0).Value = 1
                loRune.RequirementClass = loAttrib.PlayerClassType
                ' The image depends only on the owning class and the tier, so all runes of one
                ' class and tier share an image.
                loRune.ImageCode = loAttrib.PlayerClass.Type.ToString.ToLower & "_minor"
                ' An attribute whose type name is Strength gives rune1Strength here, then
                ' rune2Strength and rune3Strength below.
                loRune.Code = "rune1" & loAttrib.Type.ToString
                ' Class is the same for all three tiers of an attribute, which groups them, while
                ' Code tells them apart.
                loRune.Class = loAttrib.Type.ToString
                loSortedList.Add(loRune.Code, loRune)

                loRune = New Equipment()
                loRune.Type = EquipmentType.Rune
                loRune.Name = "Rune of Major " & loAttrib.Name
                loRune.Modifier(0).Type = ModifierType.Attribute
                loRune.Modifier(0).AttributeType = loAttrib.Type
                loRune.Modifier(0).Value = 2
                ' The health penalty sits in slot 1, and the minor tier leaves that slot as a new
                ' Equipment has it.
                loRune.Modifier(1).Type = ModifierType.Health
                loRune.Modifier(1).Value = -50
                loRune.RequirementClass = loAttrib.PlayerClassType
                loRune.ImageCode = loAttrib.PlayerClass.Type.ToString.ToLower & "_major"
                loRune.Code = "rune2" & loAttrib.Type.ToString
                loRune.Class = loAttrib.Type.ToString
                loSortedList.Add(loRune.Code, loRune)

                loRune = New Equipment()
                loRune.Type = EquipmentType.Rune
                ' Each tier raises the attribute by one more point, while the health cost grows
                ' from none to 50 to 75.
                loRune.Name = "Rune of Superior " & loAttrib.Name
                loRune.Modifier(0).Type = ModifierType.Attribute
                loRune.Modifier(0).AttributeType = loAttrib.Type
                loRune.Modifier(0).Value = 3
                loRune.Modifier(1).Type = ModifierType.Health
                loRune.Modifier(1).Value = -75
                loRune.RequirementClass = loAttrib.PlayerClassType
                loRune.ImageCode = loAttrib.PlayerClass.Type.ToString.ToLower & "_superior"
                loRune.Code = "rune3" & loAttrib.Type.ToString
                loRune.Class = loAttrib.Type.ToString
                loSortedList.Add(loRune.Code, loRune)
            End If
        Next

        ' Absorption runes are Warrior-only and give 1, 2 and 3 absorption. Their codes follow a
        ' separate "runeX" pattern.
        Dim loRunePieceAbsorption As Equipment = New Equipment()
        loRunePieceAbsorption.Type = EquipmentType.Rune
        loRunePieceAbsorption.Name = "Rune of Minor Absorption"
        ' Only the type and value are set, and AttributeType stays as a new Equipment leaves it.
        loRunePieceAbsorption.Modifier(0).Type = ModifierType.Absorption
        loRunePieceAbsorption.Modifier(0).Value = 1
        ' Warrior is set directly here, while the tiered runes take their class from the
        ' attribute.
        loRunePieceAbsorption.RequirementClass = PlayerClassType.Warrior
        loRunePieceAbsorption.ImageCode = "absorption_minor"
        loRunePieceAbsorption.Code = "runeXAbsorption1"
        ' All three absorption tiers share the Class "absorption" in lower case, while vigor uses
        ' "Vigor", so a case-sensitive match on Class must use each spelling as written.
        loRunePieceAbsorption.Class = "absorption"
        loSortedList.Add(loRunePieceAbsorption.Code, loRunePieceAbsorption)

        loRunePieceAbsorption = New Equipment()
        loRunePieceAbsorption.Type = EquipmentType.Rune
        loRunePieceAbsorption.Name = "Rune of Major Absorption"
        loRunePieceAbsorption.Modifier(0).Type = ModifierType.Absorption
        loRunePieceAbsorption.Modifier(0).Value = 2
        loRunePieceAbsorption.RequirementClass = PlayerClassType.Warrior
        loRunePieceAbsorption.ImageCode = "absorption_major"
        loRunePieceAbsorption.Code = "runeXAbsorption2"
        loRunePieceAbsorption.Class = "absorption"
        loSortedList.Add(loRunePieceAbsorption.Code, loRunePieceAbsorption)

        loRunePieceAbsorption = New Equipment()
        loRunePieceAbsorption.Type = EquipmentType.Rune
        loRunePieceAbsorption.Name = "Rune of Superior Absorption"
        loRunePieceAbsorption.Modifier(0).Type = ModifierType.Absorption
        loRunePieceAbsorption.Modifier(0).Value = 3
        loRunePieceAbsorption.RequirementClass = PlayerClassType.Warrior
        loRunePieceAbsorption.ImageCode = "absorption_superior"
        loRunePieceAbsorption.Code = "runeXAbsorption3"
        loRunePieceAbsorption.Class = "absorption"
        loSortedList.Add(loRunePieceAbsorption.Code, loRunePieceAbsorption)

        ' Vigor runes have no class requirement set, so they keep Equipment's default. They give
        ' 30, 41 and 50 health.
        Dim loRunePieceVigor As Equipment = New Equipment()
        loRunePieceVigor.Type = EquipmentType.Rune
        loRunePieceVigor.Name = "Rune of Minor Vigor"
        ' Vigor uses the same Health modifier type as the tiered penalties, but with positive
        ' values.
        loRunePieceVigor.Modifier(0).Type = ModifierType.Health
        loRunePieceVigor.Modifier(0).Value = 30
        loRunePieceVigor.ImageCode = "vigor_minor"
        loRunePieceVigor.Code = "runeXVigor1"
        loRunePieceVigor.Class = "Vigor"
        loSortedList.Add(loRunePieceVigor.Code, loRunePieceVigor)

        loRunePieceVigor = New Equipment()
        loRunePieceVigor.Type = EquipmentType.Rune
        loRunePieceVigor.Name = "Rune of Major Vigor"
        loRunePieceVigor.Modifier(0).Type = ModifierType.Health
        loRunePieceVigor.Modifier(0).Value = 41
        loRunePieceVigor.ImageCode = "vigor_major"
        loRunePieceVigor.Code = "runeXVigor2"
        loRunePieceVigor.Class = "Vigor"
        loSortedList.Add(loRunePieceVigor.Code, loRunePieceVigor)

        loRunePieceVigor = New Equipment()
        loRunePieceVigor.Type = EquipmentType.Rune
        loRunePieceVigor.Name = "Rune of Superior Vigor"
        loRunePieceVigor.Modifier(0).Type = ModifierType.Health
        loRunePieceVigor.Modifier(0).Value = 50
        loRunePieceVigor.ImageCode = "vigor_superior"
        loRunePieceVigor.Code = "runeXVigor3"
        loRunePieceVigor.Class = "Vigor"
        loSortedList.Add(loRunePieceVigor.Code, loRunePieceVigor)

        ' Each call returns a new list and new Equipment objects, so callers can change them
        ' without affecting the result of a later call.
        Return loSortedList
    End Function

End Class
