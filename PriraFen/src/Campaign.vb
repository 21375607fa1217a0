''' <summary>
''' Each value is a distinct power of two, so campaigns combine with Or.
''' </summary>
<Flags()> _
Public Enum Campaign
    Core = 1
    Prophecies = 2
    Factions = 4
    Nightfall = 8
End Enum
