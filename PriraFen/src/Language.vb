Public Module Language
    Private _sAllText As New Hashtable
    Public Function GetText(ByVal vsCode As String) As String
        ' Returns Nothing for an unknown code.
        Return CStr(_sAllText(vsCode))
    End Function
    Public Sub SetText(ByVal vsCode As String, ByVal vsValue As String)
        ' If the same code is set more than once, the last value wins.
        If _sAllText.ContainsKey(vsCode) Then
            _sAllText(vsCode) = vsValue
        Else
            _sAllText.Add(vsCode, vsValue)
        End If
    End Sub
    Public Sub Clear()
        _sAllText.Clear()
    End Sub
End Module
