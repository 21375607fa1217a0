''' <summary>
''' Declares two contracts letting a type report whether it matches given search tokens.
''' </summary>
Public Interface ISearchable
    Function Match(ByVal vsSearchTokens As String()) As Boolean
End Interface

Public Interface ISearchableEx
    Function MatchEx(ByVal vsSearchTokens As String()) As Boolean
End Interface
