''' <summary>
''' Orders equipment by rarity value in ascending order, then by name with a case-sensitive
''' comparison; both arguments must be Equipment, or CType throws.
''' </summary>
Public Class EquipmentComparer
  Implements IComparer

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements IComparer.Compare
    Dim oEquipment1 As Equipment = CType(x, Equipment)
    Dim oEquipment2 As Equipment = CType(y, Equipment)

    If oEquipment1.RaretyType <> oEquipment2.RaretyType Then
      Return oEquipment1.RaretyType - oEquipment2.RaretyType
    End If

    Return String.Compare(oEquipment1.Name, oEquipment2.Name, False)

  End Function

End Class
