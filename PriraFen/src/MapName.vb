''' <summary>
''' Members get 0, 1 and 2 in order; they are not flags.
''' </summary>
Public Enum MapName
    Tyria
    Cantha
    Elona
End Enum
