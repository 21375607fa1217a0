Imports Microsoft.VisualBasic
Imports System.Web.HttpUtility
Imports System.Drawing
Imports System.Windows.Forms

#Region "Common"
''' <summary>
''' Single-bit values that may be combined; no member stands for zero.
''' </summary>
<Flags()> _
Public Enum EffectType
	CureCondition = 8
	IgnoreArmor = 16
	ExploitCorpse = 64
End Enum
#End Region
