Imports PriraFen

''' <summary>
''' Values are sequential rather than single bits, so combining them with Or can produce another
''' member: Account Or Character equals Equipments.
''' </summary>
<Flags()> _
Public Enum Tabs
    None = 0
    Account = 1
    Character = 2
    Equipments = 3
    Skills = 4
    Map = 5
End Enum

<Flags()> _
Public Enum ObjectType
    Character = 0
    Account = 1
    Teams = 2
End Enum

''' <summary>
''' Determine which was the last column clicked in the main data grid (Skill)
''' </summary>
''' <remarks></remarks>
Public Enum ColumnSelected
    None = 0
    Name = 1
    Attribute = 2
    EnergyCost = 3
    CastTime = 4
    RechargeTime = 5
    Damage = 6
    Duration = 7
    SkillType = 8
    Campaign = 9
End Enum
