''' <summary>
''' Orders skills by campaign in descending order by negating the ascending comparer's result.
''' </summary>
Public Class CampaignComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return 0 - New CampaignComparer().Compare(x, y)
    End Function
End Class
