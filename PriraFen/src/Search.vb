Public Class Search

    Private Sub New()
        ' Avoid creation of instance of this class
    End Sub

    ''' <summary>
    ''' Filter the Items by doing a Search on the Name property of every item
    ''' </summary>
    ''' <param name="voItems">Original list of items</param>
    ''' <param name="vsSearchText">Search text to match</param>
    ''' <returns>Collection of items that match the search text</returns>
    Public Shared Function Filter(ByVal voItems As IEnumerable, ByVal vsSearchText As String) As ArrayList
        Dim oResultList As New ArrayList
        Dim asSearchTokens() As String
        ' vsSearchText must not be Nothing, because Trim is called on it directly.
        Dim sSearchText As String
        Dim iToken As Integer
        Dim oItem As ISearchable

        ' Copy the search parameter
        sSearchText = vsSearchText

        ' 1. trim to avoid 2 spaces beside each other (split)
        ' 2. finally split the search parameter into an array of words
        sSearchText = sSearchText.Trim(" "c)
        ' Trim removes only the outer spaces. Inner runs of spaces still produce empty tokens, so
        ' "fire  ward" gives {"fire", "", "ward"}, and blank input gives a single empty token.
        asSearchTokens = sSearchText.Split(" "c)

        ' search are not case sensitive ("S"="s")
        For iToken = 0 To asSearchTokens.Length - 1
            ' Tokens are lowered once here, so Match implementations only need to lower their own
            ' text.
            asSearchTokens(iToken) = asSearchTokens(iToken).ToLower()
        Next

        ' Add all items that match to the search string to the result list
        For Each oItem In voItems
            If oItem.Match(asSearchTokens) Then
                oResultList.Add(oItem)
            End If
        Next

        ' Return the result collection
        Return oResultList

    End Function

    ''' <summary>
    ''' This follows the same steps as Filter, but items must implement ISearchableEx and are tested
    ''' with MatchEx.
    ''' </summary>
    Public Shared Function FilterEx(ByVal voItems As IEnumerable, ByVal vsSearchText As String) As ArrayList
        Dim oResultList As New ArrayList
        Dim asSearchTokens() As String
        Dim sSearchText As String
        Dim iToken As Integer
        Dim oItem As ISearchableEx

        ' Copy the search parameter
        sSearchText = vsSearchText

        ' 1. trim to avoid 2 spaces beside each other (split)
        ' 2. finally split the search parameter into an array of words
        sSearchText = sSearchText.Trim(" "c)
        asSearchTokens = sSearchText.Split(" "c)

        ' search are not case sensitive ("S"="s")
        For iToken = 0 To asSearchTokens.Length - 1
            asSearchTokens(iToken) = asSearchTokens(iToken).ToLower()
        Next

        ' Add all items that match to the search string to the result list
        For Each oItem In voItems
            If oItem.MatchEx(asSearchTokens) Then
                oResultList.Add(oItem)
            End If
        Next

        ' Return the result collection
        Return oResultList

    End Function

End Class
