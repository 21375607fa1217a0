Public Class CampaignComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim CampaignA As Skill = CType(x, Skill)
        Dim CampaignB As Skill = CType(y, Skill)
        ' Only the sign counts, e.g. 2 minus 8 gives -6, which sorts x first.
        Return CampaignA.Campaign - CampaignB.Campaign
    End Function
End Class
