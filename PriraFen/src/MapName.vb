''' <summary>
''' Values are implicit and sequential rather than flags: Tyria is 0, Cantha 1, Elona 2.
''' </summary>
Public Enum MapName
    Tyria
    Cantha
    Elona
End Enum
