Public Class CampaignDescription
    'Returns the localized string representation of a Campaign.
    Public Shared Function Name(ByVal exp As Campaign) As String
        ' A combined value gives a key like "campaignCore, Factions".
        Return Language.GetText("campaign" & exp.ToString)
    End Function
End Class
