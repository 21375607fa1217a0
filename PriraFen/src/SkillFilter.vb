''' <summary>
''' Return the skills (or not) according to the value of a specific parameter
''' </summary>
Public Class SkillFilter

    ''' <summary>
    ''' Keeps each skill whose LinkedAttribute.ToString text appears in the collection, in input
    ''' order. An empty collection yields an empty list.
    ''' </summary>
    Public Shared Function FilterAttributeType(ByVal voAllSkills As IEnumerable, ByVal voOnlyThoseAttribute As System.Collections.Specialized.StringCollection) As ArrayList

        Dim alResult As New ArrayList
        ' Every item must be a Skill.
        For Each sk As Skill In voAllSkills
            If voOnlyThoseAttribute.Contains(sk.LinkedAttribute.ToString) Then
                alResult.Add(sk)
            End If
        Next
        Return alResult
    End Function

End Class

Public Class SkillDesc

    Public Sub New()

    End Sub

    Private _sCode As String
    Public Property Code() As String
        Get
            Return Me._sCode
        End Get
        Set(ByVal Value As String)
            Me._sCode = Value
        End Set
    End Property

    Private _sName As String
    Public Property Name() As String
        Get
            Return Me._sName
        End Get
        Set(ByVal Value As String)
            Me._sName = Value
        End Set
    End Property

    Private _sDescription As String
    Public Property Description() As String
        Get
            Return Me._sDescription
        End Get
        Set(ByVal Value As String)
            Me._sDescription = Value
        End Set
    End Property
End Class
