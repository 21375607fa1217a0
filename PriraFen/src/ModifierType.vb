''' <summary>
''' Lists three kinds of duration change, and adds two plain flags to ModifierTypeInfo; Database
''' sets these flags when it builds its list, to mark which modifier types take a damage type or a
''' character state.
''' </summary>
Public Enum ModifiedDuration
  None
  Lengthen
  QuickRecovery
End Enum

'--------------------------------------------------

Partial Public Class ModifierTypeInfo

  '- UseDamageType
  Private _bUseDamageType As Boolean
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
