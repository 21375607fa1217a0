''' <summary>
''' Flag values are distinct powers of two, so campaigns combine with Or and are tested with And.
''' </summary>
<Flags()> _
Public Enum Campaign
    Core = 1
    Prophecies = 2
    Factions = 4
    Nightfall = 8
End Enum
