Public Class SkillTypeInfo
    Public Shared Function Desc(ByVal viSkillType As SkillType) As String
        ' The key looks like "SkillTypeHex".
        Return String.Empty & Language.GetText("SkillType" & viSkillType.ToString)
    End Function
End Class
