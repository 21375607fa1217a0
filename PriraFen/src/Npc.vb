''' <summary>
''' Holds only a code and a name pair, with no lookup or validation.
''' </summary>
Public Class NpcDesc
    Private _sCode As String
    Private _sName As String

    Public Property Code() As String
        Get
            Return Me._sCode
        End Get
        Set(ByVal Value As String)
            Me._sCode = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me._sName
        End Get
        Set(ByVal Value As String)
            Me._sName = Value
        End Set
    End Property
End Class

''' <summary>
''' Implements ISearchable so Search.Filter can select NPCs by name or class.
''' </summary>
<Serializable()> _
Public Class Npc
    Implements ISearchable

#Region " Member variables - private "
    Private _sCode As String
    Private _sName As String = String.Empty
    Private _oPlaces() As PlaceLocation
    Private _iType As NpcType = NpcType.Unknown
    Private _sClass As String = String.Empty
    Private _sSkills As Specialized.StringCollection
#End Region  ' Member variables - private

#Region " Member variables - const "
    Private Const PAGE_PREFIX_NPC As String = "/Library/Npc/"
#End Region  ' Member variables - const

#Region " Member variables - cache "
    ''' <summary>
    ''' Folder and Url are computed on first read and kept. Later changes to Type or Name do not
    ''' update them.
    ''' </summary>
    Private _sFolder As String
    Private _sUrl As String
#End Region  ' Member variables - cache

    ' The display property is what will be see by the end user
    ' ex : Display = "Imperial Guard"
    Public ReadOnly Property Display() As String
        Get
            ' This is empty while Code is Nothing, because Name is.
            Return Me.Name
        End Get
    End Property

#Region " Public Properties - Class features "
    Public Property Code() As String
        Get
            Return Me._sCode
        End Get
        Set(ByVal Value As String)
            Me._sCode = Value
        End Set
    End Property

    Public Property Places() As PlaceLocation()
        Get
            Return Me._oPlaces
        End Get
        Set(ByVal Value As PlaceLocation())
            Me._oPlaces = Value
        End Set
    End Property

    ' Rather to be a Boss, Quest guy or simply and ArchEnemies vendor
    Public Property Type() As NpcType
        Get
            Return Me._iType
        End Get
        Set(ByVal Value As NpcType)
            Me._iType = Value
        End Set
    End Property

    Public Property [Class]() As String
        Get
            Return Me._sClass
        End Get
        Set(ByVal Value As String)
            Me._sClass = Value
        End Set
    End Property

    Public ReadOnly Property ClassDesc() As String
        Get
            ' The class is looked up as "mobClass" plus the class text, so a class of "Guard" uses
            ' the key "mobClassGuard". Nothing or empty returns an empty string without a lookup.
            If Not Me.[Class] Is Nothing AndAlso Me.[Class].Length > 0 Then
                Return Language.GetText("mobClass" & Me.[Class])
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Property Skills() As Specialized.StringCollection
        Get
            ' The getter never returns Nothing: even after the setter assigns Nothing, the next
            ' read creates an empty collection.
            If Me._sSkills Is Nothing Then
                Me._sSkills = New Specialized.StringCollection
            End If
            Return Me._sSkills
        End Get
        Set(ByVal Value As Specialized.StringCollection)
            Me._sSkills = Value
        End Set
    End Property

    Public ReadOnly Property EliteSkill() As Skill
        Get
            ' Returns the first skill in list order whose Elite is set, or Nothing if there is
            ' none. Every skill code is looked up again on each read.
            For Each sSkillCode As String In Me.Skills
                Dim oSkill As Skill
                oSkill = Database.Skill(sSkillCode)
                If oSkill.Elite Then
                    Return oSkill
                End If
            Next sSkillCode
            Return Nothing
        End Get
    End Property
#End Region  ' Public Properties - Class features

#Region " Public Properties - Cache "
    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property Name() As String
        Get
            ' If we have no name and no code
            ' Logically this should not happend
            If Me.Code Is Nothing Then
                Return String.Empty
            Else
                Return Me._sName
            End If
        End Get
        Set(ByVal Value As String)
            Me._sName = Value
        End Set
    End Property

    Public ReadOnly Property WebName() As String
        Get
            Return Common.WebName(Me.Name)
        End Get
    End Property


    Public ReadOnly Property Folder() As String
        Get
            If Me._sFolder Is Nothing Then
                ' With Type Unknown this gives "/Library/Npc/Unknown/".
                Me._sFolder = PAGE_PREFIX_NPC & Me.Type.ToString & "/"
            End If
            Return Me._sFolder
        End Get
    End Property

    Public ReadOnly Property Url() As String
        Get
            If Me._sUrl Is Nothing Then
                ' With that folder and a WebName of "guard", this gives
                ' "/Library/Npc/Unknown/guard.aspx".
                Me._sUrl = Me.Folder & Me.WebName & Common.FILE_EXTENTION
            End If
            Return Me._sUrl
        End Get
    End Property
#End Region  ' Public Properties - Cache

#Region " Methods "
    Public Sub AddPlace(ByVal vsPlaceCode As String)
        ' A place added without coordinates is stored at 0, 0.
        AddPlace(vsPlaceCode, 0, 0)
    End Sub

    Public Sub AddPlace(ByVal vsPlaceCode As String, ByVal x As Integer, ByVal y As Integer)
        Dim oPlaceLocation As New PlaceLocation
        oPlaceLocation.Code = vsPlaceCode
        oPlaceLocation.X = x
        oPlaceLocation.Y = y
        Me.AddPlace(oPlaceLocation)
    End Sub

    Public Sub AddPlace(ByVal voPlace As PlaceLocation)
        If Me._oPlaces Is Nothing Then
            ' Each call grows the array by one slot and copies the existing entries. Duplicate
            ' codes are not checked.
            ReDim Me._oPlaces(0)
        Else
            ReDim Preserve Me._oPlaces(Me._oPlaces.Length)
        End If

        ' The new place always goes last, so places keep the order in which they were added.
        Me._oPlaces(Me._oPlaces.Length - 1) = voPlace
    End Sub

    ' Search for all search token in the Name and the Class of the npc
    ' If all the search text is find then it return true.
    Public Function Match(ByVal vsSearchTokens() As String) As Boolean Implements ISearchable.Match
        Dim bReturn As Boolean = True
        Dim sToken As String

        ' For every search token
        For Each sToken In vsSearchTokens
            ' Tokens must already be lowercase, as Search.Filter provides.
            If Me.Name.ToLower.IndexOf(sToken) <> -1 Then
                ' DO a search on the Name property (case insensitive)
                bReturn = True
            ElseIf Not Me._sClass Is Nothing AndAlso _
                _sClass.ToLower.IndexOf(sToken) <> -1 Then
                ' DO a search on the Class (case insensitive)
                bReturn = True
            ElseIf sToken = String.Empty Then
                ' Test for sToken is empty : search every thing
                bReturn = True
            Else
                ' No search text find, stop the search and return False
                bReturn = False
                Exit For
            End If
        Next

        Return bReturn
    End Function


    ' Transforma a NpcType to a easy to read translated format
    Public ReadOnly Property TypeDesc() As String
        Get
            Return Npc.TypeDesc(Me.Type)
        End Get
    End Property

    ''' <summary>
    ''' The key is "npcType" plus the enum name, so NpcType.Unknown uses "npcTypeUnknown".
    ''' </summary>
    Public Shared ReadOnly Property TypeDesc(ByVal voNpcType As NpcType) As String
        Get
            Return Language.GetText("npcType" & voNpcType.ToString)
        End Get
    End Property
#End Region  ' Methods

End Class
