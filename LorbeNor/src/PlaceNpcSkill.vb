' Bundles a place, an NPC and a skill so the three can be passed and stored as one value.
Imports PriraFen

Public Class PlaceNpcSkill
    Private _oPlace As Place
    Private _oNpc As Npc
    Private _oSkill As Skill

    ''' <summary>
    ''' This constructor is private, so the only public way to build one is with all three parts;
    ''' the properties can still replace each part later.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Sub New(ByVal voPlace As Place, ByVal voNpc As Npc, ByVal voSkill As Skill)
        _oPlace = voPlace
        _oNpc = voNpc
        _oSkill = voSkill
    End Sub

    Public Property Place() As PriraFen.Place
        Get
            Return _oPlace
        End Get
        Set(ByVal Value As PriraFen.Place)
            _oPlace = Value
        End Set
    End Property
    Public Property Npc() As PriraFen.Npc
        Get
            Return _oNpc
        End Get
        Set(ByVal Value As PriraFen.Npc)
            _oNpc = Value
        End Set
    End Property
    Public Property Skill() As PriraFen.Skill
        Get
            Return _oSkill
        End Get
        Set(ByVal Value As PriraFen.Skill)
            _oSkill = Value
        End Set
    End Property
End Class
