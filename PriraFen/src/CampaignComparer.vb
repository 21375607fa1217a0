''' <summary>
''' Orders Skill objects ascending by campaign value, since subtracting the two values gives the
''' sign Compare needs (Factions minus Prophecies gives 4 - 2 = 2, so Factions sorts after).
''' </summary>
Public Class CampaignComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim oSkillA As Skill = CType(x, Skill)
        Dim oSkillB As Skill = CType(y, Skill)
        Return oSkillA.Campaign - oSkillB.Campaign
    End Function
End Class
