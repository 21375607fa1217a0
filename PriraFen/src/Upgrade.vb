''' <summary>
''' One upgrade slot of an item: the modifiers it adds.
''' </summary>
Public Class Upgrade
    Private _oModifiers As New ArrayList

    Public Function GetModifiers() As Modifier()
        Return DirectCast(_oModifiers.ToArray(GetType(Modifier)), Modifier())
    End Function

    Public Function Clone() As Upgrade
        Dim loUpgrade As New Upgrade
        loUpgrade._oModifiers.AddRange(_oModifiers)
        Return loUpgrade
    End Function
End Class
