''' <summary>
''' Describes one character state: its type, whether it counts as a condition, a list of skill
''' strings, lowercase text patterns, and a display name and description that XmlSerializer skips
''' because of XmlIgnore. Its page address joins a fixed folder, the name passed through
''' Common.WebName, and Common.FILE_EXTENTION, so the name "Deep Wound" gives
''' "/Library/Condition/Deep-Wound.aspx". ToString shows the name.
''' </summary>
Public Class CharacterState
    Private _iType As CharacterStateType
    Private _bIsCondition As Boolean
    Private _sSkills As Specialized.StringCollection
    Private _sTextMatch() As String
    Private _sName As String = String.Empty
    Private _sDescription As String = String.Empty

    Public Property Type() As CharacterStateType
        Get
            Return _iType
        End Get
        Set(ByVal value As CharacterStateType)
            _iType = value
        End Set
    End Property
    Public Property IsCondition() As Boolean
        Get
            Return _bIsCondition
        End Get
        Set(ByVal value As Boolean)
            _bIsCondition = value
        End Set
    End Property
    Public Property Skills() As Specialized.StringCollection
        Get
            ' Created on demand, so the getter does not return Nothing, even after the setter has
            ' stored Nothing.
            If _sSkills Is Nothing Then _sSkills = New Specialized.StringCollection()
            Return _sSkills
        End Get
        Set(ByVal value As Specialized.StringCollection)
            _sSkills = value
        End Set
    End Property
    Public Property TextMatch() As String()
        Get
            ' Stays Nothing until the setter has run.
            Return _sTextMatch
        End Get
        Set(ByVal Value() As String)
            ' Nothing and blank entries are dropped and the rest are lowercased but not trimmed,
            ' so {"Burning", " ", Nothing} is stored as {"burning"}.
            Dim oVals As New ArrayList
            Dim sItm As String
            For Each sItm In Value
                If sItm IsNot Nothing AndAlso sItm.Trim.Length > 0 Then
                    oVals.Add(sItm.ToLower)
                End If
            Next
            _sTextMatch = CType(oVals.ToArray(GetType(String)), String())
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Name() As String
        Get
            Return _sName
        End Get
        Set(ByVal value As String)
            _sName = value
        End Set
    End Property
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Description() As String
        Get
            Return _sDescription
        End Get
        Set(ByVal value As String)
            _sDescription = value
        End Set
    End Property
    Public Overloads Overrides Function ToString() As String
        Return Name
    End Function
    Public ReadOnly Property WebName() As String
        Get
            Return Common.WebName(Name)
        End Get
    End Property
    Public ReadOnly Property Folder() As String
        Get
            Return "/Library/Condition/"
        End Get
    End Property
    Public ReadOnly Property Url() As String
        Get
            Return Me.Folder & Me.WebName & Common.FILE_EXTENTION
        End Get
    End Property
End Class
