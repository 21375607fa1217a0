''' <summary>
''' Tag names are kept as constants so every reader and writer uses one spelling.
''' </summary>
Public Class XmlTag

#Region " Skill "
    ''' <summary>
    ''' Each value is matched as exact tag text, so it stays as spelled here even where it differs
    ''' from the constant's own name.
    ''' </summary>
    Public Const Absorption As String = "Absorption"
    Public Const ArmorRating As String = "ArmorRating"
    Public Const Attribute As String = "Attribute"
    Public Const Bonus As String = "Bonus"
    ''' <summary>
    ''' The constant name and its text differ: code refers to CharacterState, while the tag read and
    ''' written is CharacterStateType.
    ''' </summary>
    Public Const CharacterState As String = "CharacterStateType"
    Public Const Chance As String = "Chance"
    ''' <summary>
    ''' Brackets let the Visual Basic keyword Class serve as the constant's name; the value is plain
    ''' Class.
    ''' </summary>
    Public Const [Class] As String = "Class"
    Public Const Damage As String = "Damage"
    Public Const DamageType As String = "DamageType"
    Public Const Description As String = "Description"
    Public Const Duration As String = "Duration"
    Public Const Energy As String = "Energy"
    Public Const Enhancement As String = "Enhancement"
    Public Const Health As String = "Health"
    Public Const ID As String = "ID"
    ''' <summary>
    ''' Maximun, Minimun and Rarety keep this spelling in both name and text, because it must match
    ''' the tags in the data exactly.
    ''' </summary>
    Public Const Maximun As String = "Maximun"
    Public Const Minimun As String = "Minimun"
    Public Const Modifier As String = "Modifier"
    Public Const Name As String = "Name"
    Public Const Pips As String = "Pips"
    Public Const Rarety As String = "Rarety"
    Public Const Requirement As String = "Requirement"
    Public Const SpellType As String = "SpellType"
    Public Const TargetState As String = "TargetState"
    Public Const Type As String = "Type"
    Public Const Value As String = "Value"
#End Region ' Skill

#Region " Language "
    ''' <summary>
    ''' Tags of the Language section: the language's names, its authors, translators and web site,
    ''' plus the Text entries.
    ''' </summary>
    Public Const Authors As String = "Authors"
    Public Const LangName As String = "LangName"
    Public Const LangNameInEnglish As String = "LangNameInEnglish"
    Public Const Text As String = "Text"
    Public Const WebSite As String = "WebSite"
    Public Const TranslatedBy As String = "TranslatedBy"
#End Region ' Language

End Class
