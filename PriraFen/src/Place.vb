''' <summary>
''' Describes a map location that can be found by keyword search, sorted by name and asked for
''' nearby places. Url is built from Folder, which comes from Type, and from WebName, which comes
''' from Name. Folder and Url both keep the value built on their first read, so later changes to
''' Type or Name do not alter them. ClosestCity scans the shared Database.PlaceListing and compares
''' _Distance, a squared distance, against a squared threshold. PlaceComparer orders places by name
''' and ignores a leading "the ".
''' </summary>
<Serializable()> _
Public Class Place
    Implements PriraFen.ISearchable
    ''' <summary>
    ''' Compared against the squared distance from _Distance, so this is a radius of 700 map units.
    ''' </summary>
    Private Const MAX_DISTANCE_TO_BE_CLOSE As Double = 490000.0
    Public ReadOnly Property Display() As String
        Get
            Return Name
        End Get
    End Property
    Private _sCode As String
    ' Properties
    Public Property Code() As String
        Get
            Return Me._sCode
        End Get
        Set(ByVal Value As String)
            Me._sCode = Value
        End Set
    End Property

    Private _iX As Integer
    Private _iY As Integer
    Private _iNameX As Integer
    Private _iNameY As Integer
    Private _iType As PlaceType
    Private _iMapName As MapName
    Private _sParentPlace As String
    Private _sName As String = String.Empty
    Private _sFolder As String
    Private _sUrl As String
    Private Const PAGE_PREFIX_PLACE As String = "/Library/Place/"

    ''' <summary>
    ''' Name is excluded from XML serialization, so XmlSerializer neither writes nor reads it and a
    ''' deserialized Place keeps String.Empty until Name is set.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Name() As String
        Get
            Return _sName
        End Get
        Set(ByVal Value As String)
            _sName = Value
        End Set
    End Property

    Public ReadOnly Property WebName() As String
        Get
            Return Common.WebName(Name)
        End Get
    End Property

    Public ReadOnly Property Folder() As String
        Get
            ' Built once from Type, for example "/Library/Place/MajorTown/" for a MajorTown.
            If _sFolder Is Nothing Then
                _sFolder = PAGE_PREFIX_PLACE & Me.Type.ToString & "/"
            End If
            Return _sFolder
        End Get
    End Property

    Public ReadOnly Property Url() As String
        Get
            If _sUrl Is Nothing Then
                ' Depends on Folder's cached value, giving the folder, then the WebName form of
                ' Name, then Common.FILE_EXTENTION.
                _sUrl = Me.Folder & Me.WebName & Common.FILE_EXTENTION
            End If
            Return _sUrl
        End Get
    End Property

    Public Property X() As Integer
        Get
            Return Me._iX
        End Get
        Set(ByVal Value As Integer)
            Me._iX = Value
        End Set
    End Property

    Public Property Y() As Integer
        Get
            Return Me._iY
        End Get
        Set(ByVal Value As Integer)
            Me._iY = Value
        End Set
    End Property
    Public Property NameX() As Integer
        Get
            Return _iNameX
        End Get
        Set(ByVal Value As Integer)
            _iNameX = Value
        End Set
    End Property

    Public Property NameY() As Integer
        Get
            Return _iNameY
        End Get
        Set(ByVal Value As Integer)
            _iNameY = Value
        End Set
    End Property

    Public ReadOnly Property Position() As System.Drawing.Point
        Get
            Return New System.Drawing.Point(Me.X, Me.Y)
        End Get
    End Property


    Public Property MapName() As MapName
        Get
            Return Me._iMapName
        End Get
        Set(ByVal Value As MapName)
            Me._iMapName = Value
        End Set
    End Property

    Public Property Type() As PlaceType
        Get
            Return Me._iType
        End Get
        Set(ByVal Value As PlaceType)
            Me._iType = Value
        End Set
    End Property
    ''' <summary>
    ''' XmlSerializer omits the ParentPlace element when the value equals this default empty string.
    ''' </summary>
    <System.ComponentModel.DefaultValue("")> _
    Public Property ParentPlace() As String
        Get
            Return Me._sParentPlace
        End Get
        Set(ByVal Value As String)
            Me._sParentPlace = Value
        End Set
    End Property

    ''' <summary>
    ''' Every token must be satisfied for a match, and the first token that fails ends the loop with
    ''' False. An empty token array returns True.
    ''' </summary>
    Public Function Match(ByVal vsSearchTokens As String()) As Boolean Implements ISearchable.Match
        Dim lbMatch As Boolean = True
        For Each sToken As String In vsSearchTokens
            ' For a major town, "town" and "city" match without the name being checked.
            If Me.Type = PlaceType.MajorTown Then
                If sToken = "town" OrElse sToken = "city" Then
                    lbMatch = True
                    Continue For
                End If
            End If
            If Me.Type = PlaceType.Outpost AndAlso sToken = "outpost" Then
                lbMatch = True
            ElseIf Me.Type = PlaceType.Mission AndAlso sToken = "mission" Then
                lbMatch = True
            ElseIf Me.Name.ToLower.IndexOf(sToken) <> -1 Then
                lbMatch = True
            ElseIf sToken = String.Empty Then
                lbMatch = True
            Else
                lbMatch = False
                Exit For
            End If
        Next
        Return lbMatch
    End Function

    ''' <summary>
    ''' Returns every other place of any type whose squared distance is below 490000. For example,
    ''' places at (0,0) and (600,300) give 360000 + 90000 = 450000, so the second one is included.
    ''' Places with this place's Code are skipped, which also leaves out this place itself. The
    ''' result follows the enumeration order of PlaceListing.Values.
    ''' </summary>
    Public Function ClosestCity() As Place()
        Dim loCities As New ArrayList
        Dim loPlace As Place
        For Each loPlace In Database.PlaceListing.Values
            If loPlace.Code <> Me.Code Then
                If Me._Distance(loPlace) < MAX_DISTANCE_TO_BE_CLOSE Then
                    loCities.Add(loPlace)
                End If
            End If
        Next
        ' ToArray with a type builds a typed Place array, and when nothing is close it returns a
        ' zero-length array rather than Nothing.
        Return CType(loCities.ToArray(GetType(Place)), Place())
    End Function

    ''' <summary>
    ''' Squared distance, so no square root is needed for the comparison. The products are Integer,
    ''' so an axis gap above 46340 overflows before widening to Double.
    ''' </summary>
    Private Function _Distance(ByVal voPlace As Place) As Double
        Return (Me.X - voPlace.X) * (Me.X - voPlace.X) + (Me.Y - voPlace.Y) * (Me.Y - voPlace.Y)
    End Function

End Class


''' <summary>
''' Casts both arguments to Place, so an object of any other type throws InvalidCastException. It is
''' meant for IComparer-based sorts such as ArrayList.Sort.
''' </summary>
Public Class PlaceComparer
    Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim sName1 As String = CType(x, Place).Name
        Dim sName2 As String = CType(y, Place).Name
        ' The check for "the " ignores case, so "The Grove" compares as "Grove". Substring removes
        ' four characters from the name as originally cased.
        If sName1.ToLower.IndexOf("the ") = 0 Then sName1 = sName1.Substring(4)
        If sName2.ToLower.IndexOf("the ") = 0 Then sName2 = sName2.Substring(4)
        ' String.Compare is culture-sensitive and case-sensitive, so the resulting order can
        ' depend on the current culture.
        Return String.Compare(sName1, sName2)
    End Function

End Class
