''' <summary>
''' Flag bits for effect kinds; 8, 16 and 64 combine with Or.
''' </summary>
<Flags()> _
Public Enum EffectType
	CureCondition = 8
	IgnoreArmor = 16
	ExploitCorpse = 64
End Enum
