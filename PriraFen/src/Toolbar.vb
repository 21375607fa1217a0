''' <summary>
''' Holds eight skill-code slots by position and tracks in _iElitePosition where the last elite
''' skill was placed, with -1 for none. SetSkill turns an empty code into a cleared slot and removes
''' the same skill from every slot, matching codes without regard to case, so the skill lands once.
''' Placing an elite skill clears the previous elite's slot. rChanged tells whether the slot's code
''' differs from before; the indexer setter ignores it. IsDefine is true once any slot holds a code.
''' </summary>
Public Class Toolbar

   Public Const MAX_SKILL_PER_TOOLBAR As Integer = 8

   Private _sSkillCode(MAX_SKILL_PER_TOOLBAR - 1) As String
   Private _iElitePosition As Integer = -1

#Region "Reading function"
   Public ReadOnly Property IsDefine() As Boolean
      Get
         Dim vsSkillCode As String
         For Each vsSkillCode In _sSkillCode
            If vsSkillCode IsNot Nothing Then Return True
         Next
         Return False
      End Get
   End Property

   Default Public Property Skill(ByVal viPosition As Integer) As String
      Get
         Return _sSkillCode(viPosition)
      End Get
      Set(ByVal value As String)
         SetSkill(viPosition, value, False)
      End Set
   End Property
#End Region

#Region " SetSkill "
   Public Sub SetSkill(ByVal viPosition As Integer, ByVal vsSkillCode As String, ByRef rChanged As Boolean)
      Debug.Assert(viPosition >= 0)
      Debug.Assert(viPosition <= MAX_SKILL_PER_TOOLBAR - 1)

      If vsSkillCode IsNot Nothing AndAlso vsSkillCode.Length = 0 Then vsSkillCode = Nothing

      If _iElitePosition = viPosition Then _iElitePosition = -1

      Dim oSkill As Skill
      Dim lsOldCode As String = _sSkillCode(viPosition)
      If vsSkillCode IsNot Nothing Then
         oSkill = Database.Skill(vsSkillCode)
         For i As Integer = 0 To MAX_SKILL_PER_TOOLBAR - 1
            If String.Compare(_sSkillCode(i), oSkill.Code, True) = 0 Then _sSkillCode(i) = Nothing
         Next
      End If

      If _sSkillCode(viPosition) <> vsSkillCode Then
         _sSkillCode(viPosition) = vsSkillCode
         If oSkill IsNot Nothing AndAlso oSkill.Elite Then
            If _iElitePosition <> -1 Then _sSkillCode(_iElitePosition) = Nothing
            _iElitePosition = viPosition
         End If
         rChanged = (lsOldCode <> vsSkillCode)
      Else
         rChanged = False
      End If
   End Sub
#End Region

End Class
