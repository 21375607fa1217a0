' Describes one player class by Id and PlayerClassType, with its name, description, abbreviation
' text and the attributes that belong to it. The attribute array and the primary attribute are
' built together from PlayerAttributeListing on the first read of either property. The folder path
' is derived from the name and cached. With XmlSerializer, Id is written as an ID attribute, and
' Name and Description are skipped.
Imports System.Xml.Serialization

Public Class PlayerClass

#Region " Member "

   Private _iType As PlayerClassType
   Private _iPrimaryType As PlayerAttributeType
   Private _oAttributes() As PlayerAttribute
   Private _sName As String = String.Empty
   Private _sDescription As String = String.Empty
   Private _sFolder As String

   Private _sUrl As String
   Private _iId As Integer

   ''' <summary>
   ''' Folder is this prefix plus WebName plus a slash, so a WebName of abc gives /Library/abc/.
   ''' </summary>
   Private Const PAGE_PREFIX_CLASS As String = "/Library/"

#End Region


#Region "Attributes"
   <XmlAttribute("ID")> Public Property Id() As Integer
      Get
         Return _iId
      End Get
      Set(ByVal value As Integer)
         _iId = value
      End Set
   End Property

   Public Property Type() As PlayerClassType
      Get
         Return _iType
      End Get
      Set(ByVal Value As PlayerClassType)
         _iType = Value
      End Set
   End Property

   <XmlIgnore()> Public Property Name() As String
      Get
         Return _sName
      End Get
      Set(ByVal Value As String)
         _sName = Value
      End Set
   End Property
   Private _sAbbreviatedGWBBCode As String
   Public Property AbbreviatedGWBBCode() As String
      Get
         Return _sAbbreviatedGWBBCode
      End Get
      Set(ByVal Value As String)
         _sAbbreviatedGWBBCode = Value
      End Set
   End Property
   Public ReadOnly Property Abbreviated() As String
      Get
         ' The GetText key is built from the enum member name, so each PlayerClassType value needs
         ' its own classAbbreviated entry.
         Return GetText("classAbbreviated" & Type.ToString())
      End Get
   End Property

   <XmlIgnore()> Public Property Description() As String
      Get
         Return _sDescription
      End Get
      Set(ByVal Value As String)
         _sDescription = Value
      End Set
   End Property

   <XmlIgnore()> Public ReadOnly Property PlayerAttributes() As PlayerAttribute()
      Get
         _LoadAttribute()
         Return _oAttributes
      End Get
   End Property

   Public ReadOnly Property PrimaryAttribute() As PlayerAttributeType
      Get
         _LoadAttribute()
         Return _iPrimaryType
      End Get
   End Property


   ''' <summary>
   ''' Orders this class's attributes with the primary first and the others in listing order. A
   ''' specable attribute found once two or more others are collected goes just before the current
   ''' last one. Example: B and C, then specable D, give [B, D, C], and primary P makes it [P, B, D,
   ''' C].
   ''' </summary>
   Private Sub _LoadAttribute()
      ' None marks the unloaded state, so the load repeats on each read until a primary attribute
      ' for this class has been found.
      If _iPrimaryType = PlayerAttributeType.None Then
         Dim oPrimaryAttribute As PlayerAttribute
         Dim oArrayList As New ArrayList
         Dim oAttribute As PlayerAttribute

         For Each oAttribute In PlayerAttributeListing.Values
            If oAttribute.PlayerClassType = Type Then
               If oAttribute.IsPrimary Then
                  oPrimaryAttribute = oAttribute
                  _iPrimaryType = oAttribute.Type
               Else
                  If oArrayList.Count > 1 AndAlso oAttribute.IsSpecable Then
                     oArrayList.Insert(oArrayList.Count - 1, oAttribute)
                  Else
                     oArrayList.Add(oAttribute)
                  End If
               End If
            End If
         Next

         ' Inserted at the end so the primary sits at index 0 wherever it appeared in the listing.
         oArrayList.Insert(0, oPrimaryAttribute)

         _oAttributes = CType(oArrayList.ToArray(GetType(PlayerAttribute)), PlayerAttribute())
      End If
   End Sub


   Public ReadOnly Property Folder() As String
      Get
         ' Cached on first read; later changes to Name do not update it.
         If _sFolder Is Nothing Then
            _sFolder = PAGE_PREFIX_CLASS & WebName & "/"
         End If
         Return _sFolder
      End Get
   End Property
   Public ReadOnly Property Url() As String
      Get
         Return Folder
      End Get
   End Property
   Public ReadOnly Property WebName() As String
      Get
         Return Common.WebName(Name)
      End Get
   End Property
#End Region


End Class
