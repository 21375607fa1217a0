''' <summary>
''' Declares flag enums for damage kinds and character states, a small holder that pairs a damage
''' type with a display name, and two plain enums for export styles and area of effect. Combined
''' members such as Elemental and Physical are bitwise unions of single-bit members, so callers can
''' test membership with And.
''' </summary>
<Flags()> _
Public Enum DamageType
	All = 0
	''' <summary>
	''' Fire, Ice, Lightning and Earth combine to 1+2+4+8 = 15; a member may reference later ones
	''' because enum constants are resolved by value.
	''' </summary>
	Elemental = Fire Or Ice Or Lightning Or Earth
	Fire = 1
	Ice = 2
	Lightning = 4
	Earth = 8
	''' <summary>
	''' Blunt, Slashing and Piercing combine to 64+128+256 = 448.
	''' </summary>
	Physical = Blunt Or Slashing Or Piercing
	Blunt = 64
	Slashing = 128
	Piercing = 256
	Holy = 1024
	Chaos = 2048
	Dark = 4096
End Enum

''' <summary>
''' Backed by Long because the members from HealthAbove50 onward need bits above 31, which an
''' Integer enum cannot hold; each member is a distinct single bit, and None = 0 means no state.
''' </summary>
<Flags()> _
Public Enum CharacterStateType As Long
	None = 0
	Armor = 1
	ArmorPenetration = 2
	Bleeding = 4
	Blind = 8
	BreakEnchantement = 16
	Crippled = 32
	Dazed = 64
	DeepWound = 128
	Disease = 256
	EnergyDegeneration = 512
	EnergyGain = 1024
	EnergyLost = 2048
	EnergyRegeneration = 4096
	Evade = 8192
	Exhaustion = 16384
	HealthDegeneration = 32768
	HealthGain = 65536
	HealthLost = 131072
	HealthRegeneration = 262144
	Interrupted = 524288
	KnockedDown = 1048576
	OnFire = 2097152
	Poison = 4194304
	Slow = 8388608
	Speed = 16777216
	Weakness = 33554432
	UsingSkill = 67108864
	Attacking = 134217728
	Casting = 268435456
	Enchanted = 536870912
	Hex = 1073741824
	HealthAbove50 = 2147483648L
	HealthBelow50 = 4294967296L
	Stance = 8589934592L
	Block = 17179869184L
	Bow = 34359738368L
	Hammer = 68719476736L
	HexEpidemic = 137438953472L
	Deepfreeze = 274877906944L
	SpearProof = 549755813888L
	AxeProof = 1099511627776L
	ScytheProof = 2199023255552L
	SwordProof = 4398046511104L
	StaffProof = 8796093022208L
	WandProof = 17592186044416L
	MartialWeaponProtection = 35184372088832L
	OnUnconscious = 70368744177664L
End Enum

Public Class DamageTypeInfo
	Private _iType As DamageType
	Private _sName As String

	Public Sub New()
	End Sub

	Public Sub New(ByVal viType As DamageType)
		Type = viType
	End Sub

	Public Property Type() As DamageType
		Get
			Return _iType
		End Get
		Set(ByVal Value As DamageType)
			_iType = Value
		End Set
	End Property

	Public Property Name() As String
		Get
			' The name is built once from the enum text and cached, so a later change to Type does
			' not refresh it unless Name is first set back to Nothing.
			If _sName Is Nothing Then
				_sName = Common.SpaceString(Type.ToString())
			End If
			Return _sName
		End Get
		Set(ByVal Value As String)
			_sName = Value
		End Set
	End Property
End Class

Public Enum ConfigExportStyle
	PlainText
	vBCode
	vBCodeNoColor
	vbCodeNoColorNoSize
	VNBoard
	Html
	phpBB
	PunBB
	NoColorPhpBb
	gwBBCode
End Enum

Public Enum AreaOfEffect
	Target = 1		'Target hit
	Nearby = 2		'A circle around the target
	Area = 3		'A circle (User choose the center (ex cost for flame line))
	Realm = 4		'Hits every living enemy current shard
	Location = 5		'User choose the center
End Enum
