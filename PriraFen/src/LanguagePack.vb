''' <summary>
''' Loads and saves a language pack as XML. Read walks an XmlReader node by node, storing the header
''' fields and, when asked, putting each Text element both in the pack's SortedList and in the
''' shared Language table. Write emits the header and the non-empty entries in key order.
''' ValueDescription pairs each translated value with its optional description. The Code setter
''' replaces file-name-unsafe characters, so a stored code can differ from the LangName text read.
''' </summary>
Public Class ValueDescription
    Public Value As String
    Public Description As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal vsValue As String, ByVal vsDescription As String)
        Value = vsValue
        Description = vsDescription
    End Sub
End Class
Public Class LanguagePack
    Private _sCode As String
    Private _sAuthors As String
    Private _sTranslatedBy As String
    Private _sWebSite As String
    Private _sLangNameInEnglish As String
    Private _oTexts As New SortedList()

    Public Property Code() As String
        Get
            Return _sCode
        End Get
        Set(ByVal value As String)
            _sCode = Common.FileNameReplaceInvalidChar(value)
        End Set
    End Property
    Public ReadOnly Property CodeTruncated() As String
        Get
            Dim sCode As String = Me.Code
            ' Keeps the text before the first space, so "English (US)" gives "English"; a code
            ' without spaces, or Nothing, comes back unchanged.
            If sCode IsNot Nothing AndAlso sCode.IndexOf(" "c) <> -1 Then Return sCode.Substring(0, sCode.IndexOf(" "c)).Trim()
            Return sCode
        End Get
    End Property
    Public Property Authors() As String
        Get
            Return _sAuthors
        End Get
        Set(ByVal value As String)
            _sAuthors = value
        End Set
    End Property
    Public Property TranslatedBy() As String
        Get
            Return _sTranslatedBy
        End Get
        Set(ByVal value As String)
            _sTranslatedBy = value
        End Set
    End Property
    Public Property WebSite() As String
        Get
            Return _sWebSite
        End Get
        Set(ByVal value As String)
            _sWebSite = value
        End Set
    End Property
    Public Property LangNameInEnglish() As String
        Get
            Return _sLangNameInEnglish
        End Get
        Set(ByVal value As String)
            _sLangNameInEnglish = value
        End Set
    End Property
    Public ReadOnly Property Dictionnary() As SortedList
        Get
            Return _oTexts
        End Get
    End Property
    ReadOnly Property IsNeutral() As Boolean
        Get
            ' VB string equality treats Nothing as empty, so a pack with no code also counts as
            ' neutral.
            Return Me.Code = "English" OrElse Me.Code = String.Empty
        End Get
    End Property
    Public Sub Read(ByVal reader As Xml.XmlReader, ByVal addToDic As Boolean)
        Dim sKey, sDesc, sVal, sName As String

        ' Each branch advances the reader: ReadElementString moves past the whole element, and
        ' Read steps one node, entering wrapper elements such as the root and Dictionnary so their
        ' Text children are reached.
        While reader.ReadState <> Xml.ReadState.EndOfFile
            Select Case reader.NodeType
                Case Xml.XmlNodeType.Element
                    sName = reader.Name
                    Select Case sName
                        Case "LangNameInEnglish" : Me.LangNameInEnglish = reader.ReadElementString()
                        Case "LangName" : Me.Code = reader.ReadElementString()
                        Case "Authors" : Me.Authors = reader.ReadElementString()
                        Case "WebSite" : Me.WebSite = reader.ReadElementString()
                        Case "TranslatedBy" : Me.TranslatedBy = reader.ReadElementString()
                        Case "Text"
                            ' Attributes must be read before ReadElementString, which moves the
                            ' reader off the element; a missing attribute gives Nothing.
                            sKey = reader.GetAttribute("c")
                            sDesc = reader.GetAttribute("d")
                            sVal = reader.ReadElementString()
                            If addToDic Then
                                Language.SetText(sKey, sVal)
                                ' Keys must be unique within a pack: a repeated key makes
                                ' SortedList.Add throw, after SetText has already overwritten the
                                ' shared value.
                                _oTexts.Add(sKey, New ValueDescription(sVal, sDesc))
                            End If
                        Case Else : reader.Read()
                    End Select
                Case Else : reader.Read()
            End Select
        End While
    End Sub
    Public Sub Write(ByVal writer As Xml.XmlWriter)
        Dim sKey As String
        Dim oData As ValueDescription

        ' True writes standalone="yes" in the XML declaration.
        writer.WriteStartDocument(True)
        writer.WriteStartElement("LanguagePack")
        writer.WriteElementString("LangName", Me.Code)
        writer.WriteElementString("LangNameInEnglish", Me.LangNameInEnglish)
        writer.WriteElementString("Authors", Me.Authors)
        If Me.TranslatedBy <> String.Empty Then writer.WriteElementString("TranslatedBy", Me.TranslatedBy)
        writer.WriteElementString("WebSite", Me.WebSite)

        writer.WriteStartElement("Dictionnary")
        ' SortedList returns keys in sorted order, and entries with an empty key or empty value
        ' are not written.
        For Each sKey In _oTexts.Keys
            If sKey <> String.Empty Then
                oData = CType(_oTexts(sKey), ValueDescription)
                If oData.Value <> String.Empty Then
                    writer.WriteStartElement("Text")
                    writer.WriteAttributeString("c", sKey)
                    ' Descriptions are kept only when the pack code is exactly "English".
                    If Me.Code = "English" AndAlso oData.Description <> String.Empty Then _
                        writer.WriteAttributeString("d", oData.Description)
                    ' The value was read as plain text, so it is escaped again here.
                    writer.WriteString(oData.Value)
                    writer.WriteEndElement()
                End If
            End If
        Next
        writer.WriteEndElement()
    End Sub
End Class
