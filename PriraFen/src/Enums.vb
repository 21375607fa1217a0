Option Explicit On
Option Strict On

''' <summary>
''' Values start at 1, so an uninitialized LandType field holds 0, which matches no named member.
''' </summary>
Public Enum LandType
    Range = 1
    Touch = 2
    Projectile = 3
End Enum
''' <summary>
''' Class is bracketed because it is a Visual Basic keyword; members take implicit values from 0, so
''' Class is 0 and the default.
''' </summary>
Public Enum RequirementType
    [Class]
    CastFasterOnCorpse
    DamageType
    PlayerState
    CharacterState
    Level
End Enum
''' <summary>
''' Numbered 1 to 5, so a default of 0 is none of these members.
''' </summary>
Public Enum UpdateType
    Always = 1
    OnceDay = 2
    OnceWeek = 3
    OnceMonth = 4
    Never = 5
End Enum
Public Enum RaretyType
    White = 0
    Blue = 1
    Purple = 2
    Gold = 3
    Green = 4
    Customized = 5
End Enum
Public Enum PlaceType
    MajorTown = 0
    Mission = 1
    Outpost = 2
    ExplorableArea = 3
    PvPZone = 4
End Enum
Public Enum SpellType
    Any
    TargetCorpse
End Enum
Public Enum WeaponType
    Hammer
    Sword
    Axe
    Staff
    Wand
    ShortBow
    LongBow
    FlatBow
    RecurveBow
    HornBow
End Enum
Public Enum ShieldType
    Foci = 0
    Shield = 1
End Enum
''' <summary>
''' Values are implicit and follow declaration order, so None is 12 and the default 0 is Attack;
''' inserting a member shifts every later value.
''' </summary>
Public Enum SkillType
    Attack
    AxeAttack
    BindingRitual
    BowAttack
    DualAttack
    Enchantment
    Glyph
    HammerAttack
    Hex
    LeadAttack
    MeleeAttack
    NatureRitual
    None
    OffHandAttack
    PetAttack
    Preparation
    Shout
    Signet
    Skill
    Spell
    Stance
    SwordAttack
    Trap
    WeaponSpell
End Enum
''' <summary>
''' Each basic member occupies its own bit (1, 4, 8, 16, 32). Ally combines Self and OtherAlly into
''' 12. All is 1 Or 4 Or 8 Or 32 = 45, which leaves out Corpse, so All.HasFlag(Target.Corpse) is
''' False.
''' </summary>
<Flags()> Public Enum Target
    Ennemy = 1
    Self = 4
    OtherAlly = 8
    Ally = Self Or OtherAlly
    Corpse = 16
    Other = 32
    All = Ennemy Or Self Or OtherAlly Or Other
End Enum
''' <summary>
''' Each class is a single bit from 1 to 1024. All is 2047, which is 2^11 - 1 and sets all eleven
''' bits, Cursed included.
''' </summary>
<Flags()> Public Enum PlayerClassType
    Elementalist = 1
    Monk = 2
    Mesmer = 4
    Warrior = 8
    Ranger = 16
    Necromancer = 32
    Assassin = 64
    Ritualist = 128
    Dervish = 256
    Paragon = 512
    Cursed = 1024
    All = 2047
End Enum
Public Enum PlayerSex
    Male = 0
    Female = 1
End Enum
Public Enum PlayerRace
    Human = 0
End Enum
''' <summary>
''' Attributes are grouped by class. Each group closes with its own None entry, such as 6 for the
''' Elementalist group and 11 for the Mesmer group. The shared None is 0, matching the declared
''' default value.
''' </summary>
<System.ComponentModel.DefaultValue(0)> Public Enum PlayerAttributeType As Integer
    None = 0
    EnergyStorage = 1
    FireMagic = 2
    AirMagic = 3
    EarthMagic = 4
    WaterMagic = 5
    ElementalistNone = 6
    FastCasting = 7
    Domination = 8
    Illusion = 9
    Inspiration = 10
    MesmerNone = 11
    DivineFavor = 12
    HealingPrayers = 13
    ProtectionPrayers = 14
    SmitingPrayers = 15
    MonkNone = 16
    SoulReaping = 17
    Curses = 18
    DeathMagic = 19
    BloodMagic = 20
    NecromancerNone = 21
    Expertise = 22
    BeastMastery = 23
    Marksmanship = 24
    WildernessSurvival = 25
    RangerNone = 26
    Strength = 27
    AxeMastery = 28
    HammerMastery = 29
    Swordsmanship = 30
    Tactics = 31
    WarriorNone = 32
    CriticalStrikes = 33
    DaggerMastery = 34
    DeadlyArts = 35
    ShadowArts = 36
    AssassinNone = 37
    ChannelingMagic = 38
    Communing = 39
    RestorationMagic = 40
    SpawningPower = 41
    RitualistNone = 42
End Enum
''' <summary>
''' Each type is a distinct bit, so a value can combine several roles. Unknown is 65536, well above
''' Priest (64), so it never overlaps them.
''' </summary>
<Flags()> Public Enum NpcType
    Quest = 1
    SkillTrainer = 2
    TraderArmor = 4
    TraderRune = 8
    MobBoss = 16
    Mob = 32
    Priest = 64
    Unknown = 65536
End Enum
''' <summary>
''' None is the first member, so it is 0 and the default.
''' </summary>
Public Enum ModifierType
    None
    Absorption
    Armor
    ArmorPenetration
    Attribute
    CastFasterOnCorpse
    ConvertDamage
    DoubleAdrenaline
    Damage
    DamageBonus
    EnchantmentsLastLonger
    Energy
    EnergyRegeneration
    EnergyGainOnHit
    Health
    HealthRegeneration
    ImproveSkillRecharge
    ImproveCastTime
    Lengthen
    LifeStealing
    QuickRecovery
    ReduceProtection
    BonusChancePercent
    BonusChanceDamage
    DamageBonusForced
    Conditional
    CraftedByGoodCondition
    FasterCastReq
    EnergyForced
    DecrMinArmor
    IncrCritDmg
    IncrEnergy
    Stacking
    BonusChanceDamageForced
    Minus1EnergyIfBonus
End Enum
Public Enum EffectValueType
    EnergyGain
    EnergyArrowGain
    HealthGain
    HealthArrow
    HitsPSacrifice
    Adrenaline
    Duration
    Movement
    Damage
    AdditionalDamage
    Armor
    Block
    Evade
    Parry
    HitMiss
    Special
    Special2
End Enum
Public Enum EquipmentType
    Head
    Chest
    Legs
    Hands
    Feet
    Weapon
    Shield
    Rune
    Upgrade1
    Upgrade2
    Focus
End Enum
''' <summary>
''' Unknown is 0, so a Genus field that is never set reads as Unknown.
''' </summary>
Public Enum Genus
    Unknown
    Helmet
    Chestplate
    Boots
    Gauntlets
    Leggings
    Focus
    Shield
End Enum
Public Enum ImageSize
    ImageSmall = 16
End Enum
