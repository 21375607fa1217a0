''' <summary>
''' Keeps the selected campaigns as shared bit flags, which callers test, set or clear through
''' Selected; every write raises CampaignChanged.
''' </summary>
Public Class CurrentCampaign

    ''' <summary>
    ''' Starts with four flags combined, so all four read as selected until cleared.
    ''' </summary>
    Private Shared _CampaignSelected As Campaign = Campaign.Core Or Campaign.Factions Or Campaign.Nightfall Or Campaign.Prophecies
    Public Shared Event CampaignChanged(ByVal source As Object, ByVal e As EventArgs)

    Public Shared Property Selected(ByVal exp As Campaign) As Boolean
        Get
            ' True only when every flag in exp is set.
            Return (_CampaignSelected And exp) = exp
        End Get

        Set(ByVal Value As Boolean)
            If Value = True Then
                _CampaignSelected = (_CampaignSelected Or exp)
                RaiseEvent CampaignChanged(Nothing, Nothing)
            Else
                ' And Not clears only exp's bits; the event is raised even when nothing changed.
                _CampaignSelected = (_CampaignSelected And Not exp)
                RaiseEvent CampaignChanged(Nothing, Nothing)
            End If

        End Set
    End Property

End Class
