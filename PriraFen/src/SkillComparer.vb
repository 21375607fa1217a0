''' <summary>
''' Sort a nameList depending on a specific parameter
''' </summary>
Public Class SkillNameComparer
    Implements IComparer
    ''' <summary>
    ''' Orders two skills by Name with String.Compare, which is culture-sensitive and case-sensitive
    ''' and puts a Nothing name before any text. Both arguments must be Skill instances: any other
    ''' type makes the cast throw, and a Nothing argument fails when Name is read.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        Return String.Compare(sk1.Name, sk2.Name)
    End Function
End Class

''' <summary>
''' Each Inverse class follows this pattern: it builds a fresh ascending comparer on every call and
''' negates its result.
''' </summary>
Public Class SkillNameComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Negating the ascending result puts last a pair that SkillNameComparer ranks first, and
        ' equal names still return 0.
        Return -New SkillNameComparer().Compare(x, y)
    End Function
End Class

Public Class SkillAttributeNameComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Keyed on DisplayName instead of Name, so this order can differ from SkillNameComparer
        ' whenever a skill's two texts differ.
        Return String.Compare(sk1.DisplayName, sk2.DisplayName)
    End Function
End Class

Public Class SkillAttributeNameComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return -New SkillAttributeNameComparer().Compare(x, y)
    End Function
End Class

''' <summary>
''' Applies the same ordering as SkillEnergyCostComparer further down; editing one does not change
''' the other.
''' </summary>
Public Class SkillEnergyCostAdjustedComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Lower EnergyCost comes first and equal costs fall back to DisplayName. Example: costs 5
        ' and 10 give -1 straight away; two skills both costing 5 with display texts Aura and Bolt
        ' give a negative String.Compare, so Aura sorts first.
        If sk1.EnergyCost < sk2.EnergyCost Then
            'x plus petit que y
            Return -1
        ElseIf sk1.EnergyCost > sk2.EnergyCost Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            Return String.Compare(sk1.DisplayName, sk2.DisplayName)
        End If
    End Function
End Class

Public Class SkillEnergyCostAdjustedComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Negation reverses the DisplayName tie-break as well, so skills of equal cost end up in
        ' descending display-name order.
        Return -New SkillEnergyCostAdjustedComparer().Compare(x, y)
    End Function
End Class
Public Class SkillEnergyCostComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        If sk1.EnergyCost < sk2.EnergyCost Then
            'x plus petit que y
            Return -1
        ElseIf sk1.EnergyCost > sk2.EnergyCost Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            Return String.Compare(sk1.DisplayName, sk2.DisplayName)
        End If
    End Function
End Class
Public Class SkillEnergyCostComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return -New SkillEnergyCostComparer().Compare(x, y)
    End Function
End Class

Public Class SkillCastTimeComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Shorter CastTime first; ties are broken by Name, unlike the energy-cost comparers, which
        ' use DisplayName.
        If sk1.CastTime < sk2.CastTime Then
            'x plus petit que y
            Return -1
        ElseIf sk1.CastTime > sk2.CastTime Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            Return String.Compare(sk1.Name, sk2.Name)
        End If
    End Function
End Class

Public Class SkillCastTimeComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' The longest cast comes first, and equal cast times sort by Name in reverse.
        Return -New SkillCastTimeComparer().Compare(x, y)
    End Function
End Class

''' <summary>
''' Same ordering as SkillCastTimeComparer, including the Name tie-break.
''' </summary>
Public Class SkillCastTimeAdjustedComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        If sk1.CastTime < sk2.CastTime Then
            'x plus petit que y
            Return -1
        ElseIf sk1.CastTime > sk2.CastTime Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            Return String.Compare(sk1.Name, sk2.Name)
        End If
    End Function
End Class

Public Class SkillCastTimeAdjustedComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return -New SkillCastTimeAdjustedComparer().Compare(x, y)
    End Function
End Class

Public Class SkillRechargeTimeComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Three-level key: RechargeTime, then Adrenaline, then Name. Example: two skills that both
        ' recharge in 10, with Adrenaline 0 and 4, return -1 from the Adrenaline step before names
        ' are compared.
        If sk1.RechargeTime < sk2.RechargeTime Then
            'x plus petit que y
            Return -1
        ElseIf sk1.RechargeTime > sk2.RechargeTime Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            If sk1.Adrenaline < sk2.Adrenaline Then
                Return -1
            ElseIf sk1.Adrenaline > sk2.Adrenaline Then
                Return 1
            Else
                Return String.Compare(sk1.Name, sk2.Name)
            End If
        End If
    End Function
End Class

Public Class SkillRechargeTimeComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Reverses every level at once, so the longest recharge comes first, then the highest
        ' Adrenaline, then the last name.
        Return -New SkillRechargeTimeComparer().Compare(x, y)
    End Function
End Class

Public Class SkillDamageComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Ascending Damage with Name as the tie-break, so a skill with a smaller Damage value
        ' always precedes one with a larger value.
        If sk1.Damage < sk2.Damage Then
            'x plus petit que y
            Return -1
        ElseIf sk1.Damage > sk2.Damage Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            Return String.Compare(sk1.Name, sk2.Name)
        End If
    End Function
End Class

Public Class SkillDamageComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return -New SkillDamageComparer().Compare(x, y)
    End Function
End Class

Public Class SkillDurationComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Ascending Duration, with Name deciding between equal durations.
        If sk1.Duration < sk2.Duration Then
            'x plus petit que y
            Return -1
        ElseIf sk1.Duration > sk2.Duration Then
            'x plus grand que y
            Return 1
        Else
            'x égal à y
            Return String.Compare(sk1.Name, sk2.Name)
        End If
    End Function
End Class

Public Class SkillDurationComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Descending Duration; equal durations sort by Name in reverse.
        Return -New SkillDurationComparer().Compare(x, y)
    End Function
End Class

Public Class SkillTypeComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sk1 As Skill = CType(x, Skill)
        Dim sk2 As Skill = CType(y, Skill)
        ' Compares the ToString text of SkillType, so types are ordered by that text rather than
        ' by any underlying value; for example, types whose text is Attack and Spell put Attack
        ' first.
        Dim res As Integer = String.Compare(sk1.SkillType.ToString, sk2.SkillType.ToString)
        If res = 0 Then
            ' Name decides the order only when both type texts are equal.
            Return String.Compare(sk1.Name, sk2.Name)
        Else
            Return res
        End If
    End Function
End Class

Public Class SkillTypeComparerInverse
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Negation flips both the type order and the Name tie-break.
        Return -New SkillTypeComparer().Compare(x, y)
    End Function
End Class
