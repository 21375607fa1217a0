''' <summary>
''' Keeps one shared table of translated strings by code; SetText adds or overwrites, and GetText
''' returns Nothing for unknown codes.
''' </summary>
Public Module Language
    Private _oAllText As New Hashtable
    Public Function GetText(ByVal vsCode As String) As String
        Return CStr(_oAllText(vsCode))
    End Function
    Public Sub SetText(ByVal vsCode As String, ByVal vsValue As String)
        If _oAllText.ContainsKey(vsCode) Then
            _oAllText(vsCode) = vsValue
        Else
            _oAllText.Add(vsCode, vsValue)
        End If
    End Sub
    Public Sub Clear()
        _oAllText.Clear()
    End Sub
End Module
