''' <summary>
''' Compare two skills and give a grade on their similitude
''' </summary>
Public Class SkillSimilar

    ''' <summary>
    ''' Private, so SkillSimilar cannot be instantiated; all its members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Scores every skill in Database.SkillListing against the reference and wraps each skill with
    ''' its score in a SkillValue. The list comes back sorted by SkillValueComparer. The reference
    ''' itself is scored too when it is in the listing.
    ''' </summary>
    Public Shared Function CompareSkill(ByVal oReference As Skill) As ArrayList

        Dim resList As New ArrayList
        Dim sv As SkillValue

        For Each sk As Skill In Database.SkillListing.Values
            sv = New SkillValue
            sv.Skill = sk
            sv.Value = Compare(oReference, sk)
            resList.Add(sv)
        Next
        resList.Sort(New SkillValueComparer)

        Return resList
    End Function

    ''' <summary>
    ''' Sums weighted sub-scores into a grade that starts at 0. Numeric traits add at most their
    ''' factor. Shared conditions, effect types and projectile type add theirs. One-sided traits and
    ''' unmatched targets subtract, so the total can be negative.
    ''' </summary>
    Public Shared Function Compare(ByVal oReference As Skill, ByVal oCandidate As Skill) As Double
        Dim result As Double

        ' Example: EnergyCost 5 against 10 gives ratio 0.5, which times weight 2 adds 1.0; equal
        ' non-zero costs add the full 2.
        result += _RankValue(oReference.EnergyCost, oCandidate.EnergyCost, 2)
        result += _RankValue(oReference.CastTime, oCandidate.CastTime, 3)
        result += _RankValue(oReference.EnergyArrow, oCandidate.EnergyArrow, 5)
        result += _RankValue(oReference.Adrenaline, oCandidate.Adrenaline, 2)

        ' Resolves to the SkillType overload, which adds weight 5 only on an exact type match and
        ' nothing otherwise.
        result += _RankValue(oReference.SkillType, oCandidate.SkillType, 5)
        result += _RankValue(oReference.Duration, oCandidate.Duration, 2)
        result += _RankValue(oReference.Damage, oCandidate.Damage, 3)

        'conditions
        For Each iCondition As CharacterStateType In System.Enum.GetValues(GetType(CharacterStateType))
            ' Each CharacterStateType value is judged separately with weight 10. Shared adds 10,
            ' reference-only subtracts 1, candidate-only subtracts 0.2, and neither adds 0.
            result += _RankCondition(oReference, oCandidate, iCondition, 10)
        Next

        For Each iEffectType As EffectType In System.Enum.GetValues(GetType(EffectType))
            ' Same Boolean scheme per EffectType with weight 15, so one shared effect type
            ' outweighs any single numeric trait.
            result += _RankEffectType(oReference, oCandidate, iEffectType, 15)
        Next

        For Each iEffectValueType As EffectValueType In System.Enum.GetValues(GetType(EffectValueType))
            ' For each EffectValueType, the first non-zero value found among each skill's effects
            ' is ratio-ranked with weight 6.
            result += _RankEffectValueType(oReference, oCandidate, iEffectValueType, 6)
        Next

        'affectation
        result += _RankAffectation(oReference, oCandidate, 10)

        'projectile type
        result += _RankProjectileType(oReference, oCandidate, 3)

        Return result

    End Function

    ''' <summary>
    ''' A skill counts as having the condition when any of its effects reports it. The loop stops at
    ''' the first hit, and a skill with no effects counts as not having it.
    ''' </summary>
    Private Shared Function _RankCondition(ByVal oReference As Skill, ByVal oCandidate As Skill, ByVal viCondition As CharacterStateType, ByVal factor As Double) As Double
        Dim bCandidate As Boolean, bReference As Boolean

        For Each ef As Effect In (oReference.Effects)
            If ef.ConditionAffected(viCondition) Then bReference = True : Exit For
        Next
        For Each ef As Effect In (oCandidate.Effects)
            If ef.ConditionAffected(viCondition) Then bCandidate = True : Exit For
        Next

        ' The reference goes first because the Boolean ranking is asymmetric. Swapping
        ' bReference and bCandidate changes the size of the penalty.
        Return _RankValue(bReference, bCandidate, factor)

    End Function

    ''' <summary>
    ''' Same any-effect test as _RankCondition, applied to EffectAffected.
    ''' </summary>
    Private Shared Function _RankEffectType(ByVal oReference As Skill, ByVal oCandidate As Skill, ByVal viEffectType As EffectType, ByVal factor As Double) As Double
        Dim bCandidate As Boolean, bReference As Boolean

        For Each ef As Effect In (oReference.Effects)
            If ef.EffectAffected(viEffectType) Then bReference = True : Exit For
        Next
        For Each ef As Effect In (oCandidate.Effects)
            If ef.EffectAffected(viEffectType) Then bCandidate = True : Exit For
        Next

        Return _RankValue(bReference, bCandidate, factor)

    End Function

    ''' <summary>
    ''' Keeps the first non-zero value in effect order; if every effect yields 0, or there are no
    ''' effects, the value stays 0. Example: reference effects giving 0 then 3 yield 3, which
    ''' against a candidate value of 6 adds 0.5 × 6 = 3.
    ''' </summary>
    Private Shared Function _RankEffectValueType(ByVal oReference As Skill, ByVal oCandidate As Skill, ByVal viEffectValueType As EffectValueType, ByVal factor As Double) As Double
        Dim iCandidate As Integer, iReference As Integer

        For Each ef As Effect In (oReference.Effects)
            iReference = ef.Value(viEffectValueType)
            If iReference <> 0 Then Exit For
        Next
        For Each ef As Effect In (oCandidate.Effects)
            iCandidate = ef.Value(viEffectValueType)
            If iCandidate <> 0 Then Exit For
        Next

        Return _RankValue(iReference, iCandidate, factor)

    End Function

    ''' <summary>
    ''' Averages target-times-area similarity over the effect pairs whose targets match at all.
    ''' A pair scoring 0 on target adds nothing to dScore and is left out of iPairCount.
    ''' </summary>
    Private Shared Function _RankAffectation(ByVal oReference As Skill, ByVal oCandidate As Skill, ByVal factor As Double) As Double
        Dim iPairCount As Integer
        Dim dScore As Double
        Dim res As Double
        For Each effRef As Effect In oReference.Effects
            For Each effCand As Effect In oCandidate.Effects
                ' The Target arguments select the target-table overload, not this method again.
                res = _RankAffectation(effRef.Affect, effCand.Affect)
                ' A pair with target score 0 is left out of the count. A pair with area score 0
                ' still counts and pulls the average down.
                If res <> 0 Then iPairCount += 1
                dScore += res * _RankAreaOfEffect(effRef.AreaOfEffects, effCand.AreaOfEffects)

            Next
        Next
        If iPairCount > 0 Then
            ' Example: two counted pairs scoring 1 × 0.5 and 0.5 × 1 give dScore 1.0 and an
            ' average of 0.5, which times 10 is 5.
            Return (dScore / iPairCount) * factor
        Else
            ' No matching target pair costs 0.2 × factor. This includes either skill having no
            ' effects.
            Return -0.2 * factor
        End If

    End Function

    ''' <summary>
    ''' Gives the similarity of the reference target to the candidate target, from 0 to 1. The table
    ''' is not symmetric: Ally against Self gives 0.6, but Self against Ally gives 0.4.
    ''' </summary>
    Private Shared Function _RankAffectation(ByVal viReference As Target, ByVal viCandidate As Target) As Double
        Select Case viReference
            Case Target.All
                Select Case viCandidate
                    Case Target.All : Return 1
                    Case Target.Ally : Return 0.5
                    Case Target.Ennemy : Return 0.5
                    Case Target.Other : Return 0.5
                    Case Target.OtherAlly : Return 0.4
                    Case Target.Self : Return 0.2
                End Select
            Case Target.Ally
                Select Case viCandidate
                    Case Target.All : Return 0.5
                    Case Target.Ally : Return 1
                    Case Target.Other : Return 0.5
                    Case Target.OtherAlly : Return 0.7
                    Case Target.Self : Return 0.6
                End Select
            Case Target.Corpse
                Select Case viCandidate
                    Case Target.Corpse : Return 1
                End Select
            Case Target.Ennemy
                Select Case viCandidate
                    Case Target.All : Return 0.2
                    Case Target.Other : Return 0.3
                    Case Target.Ennemy : Return 0.7
                End Select
            Case Target.Other
                Select Case viCandidate
                    Case Target.All : Return 0.5
                    Case Target.Ally : Return 0.7
                    Case Target.Other : Return 1
                    Case Target.OtherAlly : Return 0.9
                    Case Target.Ennemy : Return 0.7
                End Select
            Case Target.OtherAlly
                Select Case viCandidate
                    Case Target.All : Return 0.4
                    Case Target.Ally : Return 0.9
                    Case Target.Other : Return 0.8
                    Case Target.OtherAlly : Return 1
                End Select
            Case Target.Self
                Select Case viCandidate
                    Case Target.All : Return 0.2
                    Case Target.Ally : Return 0.4
                    Case Target.Self : Return 1
                End Select
        End Select
        ' Any pair not listed, such as Corpse against anything but Corpse, ends here with 0 and is
        ' then left out of the affectation average.
        Return 0
    End Function

    ''' <summary>
    ''' Area similarity from 0 to 1, also asymmetric: Nearby against Area gives 0.9, while Area
    ''' against Nearby gives 0.5. A Target candidate scores 0 against any reference other than
    ''' Target.
    ''' </summary>
    Private Shared Function _RankAreaOfEffect(ByVal viReference As AreaOfEffect, ByVal viCandidate As AreaOfEffect) As Double
        Select Case viReference
            Case AreaOfEffect.Area
                Select Case viCandidate
                    Case AreaOfEffect.Area : Return 1
                    Case AreaOfEffect.Location : Return 0.5
                    Case AreaOfEffect.Nearby : Return 0.5
                    Case AreaOfEffect.Realm : Return 0.2 'à cause du skill de protection facilement toutes la map
                    Case Else : Return 0
                End Select
            Case AreaOfEffect.Location
                Select Case viCandidate
                    Case AreaOfEffect.Area : Return 0.5
                    Case AreaOfEffect.Location : Return 1
                    Case AreaOfEffect.Nearby : Return 0.5
                    Case AreaOfEffect.Realm : Return 0.2
                    Case Else : Return 0
                End Select
            Case AreaOfEffect.Nearby
                Select Case viCandidate
                    Case AreaOfEffect.Area : Return 0.9
                    Case AreaOfEffect.Location : Return 0.7
                    Case AreaOfEffect.Nearby : Return 1
                    Case AreaOfEffect.Realm : Return 0.2
                    Case Else : Return 0
                End Select
            Case AreaOfEffect.Realm
                Select Case viCandidate
                    Case AreaOfEffect.Area : Return 0.3
                    Case AreaOfEffect.Location : Return 0.1
                    Case AreaOfEffect.Nearby : Return 0.1
                    Case AreaOfEffect.Realm : Return 1
                    Case Else : Return 0
                End Select
            Case AreaOfEffect.Target
                Select Case viCandidate
                    Case AreaOfEffect.Area : Return 0.3
                    Case AreaOfEffect.Location : Return 0.3
                    Case AreaOfEffect.Nearby : Return 0.3
                    Case AreaOfEffect.Target : Return 1
                    Case Else : Return 0
                End Select
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' All or nothing: returns the full factor as soon as a non-Range reference effect shares its
    ''' LandType with any candidate effect, and 0 otherwise, so it never subtracts.
    ''' </summary>
    Private Shared Function _RankProjectileType(ByVal voReference As Skill, ByVal voCandidate As Skill, ByVal factor As Double) As Double

        For Each ef1 As Effect In (voReference.Effects)
            ' Range effects on the reference side are skipped, so two skills that match only on
            ' Range earn no bonus.
            If ef1.LandType = LandType.Range Then Continue For
            For Each ef2 As Effect In (voCandidate.Effects)
                If ef1.LandType = ef2.LandType Then Return factor
            Next
        Next
        Return 0.0
    End Function

    ''' <summary>
    ''' Scores the ratio of the smaller value to the larger.
    ''' </summary>
    Private Shared Function _RankValue(ByVal refValue As Double, ByVal candidateValue As Double, ByVal factor As Double) As Double
        ' Two zeros count as neutral rather than a match, so two skills that both have no cost add
        ' nothing.
        If refValue = 0 AndAlso candidateValue = 0 Then Return 0
        ' Only one side being zero is a small penalty of -0.1 × factor.
        If refValue = 0 OrElse candidateValue = 0 Then Return -0.1 * factor
        ' Dividing the smaller by the larger gives the same score whichever side is bigger: 2
        ' against 3 and 3 against 2 both give 0.667 × factor.
        Dim x As Double = refValue / candidateValue
        If x > 1 Then x = 1 / x
        Return x * factor
    End Function


    Private Shared Function _RankValue(ByVal refValue As SkillType, ByVal candidateValue As SkillType, ByVal factor As Double) As Double
        ' Unlike the numeric overload there is no partial credit: any difference scores 0.
        If refValue = candidateValue Then Return factor
        Return 0
    End Function

    Private Shared Function _RankValue(ByVal refValue As Boolean, ByVal candidateValue As Boolean, ByVal factor As Double) As Double
        ' Both false is a neutral 0; both true earns the full factor.
        If refValue = candidateValue AndAlso Not refValue Then Return 0
        If refValue = candidateValue Then Return factor
        ' Reference has the trait and candidate lacks it: -0.1 × factor. The reverse case costs
        ' only -0.02 × factor.
        If refValue And Not candidateValue Then Return factor * -0.1 'dégradé
        Return factor * -0.02
    End Function

End Class
