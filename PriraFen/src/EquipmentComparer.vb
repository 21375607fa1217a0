Public Class EquipmentComparer
  Implements IComparer

  ''' <summary>
  ''' Both arguments must be Equipment. Lower rarity values sort first, and ties fall back to a
  ''' case-sensitive name order.
  ''' </summary>
  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements IComparer.Compare
    Dim voEquipment1 As Equipment = CType(x, Equipment)
    Dim voEquipment2 As Equipment = CType(y, Equipment)

    If voEquipment1.RaretyType <> voEquipment2.RaretyType Then
      Return voEquipment1.RaretyType - voEquipment2.RaretyType
    End If

    Return String.Compare(voEquipment1.Name, voEquipment2.Name, False)

  End Function

End Class
