Public Enum ModifiedDuration
  None
  Lengthen
  QuickRecovery
End Enum

'--------------------------------------------------

Public Class ModifierTypeInfo

  ''' <summary>
  ''' Database.ModifierTypeInfo looks entries up by this enum value, not by searching for Type.
  ''' </summary>
  Public Property Type() As ModifierType
    Get
      Return _iModifierype
    End Get
    Set(ByVal Value As ModifierType)
      _iModifierype = Value
    End Set
  End Property

  Private _iModifierype As ModifierType

  '- Name
  Private _sName As String
  Public Property Name() As String
    Get
      Return _sName
    End Get
    Set(ByVal Value As String)
      _sName = Value
    End Set
  End Property

  '- UseDamageType
  Private _bUseDamageType As Boolean
  ''' <summary>
  ''' Tells callers whether a damage type or a character state applies to this modifier kind. Both
  ''' flags default to False.
  ''' </summary>
  Public Property UseDamageType() As Boolean
    Get
      Return _bUseDamageType
    End Get
    Set(ByVal Value As Boolean)
      _bUseDamageType = Value
    End Set
  End Property

  '- UseCharacterStateType
  Private _bUseCharacterStateType As Boolean
  Public Property UseCharacterStateType() As Boolean
    Get
      Return _bUseCharacterStateType
    End Get
    Set(ByVal Value As Boolean)
      _bUseCharacterStateType = Value
    End Set
  End Property

End Class
