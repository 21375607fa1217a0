''' <summary>
''' SkillValue pairs a skill with a score; SkillValueComparer orders pairs highest score first,
''' comparing scores scaled by 100 and rounded to integers.
''' </summary>
Public Class SkillValueComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return CInt(DirectCast(y, SkillValue).Value * 100 - DirectCast(x, SkillValue).Value * 100)
    End Function
End Class
Public Class SkillValue
    Public Skill As Skill
    Public Value As Double
    Public Overrides Function ToString() As String
        Return Me.Value.ToString("##.##") & " - " & _
            Me.Skill.Name & " (" & Me.Skill.LinkedAttribute.ToString & ")"
    End Function
End Class
