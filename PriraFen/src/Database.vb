' Loads the application's reference data and user files from XML and saves them back. Player
' classes, attributes, skills, places, NPCs, character states and equipment are each read on first
' access into a shared cache keyed by code or enum value. Description files then overlay names and
' text on the cached entries: first from the xml folder, then from the configured language pack
' folder. Settings come from config.xml beside the executable and go back through SaveConfig.
' Characters, teams and accounts are stored under a Templates folder, with helpers for default
' names and recently used files. Saves serialize the cached arrays with XmlSerializer, and the
' hand-written readers expect that same element layout.
#Region "Imports"
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Globalization
Imports System.Threading
Imports System.Collections.Specialized
Imports System.Windows.Forms

#End Region

''' <summary>
''' Load and save data on disk
''' </summary>
''' <history>
''' V2.5 Code cleanup and buf fix
''' </history>
Public Class Database
    ''' <summary>
    ''' Prefixes that _NextName combines with a number to build default names, for example "My
    ''' Account" plus 1.
    ''' </summary>
    Public Const DefaultAccountPrefix As String = "My Account"
    Public Const DefaultCharacterPrefix As String = "My Character"
    Public Const DefaultTeamPrefix As String = "My Team"
    ''' <summary>
    ''' The extension text without its leading dot.
    ''' </summary>
    Public Const TemplateFileExtention As String = "xml"

    ''' <summary>
    ''' Resolved against Application.StartupPath, not the xml folder, so settings sit next to the
    ''' executable.
    ''' </summary>
    Private Const DatabaseFileNameConfig As String = "config.xml"
    ''' <summary>
    ''' The most file names LastCharacter returns.
    ''' </summary>
    Private Const NumberRecentCharacter As Integer = 8
    ''' <summary>
    ''' The most file names LastTeam returns.
    ''' </summary>
    Private Const NumberRecentTeam As Integer = 8
    ''' <summary>
    ''' The most file names LastAccount returns.
    ''' </summary>
    Private Const NumberRecentAccount As Integer = 4
    ''' <summary>
    ''' Element name shared by the description readers for the long text of a class, attribute,
    ''' skill or character state.
    ''' </summary>
    Private Const TAG_DESCRIPTION As String = "Description"

    ''' <summary>
    ''' Each line pairs a data file, read only from the xml folder, with its Desc file, which is
    ''' read from the xml folder and again from the language pack folder. SkillListing locks on the
    ''' skill file-name string, so that string object also acts as the load lock.
    ''' </summary>
    Private Shared DatabaseFileNamePlayerClass As String = "PlayerClass.xml" : Private Shared DatabaseFileNamePlayerClassDesc As String = "PlayerClassDesc.xml"
    Private Shared DatabaseFileNamePlayerAttribute As String = "PlayerAttributes.xml" : Private Shared DatabaseFileNamePlayerAttributeDesc As String = "PlayerAttributesDesc.xml"
    Private Shared DatabaseFileNameSkill As String = "Skills.xml" : Private Shared DatabaseFileNameSkillDesc As String = "SkillsDesc.xml"

    Private Shared DatabaseFileNameEquipment As String = "Equipment.xml" : Private Shared DatabaseFileNameEquipmentDesc As String = "EquipmentDesc.xml"
    Private Shared DatabaseFileNameEquipments As String = "Equipments.xml" : Private Shared DatabaseFileNameEquipmentsDesc As String = "EquipmentsDesc.xml"
    Private Shared DatabaseFileNameEquipmentsCustom As String = "CustomEquipment.xml"
    Private Shared DatabaseFileNameNpc As String = "Npc.xml" : Private Shared DatabaseFileNameNpcDesc As String = "NpcDesc.xml"
    Private Shared DatabaseFileNamePlace As String = "Places.xml" : Private Shared DatabaseFileNamePlaceDesc As String = "PlacesDesc.xml"
    Private Shared DatabaseFileNameCharacterState As String = "CharacterState.xml" : Private Shared DatabaseFileNameCharacterStateDesc As String = "CharacterStateDesc.xml"

    ''' <summary>
    ''' Make a preload of the database
    ''' </summary>
    Public Shared Function PreLoadXml(Optional ByVal vbLoadDescription As Boolean = True) As Integer
        ' Reading each listing's Count triggers that listing's lazy loader. The sum of the counts
        ' is returned, so with 10 classes and 40 attributes the result starts at 50. Equipment
        ' types are not counted; their lists only appear once LoadDescription has run
        ' _ReadEquipmentType.
        Dim liCount As Integer
        liCount += PlayerClassListing.Count
        liCount += PlayerAttributeListing.Count
        liCount += SkillListing.Count
        liCount += PlaceListing.Count
        liCount += NpcListing.Count
        liCount += ConditionListing.Count
        ' Descriptions are applied after the lists exist, because every description loader finds
        ' its target entry in an already loaded list.
        If vbLoadDescription Then LoadDescription()
        Return liCount
    End Function

    ''' <summary>
    ''' Sets the current thread's culture to en-US on every call. CSng, CInt and CDate calls made
    ''' after it then read data such as "1.5" with a dot as the decimal separator. The returned path
    ''' ends with a backslash, so callers append a bare file name.
    ''' </summary>
    Private Shared Function _XmlPath() As String
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        ' HttpContext.Current is set only while an ASP.NET request is being served. In that case
        ' the xml folder is taken from the web application's physical path instead of the
        ' executable's folder.
        If System.Web.HttpContext.Current IsNot Nothing Then
            Return System.Web.HttpContext.Current.Request.PhysicalApplicationPath + "xml\" 'This is using asp.net
        Else
            Return Application.StartupPath + "\xml\"
        End If
    End Function

    ''' <summary>
    ''' Return langauge pack path
    ''' </summary>
    Private Shared Function _LangPath() As String
        ' Builds Lang\<Language>\ under the executable's folder from the configured language code.
        ' Reading CurrentConfig here loads config.xml if that has not happened yet.
        Return Application.StartupPath + "\Lang\" + CurrentConfig.Language + "\"
    End Function

    ''' <summary>
    ''' Return path
    ''' </summary>
    Private Shared Function _Path(ByVal vbLanguagePack As Boolean) As String
        ' Picks the language pack folder or the base xml folder. Both come back with a trailing
        ' backslash, so a file name can be appended directly.
        Dim lsPath As String
        If vbLanguagePack Then
            lsPath = _LangPath()
        Else
            lsPath = _XmlPath()
        End If
        ' The folder is created when missing, so the description save methods can write into a new
        ' language pack. Readers still need their own File.Exists checks, because the folder may
        ' be empty.
        If Not Directory.Exists(lsPath) Then Directory.CreateDirectory(lsPath)
        Return lsPath
    End Function

    ''' <summary>
    ''' Runs in two passes. The first pass reads base names and descriptions from the xml folder;
    ''' the second overlays the language pack. A translated value replaces the base one, and entries
    ''' the pack leaves out keep their base text. _LoadSkillDescription rethrows its errors, so a
    ''' failure there stops every loader after it.
    ''' </summary>
    Public Shared Sub LoadDescription()
        _LoadSkillDescription(False)
        _LoadPlaceDescription(False)
        _LoadPlayerClassDescription(False)
        _LoadPlayerAttributeDescription(False)
        _LoadNpcDescription(False)
        _ReadEquipmentType(False)
        _LoadConditionDescription(False)
        Dim loSkill As Skill
        For Each loSkill In SkillListing.Values
            If loSkill.Url Is Nothing Then
            End If
        Next
        ' The overlay pass runs only when a language is configured. An empty Language would
        ' otherwise point _Path at the Lang folder itself.
        If CurrentConfig.Language <> String.Empty Then
            _LoadSkillDescription(True)
            _LoadPlaceDescription(True)
            _LoadPlayerClassDescription(True)
            _LoadPlayerAttributeDescription(True)
            _LoadNpcDescription(True)
            _ReadEquipmentType(True)
            _LoadConditionDescription(True)
        End If
    End Sub

#Region "Config"
    ''' <summary>
    ''' Global variable
    ''' </summary>
    Private Shared oConfig As Config
    ''' <summary>
    ''' Load general application data from disk and keep it in memory
    ''' </summary>
    Public Shared ReadOnly Property CurrentConfig() As Config
        Get
            ' The settings are built once per process. Values missing from the file keep the
            ' defaults set by the Config constructor. If the file does not exist, those defaults
            ' are returned and nothing is written until SaveConfig is called.
            If oConfig Is Nothing Then
                oConfig = New Config
                If File.Exists(Application.StartupPath + "\" + DatabaseFileNameConfig) Then
                    Dim loReader As New XmlTextReader(Application.StartupPath + "\" + DatabaseFileNameConfig)
                    ' Skipping whitespace keeps Name and NodeType on real elements, which the
                    ' Select below relies on.
                    loReader.WhitespaceHandling = WhitespaceHandling.None
                    Try
                        ' The loop ends at the closing Config tag or at end of file. Each branch
                        ' advances the reader, through ReadElementString or Read; a branch that
                        ' did neither would loop forever on the same node.
                        While (loReader.Name <> "Config" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                            Select Case loReader.NodeType
                                Case XmlNodeType.Element
                                    Select Case loReader.Name
                                        ' Enum.Parse needs the member name exactly as SaveConfig
                                        ' writes it with ToString. An unknown name throws out of
                                        ' this getter. Because oConfig is already assigned, later
                                        ' calls return the values read up to that point without
                                        ' rereading the file.
                                        Case "CheckForUpdate" : oConfig.CheckForUpdate = CType(System.Enum.Parse(GetType(UpdateType), loReader.ReadElementString), UpdateType)
                                        Case "DisplayInfoMouseOver" : oConfig.DisplayInfoMouseOver = CBool(loReader.ReadElementString)
                                        Case "Export2ndToolbar" : oConfig.Export2ndToolbar = CBool(loReader.ReadElementString)
                                        Case "ExportLinkSkillName" : oConfig.ExportLinkSkillName = CBool(loReader.ReadElementString)
                                        Case "ExportStyle" : oConfig.ExportStyle = CType(System.Enum.Parse(GetType(ConfigExportStyle), loReader.ReadElementString), ConfigExportStyle)
                                        Case "IconSize" : oConfig.IconSize = CType(System.Enum.Parse(GetType(Config.GridIconSize), loReader.ReadElementString), Config.GridIconSize)
                                        Case "IncludeEquipment" : oConfig.IncludeEquipment = CBool(loReader.ReadElementString)
                                        Case "IncludeNotes" : oConfig.IncludeNotes = CBool(loReader.ReadElementString)
                                        Case "IncludeSkillDescription" : oConfig.IncludeSkillDescription = CBool(loReader.ReadElementString)
                                        Case "IsMaximised" : oConfig.IsMaximised = CBool(loReader.ReadElementString)
                                        ' CDate parses with the current thread culture, and
                                        ' SaveConfig writes LastUpdate with ToString in the
                                        ' culture current at that time. The text round-trips only
                                        ' when both happen under the same culture.
                                        Case "LastUpdate" : oConfig.LastUpdate = CDate(loReader.ReadElementString)
                                        Case "LoadLastTeam" : oConfig.LoadLastTeam = CBool(loReader.ReadElementString)
                                        Case "LoadLastTemplate" : oConfig.LoadLastTemplate = CBool(loReader.ReadElementString)
                                        Case "Mode" : oConfig.Mode = CType([Enum].Parse(GetType(AppMode), loReader.ReadElementString), AppMode)
                                        Case "ReportName" : oConfig.ReportName = loReader.ReadElementString
                                        Case "ReportEmail" : oConfig.ReportEmail = loReader.ReadElementString
                                        Case "StartPositionX" : oConfig.StartPositionX = CInt(loReader.ReadElementString)
                                        Case "StartPositionY" : oConfig.StartPositionY = CInt(loReader.ReadElementString)
                                        Case "StartSizeX" : oConfig.StartSizeX = CInt(loReader.ReadElementString)
                                        Case "StartSizeY" : oConfig.StartSizeY = CInt(loReader.ReadElementString)
                                        Case "Language" : oConfig.Language = loReader.ReadElementString
                                        Case "DisplayNameOnMap" : oConfig.DisplayNameOnMap = CBool(loReader.ReadElementString)
                                        Case "SkillAllClass" : oConfig.SkillAllClass = CBool(loReader.ReadElementString)
                                        Case "MapKeepLoaded" : oConfig.MapKeepLoaded = CBool(loReader.ReadElementString)
                                        Case "SaveTemplateInGuildWars" : oConfig.SaveTemplateInGuildWars = CBool(loReader.ReadElementString)
                                        ' Unknown elements are passed over with Read, so extra or
                                        ' retired settings in the file do not stop the load.
                                        Case Else : loReader.Read()
                                    End Select
                                Case Else : loReader.Read()
                            End Select
                        End While
                    Finally
                        ' Runs even when a parse throws, so the file handle is released before the
                        ' exception leaves the getter.
                        loReader.Close()
                    End Try
                End If
            End If
            Return oConfig
        End Get
    End Property
    ''' <summary>
    ''' Save config information
    ''' </summary>
    ''' <remarks>Call this method after any change on config (for exemple : maximize the windows)</remarks>
    Public Shared Sub SaveConfig()
        ' Replaces config.xml completely on every call, so every setting is rewritten from the
        ' current in-memory values.
        Dim loXmlWriter As New XmlTextWriter(Application.StartupPath + "\" + DatabaseFileNameConfig, System.Text.Encoding.UTF8)
        Try
            loXmlWriter.Formatting = Formatting.Indented
            ' Writes the XML declaration with standalone="yes".
            loXmlWriter.WriteStartDocument(True)
            loXmlWriter.WriteStartElement("Config")
            loXmlWriter.WriteAttributeString("xmlns", "http://www.lorbenor.com/ns/GW")
            loXmlWriter.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            ' Every element name here must match a Case in CurrentConfig, and ToString must
            ' produce text that the matching Enum.Parse, CBool or CInt accepts. A setting written
            ' under another name is ignored on the next load.
            loXmlWriter.WriteElementString("CheckForUpdate", CurrentConfig.CheckForUpdate.ToString)
            loXmlWriter.WriteElementString("DisplayInfoMouseOver", CurrentConfig.DisplayInfoMouseOver.ToString)
            loXmlWriter.WriteElementString("Export2ndToolbar", CurrentConfig.Export2ndToolbar.ToString)
            loXmlWriter.WriteElementString("ExportLinkSkillName", CurrentConfig.ExportLinkSkillName.ToString)
            loXmlWriter.WriteElementString("ExportStyle", CurrentConfig.ExportStyle.ToString)
            loXmlWriter.WriteElementString("IconSize", CurrentConfig.IconSize.ToString)
            loXmlWriter.WriteElementString("IncludeEquipment", CurrentConfig.IncludeEquipment.ToString)
            loXmlWriter.WriteElementString("IncludeNotes", CurrentConfig.IncludeNotes.ToString)
            loXmlWriter.WriteElementString("IncludeSkillDescription", CurrentConfig.IncludeSkillDescription.ToString)
            loXmlWriter.WriteElementString("IsMaximised", CurrentConfig.IsMaximised.ToString)
            loXmlWriter.WriteElementString("LastUpdate", CurrentConfig.LastUpdate.ToString)
            loXmlWriter.WriteElementString("LoadLastTeam", CurrentConfig.LoadLastTeam.ToString)
            loXmlWriter.WriteElementString("LoadLastTemplate", CurrentConfig.LoadLastTemplate.ToString)
            loXmlWriter.WriteElementString("Mode", CurrentConfig.Mode.ToString)
            loXmlWriter.WriteElementString("ReportEmail", CurrentConfig.ReportEmail.ToString)
            loXmlWriter.WriteElementString("ReportName", CurrentConfig.ReportName.ToString)
            loXmlWriter.WriteElementString("StartPositionX", CurrentConfig.StartPositionX.ToString)
            loXmlWriter.WriteElementString("StartPositionY", CurrentConfig.StartPositionY.ToString)
            loXmlWriter.WriteElementString("StartSizeX", CurrentConfig.StartSizeX.ToString)
            loXmlWriter.WriteElementString("StartSizeY", CurrentConfig.StartSizeY.ToString)
            loXmlWriter.WriteElementString("DisplayNameOnMap", CurrentConfig.DisplayNameOnMap.ToString)
            loXmlWriter.WriteElementString("SkillAllClass", CurrentConfig.SkillAllClass.ToString)
            loXmlWriter.WriteElementString("MapKeepLoaded", CurrentConfig.MapKeepLoaded.ToString)
            loXmlWriter.WriteElementString("SaveTemplateInGuildWars", CurrentConfig.SaveTemplateInGuildWars.ToString)

            ' Language is left out when it is empty, so on reload the Config default stays in
            ' place.
            If CurrentConfig.Language <> String.Empty Then
                loXmlWriter.WriteElementString("Language", CurrentConfig.Language)
            End If
            ' Closes the Config root. Close in the Finally flushes the file even if a write above
            ' throws.
            loXmlWriter.WriteEndElement()
        Finally
            loXmlWriter.Close()
        End Try
    End Sub
#End Region

#Region "Player Class"

    ''' <summary>
    ''' Loads on first access. Afterwards the same SortedList is returned, keyed by PlayerClassType.
    ''' </summary>
    Public Shared ReadOnly Property PlayerClassListing() As SortedList
        Get
            If oPlayerClassList Is Nothing Then
                _LoadPlayerClass()

            End If
            Return oPlayerClassList
        End Get
    End Property
    ''' <summary>
    ''' Get a reference to a player class. If viPlayerClassType = All, a new class named "All" is returned
    ''' </summary>
    Public Shared ReadOnly Property PlayerClass(ByVal viPlayerClassType As PlayerClassType) As PlayerClass
        Get
            Dim loPlayerClass As PlayerClass
            ' All is never stored in the list. Each call builds a new, unsaved object, so two
            ' calls return different objects and changes made to one are not kept.
            If viPlayerClassType = PlayerClassType.All Then
                loPlayerClass = New PlayerClass
                loPlayerClass.Name = "All"
                Return loPlayerClass
            Else
                ' The SortedList indexer returns Nothing for a missing key. Debug.Assert only
                ' checks in debug builds, so release callers can receive Nothing.
                loPlayerClass = DirectCast(PlayerClassListing(viPlayerClassType), PlayerClass)
                Debug.Assert(Not loPlayerClass Is Nothing)
                Return loPlayerClass
            End If
        End Get
    End Property

    ''' <summary>
    ''' Streams the file. A PlayerClass element starts a new object with an optional numeric ID
    ''' attribute. The object enters the list when its Type element is read, keyed by the parsed
    ''' enum. Elements after Type, such as AbbreviatedGWBBCode, still reach the same object through
    ''' the held reference.
    ''' </summary>
    Private Shared Sub _LoadPlayerClass()
        Dim loPlayerClass As PlayerClass
        Dim loReader As New XmlTextReader(_XmlPath() + DatabaseFileNamePlayerClass)
        ' 100 is only the initial capacity; the list grows if the file holds more entries.
        oPlayerClassList = New SortedList(100)
        While loReader.Read
            Select Case loReader.NodeType
                Case XmlNodeType.Element
                    Select Case loReader.Name
                        Case "PlayerClass"
                            Dim lsID As String
                            loPlayerClass = New PlayerClass
                            lsID = loReader.GetAttribute("ID")
                            If Not lsID Is Nothing Then
                                loPlayerClass.Id = CInt(lsID)
                            End If
                        Case "Type"
                            loPlayerClass.Type = CType([Enum].Parse(GetType(PlayerClassType), loReader.ReadElementString), PlayerClassType)
                            ' A second entry with the same Type makes SortedList.Add throw an
                            ' ArgumentException, which ends the load.
                            oPlayerClassList.Add(loPlayerClass.Type, loPlayerClass)
                        Case "AbbreviatedGWBBCode" : loPlayerClass.AbbreviatedGWBBCode = loReader.ReadElementString
                    End Select
            End Select
        End While
        loReader.Close()
    End Sub
    ''' <summary>
    ''' A Type element selects an existing class through the PlayerClass property. The Name and
    ''' Description that follow are written onto that class. Exceptions are logged and not rethrown,
    ''' so a bad file keeps whatever names were set before the failure.
    ''' </summary>
    Private Shared Sub _LoadPlayerClassDescription(ByVal vbLanguagePack As Boolean)
        Dim loPlayerClass As PlayerClass
        Dim loReader As New XmlTextReader(_Path(vbLanguagePack) + DatabaseFileNamePlayerClassDesc)
        Try
            While loReader.Read AndAlso loReader.ReadState <> ReadState.EndOfFile
                Select Case loReader.NodeType
                    Case XmlNodeType.Element
                        Select Case loReader.Name
                            ' A Type of All yields a throwaway object from PlayerClass, so the
                            ' Name and Description that follow do not reach the list.
                            Case "Type" : loPlayerClass = PlayerClass(CType([Enum].Parse(GetType(PlayerClassType), loReader.ReadElementString), PlayerClassType))
                            Case "Name" : loPlayerClass.Name = loReader.ReadElementString()
                            Case TAG_DESCRIPTION : loPlayerClass.Description = loReader.ReadElementString()
                        End Select
                End Select
            End While
        Catch ex As Exception
            LogFile.Log("Reading " + Database.DatabaseFileNamePlayerClassDesc, ex)
        Finally
            loReader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Stays Nothing until PlayerClassListing is first read. The save methods depend on that to
    ''' tell whether anything was loaded.
    ''' </summary>
    Private Shared oPlayerClassList As SortedList
    ''' <summary>
    ''' Save player class in disk
    ''' </summary>
    Public Shared Sub PlayerClassListingSave()
        ' Nothing is written when the list was never loaded, which keeps an untouched file from
        ' being overwritten with an empty array.
        If Not oPlayerClassList Is Nothing Then
            ' The bound is Count - 1, so an empty list gives a zero-length array rather than an
            ' error.
            Dim loPlayerClassArray(oPlayerClassList.Count - 1) As PlayerClass
            ' Values come out in key order, so the saved file lists classes by ascending enum
            ' value.
            oPlayerClassList.Values.CopyTo(loPlayerClassArray, 0)
            ' Both the data file and the description file go to the base xml folder.
            ' PlayerClassDescriptionSave is the method that writes into the language pack folder.
            _Save(DatabaseFileNamePlayerClass, loPlayerClassArray)

            ' Filled in the same key order as the data array, so entry n of each file describes
            ' the same class.
            Dim loPlayerClassDescArray(oPlayerClassList.Count - 1) As PlayerClassDesc
            Dim liIndex As Integer
            Dim loPlayerClass As PlayerClass
            For Each loPlayerClass In oPlayerClassList.Values
                Dim loPlayerClassDesc0 As New PlayerClassDesc
                loPlayerClassDesc0.Type = loPlayerClass.Type
                loPlayerClassDesc0.Name = loPlayerClass.Name
                loPlayerClassDesc0.Description = loPlayerClass.Description
                loPlayerClassDescArray(liIndex) = loPlayerClassDesc0
                liIndex += 1
            Next
            _Save(DatabaseFileNamePlayerClassDesc, loPlayerClassDescArray)
        End If
    End Sub
    ''' <summary>
    ''' Save description
    ''' </summary>
    Public Shared Sub PlayerClassDescriptionSave()
        ' Requires PlayerClassListing to have been read first; with oPlayerClassList still
        ' Nothing, the Count access throws a NullReferenceException.
        Dim loPlayerClassDescArray(oPlayerClassList.Count - 1) As PlayerClassDesc
        Dim liIndex As Integer
        Dim loPlayerClass As PlayerClass
        For Each loPlayerClass In oPlayerClassList.Values
            Dim loPlayerClassDesc0 As New PlayerClassDesc
            loPlayerClassDesc0.Type = loPlayerClass.Type
            loPlayerClassDesc0.Name = loPlayerClass.Name
            loPlayerClassDesc0.Description = loPlayerClass.Description
            loPlayerClassDescArray(liIndex) = loPlayerClassDesc0
            liIndex += 1
        Next
        ' Written into the current language pack folder, which _Path creates when missing.
        _SaveFullPath(_Path(True) + DatabaseFileNamePlayerClassDesc, loPlayerClassDescArray)
    End Sub

#End Region

#Region "Player Attribute"
    ''' <summary>
    ''' Loads on first access. Keys are PlayerAttributeType values.
    ''' </summary>
    Public Shared ReadOnly Property PlayerAttributeListing() As SortedList
        Get
            If oPlayerAttributeList Is Nothing Then
                _LoadPlayerAttribute()

            End If
            Return oPlayerAttributeList
        End Get
    End Property
    ''' <summary>
    ''' Uses the same lookup as PlayerClass, without the special All case. A missing attribute gives
    ''' Nothing in release builds.
    ''' </summary>
    Public Shared ReadOnly Property PlayerAttribute(ByVal viPlayerAttributeType As PlayerAttributeType) As PlayerAttribute
        Get
            Dim loPlayerAttribute As PlayerAttribute
            loPlayerAttribute = DirectCast(PlayerAttributeListing(viPlayerAttributeType), PlayerAttribute)
            Debug.Assert(Not loPlayerAttribute Is Nothing)
            Return loPlayerAttribute
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until PlayerAttributeListing is first read.
    ''' </summary>
    Private Shared oPlayerAttributeList As SortedList
    ''' <summary>
    ''' An attribute enters the list when its Type element is read. IsPrimary, IsSpecable, GWBBCode
    ''' and PlayerClassType may come before or after Type, since they are set on the same object. A
    ''' parse error is logged and the list keeps the attributes added before it.
    ''' </summary>
    Private Shared Sub _LoadPlayerAttribute()
        Dim loPlayerAttribute As PlayerAttribute
        Dim loReader As New XmlTextReader(_XmlPath() + DatabaseFileNamePlayerAttribute)
        Try
            ' Created inside the Try, so a failing parse still leaves a non-Nothing list and
            ' PlayerAttributeListing will not try the load again.
            oPlayerAttributeList = New SortedList(100)
            While loReader.Read AndAlso loReader.ReadState <> ReadState.EndOfFile
                Select Case loReader.NodeType
                    Case XmlNodeType.Element
                        Select Case loReader.Name
                            Case "PlayerAttribute"
                                Dim lsID As String
                                loPlayerAttribute = New PlayerAttribute
                                lsID = loReader.GetAttribute("ID")
                                If Not lsID Is Nothing Then
                                    loPlayerAttribute.Id = CInt(lsID)
                                End If
                            Case "IsPrimary" : loPlayerAttribute.IsPrimary = CBool(loReader.ReadElementString)
                            Case "IsSpecable" : loPlayerAttribute.IsSpecable = CBool(loReader.ReadElementString)
                            Case "GWBBCode" : loPlayerAttribute.GWBBCode = loReader.ReadElementString
                            Case "Type"
                                loPlayerAttribute.Type = CType([Enum].Parse(GetType(PlayerAttributeType), loReader.ReadElementString), PlayerAttributeType)
                                oPlayerAttributeList.Add(loPlayerAttribute.Type, loPlayerAttribute)
                            Case "PlayerClassType" : loPlayerAttribute.PlayerClassType = CType([Enum].Parse(GetType(PlayerClassType), loReader.ReadElementString), PlayerClassType)
                        End Select
                End Select
            End While
        Catch ex As Exception
            LogFile.Log("Reading " + Database.DatabaseFileNamePlayerClassDesc, ex)
        Finally
            loReader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Missing description files are skipped without logging, so a language pack may leave this
    ''' file out and keep the base names.
    ''' </summary>
    Private Shared Sub _LoadPlayerAttributeDescription(ByVal vbLanguagePack As Boolean)
        Dim loPlayerAttribute As PlayerAttribute
        Dim lsPath As String = _Path(vbLanguagePack) + DatabaseFileNamePlayerAttributeDesc
        If Not File.Exists(lsPath) Then Exit Sub
        Dim loReader As New XmlTextReader(lsPath)
        Try
            While loReader.Read AndAlso loReader.ReadState <> ReadState.EndOfFile
                Select Case loReader.NodeType
                    Case XmlNodeType.Element
                        Select Case loReader.Name
                            Case "Type" : loPlayerAttribute = PlayerAttribute(CType([Enum].Parse(GetType(PlayerAttributeType), loReader.ReadElementString), PlayerAttributeType))
                            Case "Name" : loPlayerAttribute.Name = loReader.ReadElementString()
                            Case TAG_DESCRIPTION : loPlayerAttribute.Description = loReader.ReadElementString()
                        End Select
                End Select
            End While
        Catch ex As Exception
            LogFile.Log("Reading " + Database.DatabaseFileNamePlayerClassDesc, ex)
        Finally
            loReader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Save player attributes in disk
    ''' </summary>
    Public Shared Sub PlayerAttributeListingSave()
        ' Writes nothing when the attributes were never loaded.
        If Not oPlayerAttributeList Is Nothing Then
            Dim loPlayerAttributeArray(oPlayerAttributeList.Count - 1) As PlayerAttribute
            oPlayerAttributeList.Values.CopyTo(loPlayerAttributeArray, 0)
            _Save(DatabaseFileNamePlayerAttribute, loPlayerAttributeArray)

            ' Built in the same order as the data array, so entry n of each file describes the
            ' same attribute.
            Dim loPlayerAttributeDescArray(oPlayerAttributeList.Count - 1) As PlayerAttributeDesc
            Dim liIndex As Integer
            Dim loPlayerAttribute As PlayerAttribute
            For Each loPlayerAttribute In oPlayerAttributeList.Values
                Dim loPlayerAttributeDesc0 As New PlayerAttributeDesc
                loPlayerAttributeDesc0.Type = loPlayerAttribute.Type
                loPlayerAttributeDesc0.Name = loPlayerAttribute.Name
                loPlayerAttributeDesc0.Description = loPlayerAttribute.Description
                loPlayerAttributeDescArray(liIndex) = loPlayerAttributeDesc0
                liIndex += 1
            Next
            _Save(DatabaseFileNamePlayerAttributeDesc, loPlayerAttributeDescArray)
        End If
    End Sub
    ''' <summary>
    ''' Save description
    ''' </summary>
    Public Shared Sub PlayerAttributeDescriptionSave()
        ' Requires the attribute list to be loaded already; otherwise the Count access throws.
        Dim loPlayerAttributeDescArray(oPlayerAttributeList.Count - 1) As PlayerAttributeDesc
        Dim liIndex As Integer
        Dim loPlayerAttribute As PlayerAttribute
        For Each loPlayerAttribute In oPlayerAttributeList.Values
            Dim loPlayerAttributeDesc0 As New PlayerAttributeDesc

            loPlayerAttributeDesc0.Type = loPlayerAttribute.Type
            loPlayerAttributeDesc0.Name = loPlayerAttribute.Name
            loPlayerAttributeDesc0.Description = loPlayerAttribute.Description

            loPlayerAttributeDescArray(liIndex) = loPlayerAttributeDesc0
            liIndex += 1
        Next
        ' Saves only the description part, into the language pack folder.
        _SaveFullPath(_Path(True) + DatabaseFileNamePlayerAttributeDesc, loPlayerAttributeDescArray)

    End Sub
#End Region

#Region "Skill"
    ''' <summary>
    ''' List all skills
    ''' </summary>
    Public Shared ReadOnly Property SkillListing() As SortedList
        Get
            ' The lock serializes concurrent first loads, for example from ASP.NET requests. The
            ' list is reloaded while it is Nothing or empty, so a load that failed before adding
            ' any skill is retried on the next access.
            SyncLock DatabaseFileNameSkill
                If oSkillList Is Nothing OrElse oSkillList.Count = 0 Then

                    _LoadSkill()

                End If
                Return oSkillList
            End SyncLock
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing for an unknown code, because the SortedList indexer does not throw for a
    ''' missing key.
    ''' </summary>
    Public Shared ReadOnly Property Skill(ByVal vsCodeSkill As String) As Skill
        Get
            Return DirectCast(SkillListing(vsCodeSkill), Skill)
        End Get
    End Property

    ''' <summary>
    ''' Parses the skill file as written by SkillListingSave. Skill starts a new object, and the
    ''' object enters the list when its Code is read. An anyType element whose xsi:type is Effect
    ''' appends a new Effect to the current skill. Effect fields and value lists then apply to that
    ''' latest effect.
    ''' </summary>
    Private Shared Sub _LoadSkill()
        Dim laValues As ArrayList
        Dim loEffect As Effect
        Dim loSkill As Skill
        ' Set here as well as in _XmlPath, so CSng reads values like "0.75" with a dot whatever
        ' the user's regional settings are.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim loReader As New XmlTextReader(_XmlPath() + DatabaseFileNameSkill)
        ' Collects int values for the value list being read; 21 is only an initial capacity.
        laValues = New ArrayList(21)

        Try
            loReader.WhitespaceHandling = WhitespaceHandling.None
            ' 460 is an initial capacity; more skills only make the list grow.
            oSkillList = New SortedList(460)
            ' Reads until the closing ArrayOfSkill tag, the root name XmlSerializer gives a Skill
            ' array.
            While (loReader.Name <> "ArrayOfSkill" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                Select Case loReader.NodeType
                    Case XmlNodeType.Element
                        Select Case loReader.Name
                            Case "Skill"
                                loSkill = New Skill
                                If loReader.GetAttribute("ID") IsNot Nothing Then loSkill.Id = CInt(loReader.GetAttribute("ID"))
                                ' Moves past the Skill start tag. Without this step the next pass
                                ' would see the same Skill element again and loop.
                                loReader.Read()
                            Case "Adrenaline" : loSkill.Adrenaline = CInt(loReader.ReadElementString)
                            Case "Campaign" : loSkill.Campaign = CType([Enum].Parse(GetType(Campaign), loReader.ReadElementString), Campaign)
                            Case "CastTime" : loSkill.CastTime = CSng(loReader.ReadElementString)
                            Case "Code"
                                loSkill.Code = loReader.ReadElementString
                                ' A duplicate code makes Add throw. The Catch below then ends the
                                ' load, keeping only the skills added before it.
                                oSkillList.Add(loSkill.Code, loSkill)
                            Case "Elite" : loSkill.Elite = CBool(loReader.ReadElementString)
                            Case "EnergyArrow" : loSkill.EnergyArrow = CInt(loReader.ReadElementString)
                            Case "EnergyCost" : loSkill.EnergyCost = CSng(loReader.ReadElementString)
                            Case "LinkedAttribute" : loSkill.LinkedAttribute = CType([Enum].Parse(GetType(PlayerAttributeType), loReader.ReadElementString), PlayerAttributeType)
                            Case "RechargeTime" : loSkill.RechargeTime = CInt(loReader.ReadElementString)
                            Case "SkillType" : loSkill.SkillType = CType([Enum].Parse(GetType(SkillType), loReader.ReadElementString), SkillType)

                                'EFFECT
                            Case "anyType"
                                ' Walks the anyType element's attributes looking for
                                ' xsi:type="Effect". Read then leaves the attributes for the next
                                ' node, and MoveToNextAttribute returns False there when that node
                                ' has no attributes. When no Effect type is found, the reader
                                ' stays on an attribute node and the Case Else on the next pass
                                ' moves it on.
                                While loReader.MoveToNextAttribute() AndAlso loReader.ReadState <> ReadState.EndOfFile
                                    If loReader.Name = "xsi:type" AndAlso loReader.Value = "Effect" Then
                                        loEffect = New Effect
                                        loSkill.Effects.Add(loEffect)
                                        loReader.Read()
                                    End If
                                End While
                            ' Like the other Effect fields below, this assumes an Effect element
                            ' has already opened for the current skill.
                            Case "AreaOfEffects" : loEffect.AreaOfEffects = CType([Enum].Parse(GetType(AreaOfEffect), loReader.ReadElementString), AreaOfEffect)
                            Case "Affect" : loEffect.Affect = CType([Enum].Parse(GetType(Target), loReader.ReadElementString), Target)
                            Case "LandType" : loEffect.LandType = CType([Enum].Parse(GetType(LandType), loReader.ReadElementString), LandType)
                            Case "AllCondition"
                                Dim lsAllCondition As String
                                Dim lsAllConditionArray() As String
                                Dim liIndex As Integer
                                lsAllCondition = loReader.ReadElementString()
                                ' An empty element yields one empty name, which Enum.Parse
                                ' rejects, and the Catch then ends the whole skill load at that
                                ' point.
                                lsAllConditionArray = lsAllCondition.Split()
                                ' Split with no arguments splits on whitespace. A text "A B" gives
                                ' two names, each parsed and ORed into the flag value.
                                For liIndex = 0 To lsAllConditionArray.Length - 1
                                    loEffect.AllCondition = loEffect.AllCondition Or CType([Enum].Parse(GetType(CharacterStateType), lsAllConditionArray(liIndex)), CharacterStateType)
                                Next
                            ' Every int element goes into the shared buffer, whichever value list
                            ' it belongs to, until that list's end tag is reached.
                            Case "int" : laValues.Add(CInt(loReader.ReadElementString))
                            Case "CureCondition" : loEffect.CureCondition = CBool(loReader.ReadElementString)
                            Case "IgnoreArmor" : loEffect.IgnoreArmor = CBool(loReader.ReadElementString)
                            Case "ExploitCorpse" : loEffect.ExploitCorpse = CBool(loReader.ReadElementString)

                            Case Else : loReader.Read()
                        End Select
                    Case XmlNodeType.EndElement
                        Select Case loReader.Name
                            ' End tags of the per-effect value lists. Each name is an
                            ' EffectValueType member with an "s" appended.
                            Case "EnergyGains", "EnergyArrowGains", "HealthGains", "HealthArrows", "HitsPSacrifices", "Adrenalines", "Durations", "Movements", "Damages", "AdditionalDamages", "Armors", "Blocks", "Evades", "Parrys", "HitMisss", "Specials", "Special2s"
                                Dim liValueType As EffectValueType
                                ' Removes only the final character, so Damages gives Damage,
                                ' HitMisss gives HitMiss and Special2s gives Special2.
                                liValueType = CType([Enum].Parse(GetType(EffectValueType), loReader.Name.Remove(loReader.Name.Length - 1, 1)), EffectValueType)
                                ' ToArray with Integer produces a typed Integer array. A list with
                                ' no int children stores an empty array.
                                loEffect.EffectValues(liValueType) = DirectCast(laValues.ToArray(GetType(Integer)), Integer())
                                ' A new buffer, so the next value list starts empty and does not
                                ' share storage with the array just stored.
                                laValues = New ArrayList(21)
                                loReader.Read()
                            Case Else : loReader.Read()
                        End Select
                    Case Else : loReader.Read()
                End Select

            End While
        Catch ex As Exception
            ' Logged and not rethrown. Whatever skills were added stay in the list, and because
            ' the list is not empty, SkillListing will not retry.
            LogFile.Log("Error while parsing skill file", ex)
        Finally
            loReader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Replaced in _LoadSkill; read under the lock in SkillListing.
    ''' </summary>
    Private Shared oSkillList As SortedList
    ''' <summary>
    ''' Load description file
    ''' </summary>
    Private Shared Sub _LoadSkillDescription(ByVal vbLanguagePack As Boolean)
        ' A Code element selects the skill, and the Name and Description after it are written onto
        ' that skill. An unknown code is logged and the following fields are skipped. An empty
        ' Code leaves the previous selection unchanged. Errors are logged, the reader is closed
        ' and the exception is rethrown to LoadDescription.
        Dim loReader As XmlTextReader
        Try
            Dim lsPath As String = _Path(vbLanguagePack) + DatabaseFileNameSkillDesc
            Dim lsCodeSkill As String
            Dim loSkill As Skill

            If File.Exists(lsPath) Then
                loReader = New XmlTextReader(lsPath)
                loReader.WhitespaceHandling = WhitespaceHandling.None

                While (loReader.Name <> "ArrayOfSkillDesc" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                    Select Case loReader.NodeType
                        Case XmlNodeType.Element
                            Select Case loReader.Name
                                Case "Code"
                                    lsCodeSkill = loReader.ReadElementString
                                    If lsCodeSkill.Length > 0 Then
                                        ' Goes through SkillListing, so the skill list is loaded
                                        ' under its lock if that has not happened yet.
                                        loSkill = Skill(lsCodeSkill)
                                        If loSkill Is Nothing Then
                                            ' The exception object is only passed to the log to
                                            ' record the entry; nothing is thrown.
                                            LogFile.Log(String.Format("SkillDescription {0} do not have equivalent skill, skipped", lsCodeSkill), New ArgumentOutOfRangeException)
                                        End If
                                    End If
                                ' When no skill is selected, Read steps onto the element's content
                                ' instead of consuming it. The text node that follows then falls
                                ' to Case Else.
                                Case "Name" : If Not loSkill Is Nothing Then loSkill.Name = loReader.ReadElementString Else loReader.Read()
                                Case TAG_DESCRIPTION : If Not loSkill Is Nothing Then loSkill.Description = loReader.ReadElementString Else loReader.Read()
                                Case Else : loReader.Read()
                            End Select
                        Case Else : loReader.Read()
                    End Select
                End While
                loReader.Close()
            End If
        Catch ex As Exception
            LogFile.Log("Error while _LoadSkillDescription", ex)
            ' The reader may still be Nothing when the path or existence check failed before it
            ' was created.
            If Not loReader Is Nothing Then loReader.Close()
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' store in database
    ''' </summary>
    Public Shared Sub SkillListingSave()
        ' Saves nothing when skills were never loaded. Otherwise both files go to the base xml
        ' folder, in key order, so the data and description arrays line up entry by entry.
        If Not oSkillList Is Nothing Then
            Dim loSkillArray(oSkillList.Count - 1) As Skill
            oSkillList.Values.CopyTo(loSkillArray, 0)

            Dim loSkillDescArray(oSkillList.Count - 1) As SkillDesc
            Dim liIndex As Integer
            Dim loSkill As Skill
            Dim loSkillDesc0 As SkillDesc
            For Each loSkill In oSkillList.Values
                loSkillDesc0 = New SkillDesc
                loSkillDesc0.Code = loSkill.Code
                loSkillDesc0.Name = loSkill.Name
                loSkillDesc0.Description = loSkill.Description
                loSkillDescArray(liIndex) = loSkillDesc0
                liIndex += 1
            Next
            _Save(DatabaseFileNameSkill, loSkillArray)
            _Save(DatabaseFileNameSkillDesc, loSkillDescArray)
        End If
    End Sub
    ''' <summary>
    ''' Requires the skill list to be loaded. Only descriptions are written, into the language pack
    ''' folder.
    ''' </summary>
    Public Shared Sub SkillDescriptionSave()
        Dim loSkillDescArray(oSkillList.Count - 1) As SkillDesc
        Dim liIndex As Integer
        Dim loSkill As Skill
        Dim loSkillDesc0 As SkillDesc
        For Each loSkill In oSkillList.Values
            loSkillDesc0 = New SkillDesc
            loSkillDesc0.Code = loSkill.Code
            loSkillDesc0.Name = loSkill.Name
            loSkillDesc0.Description = loSkill.Description
            loSkillDescArray(liIndex) = loSkillDesc0
            liIndex += 1
        Next
        _SaveFullPath(_Path(True) + DatabaseFileNameSkillDesc, loSkillDescArray)
    End Sub

#End Region

#Region "Template"

    ''' <summary>
    ''' The Templates folder under the executable's folder, created on first use so the subfolder
    ''' helpers below can rely on its parent existing.
    ''' </summary>
    Private Shared ReadOnly Property _Folder() As String
        Get
            Dim lsPath As String = Application.StartupPath + "\Templates"
            If Not Directory.Exists(lsPath) Then Directory.CreateDirectory(lsPath)
            Return lsPath
        End Get
    End Property

#Region "Character"

    ''' <summary>
    ''' Returns the Characters folder without a trailing separator, which is why callers insert a
    ''' backslash before the file name.
    ''' </summary>
    Public Shared Function FolderCharacter() As String
        Dim lsPath As String
        lsPath = _Folder + "\Characters"
        If Not Directory.Exists(lsPath) Then Directory.CreateDirectory(lsPath)
        Return lsPath
    End Function
#End Region

#Region "Account"
    ''' <summary>
    ''' The Accounts folder, created on demand, without a trailing separator.
    ''' </summary>
    Public Shared Function FolderAccount() As String
        Dim lsPath As String
        lsPath = _Folder + "\Accounts"
        If Not Directory.Exists(lsPath) Then Directory.CreateDirectory(lsPath)
        Return lsPath
    End Function
#End Region

#Region "Team"
    ''' <summary>
    ''' The Teams folder, created on demand, without a trailing separator.
    ''' </summary>
    Public Shared Function FolderTeam() As String
        Dim lsPath As String
        lsPath = _Folder + "\Teams"
        If Not Directory.Exists(lsPath) Then Directory.CreateDirectory(lsPath)
        Return lsPath
    End Function
#End Region

#Region "General"
    ''' <summary>
    ''' Scans the Characters folder so the suggested name does not collide with an existing numbered
    ''' file.
    ''' </summary>
    Public Shared Function NextCharacterName() As String
        Return _NextName(FolderCharacter(), Database.DefaultCharacterPrefix)
    End Function

    Public Shared Function NextTeamName() As String
        Return _NextName(FolderTeam(), Database.DefaultTeamPrefix)
    End Function

    Public Shared Function NextAccountName() As String
        Return _NextName(FolderAccount(), Database.DefaultAccountPrefix)
    End Function

    ''' <summary>
    ''' Files whose name starts with the prefix, ignoring case, are scanned, and the rest of
    ''' each name is parsed as an integer; names where it is not an integer are skipped.
    ''' With My Character3 and My Character10 present the result is My Character11; with none it
    ''' is My Character1.
    ''' </summary>
    Private Shared Function _NextName(ByVal vsFolder As String, ByVal vsPrefix As String) As String
        ' Starts at 0, so an empty or missing folder gives the number 1.
        Dim liStart As Integer
        If Directory.Exists(vsFolder) Then
            Dim lsFileName As String
            Dim lsFiles() As String
            Dim liTemp As Integer
            ' Only .xml files count; other files with the prefix are ignored.
            lsFiles = Directory.GetFiles(vsFolder, "*.xml")
            For Each lsFileName In lsFiles
                ' Only the file-name part is tested: under Mono GetFiles joins it to vsFolder
                ' with another separator than the one vsFolder uses.
                If Path.GetFileName(lsFileName).ToUpper.IndexOf(vsPrefix.ToUpper) = 0 Then
                    Try
                        ' The part of the name after the prefix, with the .xml ending removed by
                        ' Common.RemoveDotXml, must parse as an integer. Text such as "Old" throws
                        ' and is swallowed by the empty Catch.
                        liTemp = Integer.Parse(Common.RemoveDotXml(Path.GetFileName(lsFileName).Substring(vsPrefix.Length)))
                        If liTemp > liStart Then liStart = liTemp
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        Return vsPrefix + CStr(liStart + 1)
    End Function

#End Region

#Region "Character"
    Public Shared Function LoadCharacter(ByVal vsCharacterName As String) As Player
        ' The name goes through Common.FileNameReplaceInvalidChar. SaveCharacter uses
        ' voPlayer.FileName instead, so both must produce the same file name for a saved character
        ' to load again.
        Return LoadCharacterFromFile(FolderCharacter() + "\" + Common.FileNameReplaceInvalidChar(vsCharacterName) + ".xml")
    End Function
    Public Shared Function LoadCharacterFromFile(ByVal vsCharacterFileName As String) As Player
        Dim loReader As New XmlTextReader(vsCharacterFileName)
        Dim loPlayer As New Player
        ' A missing file shows a message box and returns Nothing, so callers must be ready for
        ' Nothing.
        If Not File.Exists(vsCharacterFileName) Then
            MessageBox.Show("Character " + vsCharacterFileName + " is missing.")
            Return Nothing
        Else
            Try
                loPlayer.Init = False
                loReader.WhitespaceHandling = WhitespaceHandling.None
                ' Moves to the first node before Player.Read takes over the reader.
                loReader.Read()
                loPlayer.Read(loReader)
            Catch ex As Exception
                MessageBox.Show("An error occured while opening character " + vsCharacterFileName + ". Please contact support@lorbenor.com with the template")
                LogFile.Log("An error occured while opening character " + vsCharacterFileName + ". Please contact support@lorbenor.com with the template", ex)
                Return Nothing
            Finally
                loReader.Close()
            End Try
            Return loPlayer
        End If
    End Function
    ''' <summary>
    ''' Overwrites the character's file with what voPlayer.Write produces. The folder check protects
    ''' against it being removed after FolderCharacter last ran.
    ''' </summary>
    Public Shared Sub SaveCharacter(ByVal voPlayer As Player)
        Dim lsName As String = FolderCharacter() + "\" + voPlayer.FileName
        If Not Directory.Exists(FolderCharacter()) Then Directory.CreateDirectory(FolderCharacter())
        Dim loWriter As New XmlTextWriter(lsName, System.Text.Encoding.UTF8)
        loWriter.Formatting = Formatting.Indented
        voPlayer.Write(loWriter, True)
    End Sub
    ''' <summary>
    ''' Removes the file of a character that has no skill. File.Delete does not throw when the file
    ''' is already gone.
    ''' </summary>
    Public Shared Sub DeleteIfEmpty(ByVal voPlayer As Player)
        If Not voPlayer Is Nothing Then
            If Not voPlayer.HasSkill Then File.Delete(FolderCharacter() + "\" + voPlayer.FileName)
        End If
    End Sub
    ''' <summary>
    ''' Returns False only for an IOException, such as a file in use. Other failures, such as access
    ''' denied, propagate to the caller.
    ''' </summary>
    Public Shared Function DeleteCharacter(ByVal voPlayer As Player) As Boolean
        Try
            File.Delete(FolderCharacter() + "\" + voPlayer.FileName)
            Return True
        Catch ex As IO.IOException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Character Search function
    ''' Return the last characters accessed, most recent first
    ''' </summary>
    Public Shared Function LastCharacter() As StringCollection
        ' Returns at most NumberRecentCharacter names, newest access first, without the .xml
        ' ending.
        Dim loList As New StringCollection
        Dim loDirInfo As New System.IO.DirectoryInfo(FolderCharacter())
        If loDirInfo.Exists Then
            Dim loFileInfo() As System.IO.FileInfo
            loFileInfo = loDirInfo.GetFiles("*.xml")
            ' Sorts with the comparer defined at the end of this class; its negated comparison
            ' puts the latest access time first.
            Array.Sort(loFileInfo, New FileTimeAccessComparer)
            Dim liCount As Integer
            For Each loFile As System.IO.FileInfo In loFileInfo
                loList.Add(Common.RemoveDotXml(loFile.Name))
                liCount += 1
                If liCount >= NumberRecentCharacter Then Exit For
            Next
        End If
        Return loList
    End Function
#End Region

#Region "Team"
    ''' <summary>
    ''' The team name is used as given. SaveTeam passes it through
    ''' Common.FileNameReplaceInvalidChar, so the two paths match only when that function leaves the
    ''' name unchanged.
    ''' </summary>
    Public Shared Function LoadTeam(ByVal vsTeamName As String) As Team
        Return LoadTeamFromFile(FolderTeam() + "\" + vsTeamName + ".xml")
    End Function
    ''' <summary>
    ''' Reads Name, Note and each Character into the Team. Characters fill Players from slot 0 in
    ''' file order. A PlayerNameN element hands its text to _LoadPlayer for slot N - 1. Any error is
    ''' shown, logged and rethrown after the reader is closed.
    ''' </summary>
    Public Shared Function LoadTeamFromFile(ByVal vsTeamFileName As String) As Team
        Dim loReader As New XmlTextReader(vsTeamFileName)
        Dim loTeam As New Team
        Dim liIndex As Integer
        Try
            loReader.WhitespaceHandling = WhitespaceHandling.None
            While (loReader.Name <> "Team" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                Select Case loReader.NodeType
                    Case XmlNodeType.Element
                        Select Case loReader.Name
                            Case "Name" : loTeam.Name = loReader.ReadElementString
                            Case "Note" : loTeam.Note = loReader.ReadElementString
                            Case "Character"
                                Dim loPlayer As Player
                                loPlayer = New Player(False)
                                loPlayer.Read(loReader)
                                ' The index grows with each Character element, so a file with more
                                ' characters than the Players array holds throws.
                                loTeam.Players(liIndex) = loPlayer
                                liIndex += 1

                            Case Else
                                If loReader.Name.IndexOf("PlayerName") = 0 Then
                                    Dim liPlayerNumber As Integer
                                    ' Only the last character of the element name is taken as the
                                    ' number. PlayerName3 gives slot 2, so the number must be a
                                    ' single digit.
                                    liPlayerNumber = CInt(loReader.Name.Substring(loReader.Name.Length - 1))
                                    loTeam._LoadPlayer(liPlayerNumber - 1, loReader.ReadElementString)
                                Else
                                    loReader.Read()
                                End If
                        End Select
                    Case Else : loReader.Read()
                End Select
                ' Reset on every pass, so changes made while loading, such as filling slots, do
                ' not leave the team marked as modified.
                loTeam.Dirty = False
            End While
        Catch ex As Exception
            MessageBox.Show("An error occured while opening account " + vsTeamFileName + ". Please contact support@lorbenor.com with the template")
            LogFile.Log("An error occured while opening account " + vsTeamFileName + ". Please contact support@lorbenor.com with the template", ex)
            Throw ex
        Finally
            loReader.Close()
        End Try
        Return loTeam
    End Function
    ''' <summary>
    ''' Writes the team as XML: a stylesheet instruction, the Team root with namespace attributes,
    ''' Name, and a Characters element holding each non-empty slot. Dirty is cleared only when
    ''' writing completes.
    ''' </summary>
    Public Shared Sub SaveTeam(ByVal voTeam As Team)
        If Not Directory.Exists(FolderTeam()) Then Directory.CreateDirectory(FolderTeam())
        Dim loWriter As New XmlTextWriter(FolderTeam() + "\" + Common.FileNameReplaceInvalidChar(voTeam.Name) + ".xml", System.Text.Encoding.UTF8)
        loWriter.Formatting = Formatting.Indented
        Try
            loWriter.WriteStartDocument(True)
            ' WriteRaw puts the processing instruction into the file exactly as given, directly
            ' after the declaration.
            loWriter.WriteRaw("<?xml-stylesheet href=""http://lorbenor.com/team_simple.css"" type=""text/css""?>")
            loWriter.WriteStartElement("Team")
            loWriter.WriteAttributeString("xmlns", "http://www.lorbenor.com/ns/GW")
            loWriter.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            loWriter.WriteAttributeString("xsi:schemaLocation", "http://www.lorbenor.com/ns/GW/team.xsd")
            loWriter.WriteElementString("Name", voTeam.Name)
            loWriter.WriteStartElement("Characters")
            Dim loCharacter As Player
            For Each loCharacter In voTeam.Players
                ' Empty slots are not written. If slots 0 and 2 hold characters, a reload puts
                ' them into slots 0 and 1.
                If Not loCharacter Is Nothing Then
                    loCharacter.Write(loWriter)
                End If
            Next
            loWriter.WriteEndElement()
        Finally
            loWriter.Close()
        End Try
        ' Reached only when no write threw, since the Finally rethrows after closing.
        voTeam.Dirty = False
    End Sub
    ''' <summary>
    ''' Builds the path the same way SaveTeam does. Returns False only for IOException.
    ''' </summary>
    Public Shared Function DeleteTeam(ByVal voTeam As Team) As Boolean
        Try
            File.Delete(FolderTeam() + "\" + Common.FileNameReplaceInvalidChar(voTeam.Name) + ".xml")
            Return True
        Catch ex As IO.IOException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Team Search function
    ''' Return the last teams accessed, most recent first
    ''' </summary>
    Public Shared Function LastTeam() As StringCollection
        ' Returns at most NumberRecentTeam names, most recently accessed first.
        Dim loList As New StringCollection
        Dim loDirInfo As New System.IO.DirectoryInfo(FolderTeam())
        If loDirInfo.Exists Then
            Dim loFileInfo() As System.IO.FileInfo
            loFileInfo = loDirInfo.GetFiles("*.xml")
            Array.Sort(loFileInfo, New FileTimeAccessComparer)
            Dim liCount As Integer
            For Each loFile As System.IO.FileInfo In loFileInfo
                loList.Add(Common.RemoveDotXml(loFile.Name))
                liCount += 1
                If liCount >= NumberRecentTeam Then Exit For
            Next
        End If
        Return loList
    End Function
#End Region

#Region "Account"
    ''' <summary>
    ''' The account name is used as the file name without character replacement, matching
    ''' SaveAccount and DeleteAccount.
    ''' </summary>
    Public Shared Function LoadAccount(ByVal vsAccountName As String) As Account
        Return LoadAccountFromFile(FolderAccount() + "\" + vsAccountName + ".xml")
    End Function
    ''' <summary>
    ''' Parsing is left to Account.Read. Its exceptions reach the caller after the Finally closes
    ''' the file.
    ''' </summary>
    Public Shared Function LoadAccountFromFile(ByVal vsAccountFileName As String) As Account
        Dim loReader As New XmlTextReader(vsAccountFileName)
        Dim loAccount As Account
        loAccount = New Account()
        Try
            loAccount.Read(loReader)
        Finally
            loReader.Close()
        End Try
        Return loAccount
    End Function
    ''' <summary>
    ''' Overwrites the account's file with Account.Write output and clears Dirty only after that
    ''' succeeds.
    ''' </summary>
    Public Shared Sub SaveAccount(ByVal voAccount As Account)
        If Not Directory.Exists(FolderAccount()) Then Directory.CreateDirectory(FolderAccount())
        SyncLock FolderAccount()
            Dim loWriter As New XmlTextWriter(FolderAccount() + "\" + voAccount.Name + ".xml", System.Text.Encoding.UTF8)
            loWriter.Formatting = Formatting.Indented
            Try
                voAccount.Write(loWriter)
            Finally
                loWriter.Close()
            End Try
            voAccount.Dirty = False
        End SyncLock
    End Sub
    ''' <summary>
    ''' Returns False only for IOException; other errors propagate.
    ''' </summary>
    Public Shared Function DeleteAccount(ByVal voAccount As Account) As Boolean
        Try
            File.Delete(FolderAccount() + "\" + voAccount.Name + ".xml")
            Return True
        Catch ex As IO.IOException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Account Search function
    ''' Return the last accounts accessed, most recent first
    ''' </summary>
    Public Shared Function LastAccount() As StringCollection
        ' Returns at most NumberRecentAccount names, most recently accessed first.
        Dim loList As New StringCollection
        Dim loDirInfo As New System.IO.DirectoryInfo(FolderAccount())
        If loDirInfo.Exists Then
            Dim loFileInfo() As System.IO.FileInfo
            loFileInfo = loDirInfo.GetFiles("*.xml")
            Array.Sort(loFileInfo, New FileTimeAccessComparer)
            Dim liCount As Integer
            For Each loFile As System.IO.FileInfo In loFileInfo
                loList.Add(Common.RemoveDotXml(loFile.Name))
                liCount += 1
                If liCount >= NumberRecentAccount Then Exit For
            Next
        End If
        Return loList
    End Function
#End Region


#End Region


#Region "Place"


    ''' <summary>
    ''' Built once from PlaceListing and kept. Later changes to the place list do not show up here.
    ''' </summary>
    Private Shared oPlaceSorted() As Place
    ''' <summary>
    ''' List of all places, sorted
    ''' </summary>
    Public Shared ReadOnly Property PlaceSorted() As Place()
        Get
            If oPlaceSorted Is Nothing Then
                Dim laList As ArrayList
                Dim loPlace As Place

                laList = New ArrayList(PlaceListing.Count - 1)
                For Each loPlace In PlaceListing.Values
                    laList.Add(loPlace)
                Next
                ' Ordering is decided by PlaceComparer.
                laList.Sort(New PlaceComparer)
                oPlaceSorted = DirectCast(laList.ToArray(GetType(Place)), Place())
            End If
            Return oPlaceSorted
        End Get
    End Property


    ''' <summary>
    ''' Loads on first access. Keys are place codes.
    ''' </summary>
    Public Shared ReadOnly Property PlaceListing() As SortedList

        Get
            If oPlaceList Is Nothing Then _LoadPlace()

            Return oPlaceList
        End Get
    End Property
    ''' <summary>
    ''' Unlike the skill and NPC lookups, this throws instead of returning Nothing:
    ''' ArgumentNullException for a Nothing or empty code, ArgumentOutOfRangeException for an
    ''' unknown one.
    ''' </summary>
    Public Shared ReadOnly Property Place(ByVal vsCodePlace As String) As Place
        Get
            Dim loPlace As Place
            If vsCodePlace Is Nothing OrElse vsCodePlace.Length = 0 Then Throw New ArgumentNullException("Place code is null")
            loPlace = DirectCast(PlaceListing(vsCodePlace), Place)
            If loPlace Is Nothing Then
                Throw New ArgumentOutOfRangeException("Cannot find place " + vsCodePlace)
            Else
                Return loPlace
            End If
        End Get
    End Property

    Private Shared oPlaceList As SortedList

    ''' <summary>
    ''' A Place element starts a new object, and the object enters the list when its Code is read.
    ''' Later fields still apply to it. There is no Catch, so a bad entry propagates. oPlaceList is
    ''' already assigned by then and will not be reloaded.
    ''' </summary>
    Private Shared Sub _LoadPlace()
        Dim loPlace As Place
        Dim loReader As New XmlTextReader(_XmlPath() + DatabaseFileNamePlace)
        oPlaceList = New SortedList(200)
        loReader.WhitespaceHandling = WhitespaceHandling.None
        While (loReader.Name <> "ArrayOfPlace" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
            Select Case loReader.NodeType
                Case XmlNodeType.Element
                    Select Case loReader.Name
                        Case "Place"
                            loPlace = New Place
                            ' Steps inside the Place element so the next pass does not match Place
                            ' again.
                            loReader.Read()
                        Case "ParentPlace" : loPlace.ParentPlace = loReader.ReadElementString
                        Case "Code"
                            loPlace.Code = loReader.ReadElementString
                            oPlaceList.Add(loPlace.Code, loPlace)
                        Case "X" : loPlace.X = CInt(loReader.ReadElementString)
                        Case "Y" : loPlace.Y = CInt(loReader.ReadElementString)
                        Case "NameX" : loPlace.NameX = CInt(loReader.ReadElementString)
                        Case "NameY" : loPlace.NameY = CInt(loReader.ReadElementString)
                        Case "MapName" : loPlace.MapName = CType([Enum].Parse(GetType(MapName), loReader.ReadElementString), MapName)

                        Case "Type"
                            Dim lsType As String = loReader.ReadElementString
                            Select Case lsType
                                ' The text Town is accepted and stored as PlaceType.Outpost. Any
                                ' other text must be a PlaceType member name.
                                Case "Town" : loPlace.Type = PlaceType.Outpost
                                Case Else : loPlace.Type = CType([Enum].Parse(GetType(PlaceType), lsType), PlaceType)
                            End Select
                        Case Else : loReader.Read()
                    End Select
                Case Else : loReader.Read()
            End Select
        End While
        loReader.Close()

    End Sub
    ''' <summary>
    ''' Loads places first if needed. Each Code selects a place through Place, which throws for an
    ''' unknown code. That exception leaves this method and LoadDescription, stopping the remaining
    ''' description loaders.
    ''' </summary>
    Private Shared Sub _LoadPlaceDescription(ByVal vbLanguagePack As Boolean)
        If oPlaceList Is Nothing Then _LoadPlace()
        Dim loReader As XmlTextReader
        Dim lsPath As String = _Path(vbLanguagePack) + DatabaseFileNamePlaceDesc
        Dim loPlace As Place
        If Not File.Exists(lsPath) Then Exit Sub
        loReader = New XmlTextReader(lsPath)
        loReader.WhitespaceHandling = WhitespaceHandling.None
        While (loReader.Name <> "ArrayOfPlaceDesc" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
            Select Case loReader.NodeType
                Case XmlNodeType.Element
                    Select Case loReader.Name
                        Case "Code" : loPlace = Place(loReader.ReadElementString)
                        Case "Name" : loPlace.Name = loReader.ReadElementString()
                        Case Else : loReader.Read()
                    End Select
                Case Else : loReader.Read()
            End Select
        End While
        loReader.Close()
    End Sub

    ''' <summary>
    ''' Saves nothing when places were never loaded. Otherwise the data file and the name-only
    ''' description file go to the base xml folder in key order.
    ''' </summary>
    Public Shared Sub PlaceListingSave()
        If Not oPlaceList Is Nothing Then
            Dim loPlaceArray(oPlaceList.Count - 1) As Place
            oPlaceList.Values.CopyTo(loPlaceArray, 0)
            Dim loPlaceDescArray(oPlaceList.Count - 1) As PlaceDesc
            Dim liIndex As Integer
            Dim loPlace As Place
            For Each loPlace In oPlaceList.Values
                Dim loPlaceDesc0 As New PlaceDesc
                loPlaceDesc0.Code = loPlace.Code
                loPlaceDesc0.Name = loPlace.Name
                loPlaceDescArray(liIndex) = loPlaceDesc0
                liIndex += 1
            Next
            _Save(DatabaseFileNamePlace, loPlaceArray)
            _Save(DatabaseFileNamePlaceDesc, loPlaceDescArray)
        End If
    End Sub
    ''' <summary>
    ''' Requires places to be loaded. Only names are written, into the language pack folder.
    ''' </summary>
    Public Shared Sub PlaceDescriptionSave()
        Dim loPlaceDescArray(oPlaceList.Count - 1) As PlaceDesc
        Dim liIndex As Integer
        Dim loPlace As Place
        For Each loPlace In oPlaceList.Values
            Dim loPlaceDesc0 As New PlaceDesc
            loPlaceDesc0.Code = loPlace.Code
            loPlaceDesc0.Name = loPlace.Name
            loPlaceDescArray(liIndex) = loPlaceDesc0
            liIndex += 1
        Next
        _SaveFullPath(_Path(True) + DatabaseFileNamePlaceDesc, loPlaceDescArray)
    End Sub
#End Region

#Region "Npc"
    ''' <summary>
    ''' Loads on first access. Keys are NPC codes.
    ''' </summary>
    Public Shared ReadOnly Property NpcListing() As SortedList
        Get
            If oNpcList Is Nothing Then _LoadNpc()
            Return oNpcList
        End Get
    End Property
    ''' <summary>
    ''' Reads oNpcList directly, without the lazy load, so NpcListing must have been read first;
    ''' PreLoadXml does this.
    ''' </summary>
    Public Shared ReadOnly Property IsNpcExist(ByVal vsCodeNpc As String) As Boolean
        Get
            Return Not oNpcList(vsCodeNpc) Is Nothing
        End Get
    End Property
    ''' <summary>
    ''' Get a reference on Npc, or Nothing if it is not in the list
    ''' </summary>
    Public Shared ReadOnly Property Npc(ByVal vsCodeNpc As String) As Npc
        Get
            ' Also reads the field directly, so NpcListing must have been accessed before.
            Return DirectCast(oNpcList(vsCodeNpc), Npc)
        End Get
    End Property
    ''' <summary>
    ''' Removes the NPC only from memory; the file changes once NpcListingSave runs.
    ''' </summary>
    Public Shared Sub RemoveNpc(ByVal vsNpcCode As String)
        oNpcList.Remove(vsNpcCode)
    End Sub
    Private Shared oNpcList As SortedList

    ''' <summary>
    ''' Saves nothing when NPCs were never loaded. Both files go to the base xml folder, in the same
    ''' key order.
    ''' </summary>
    Public Shared Sub NpcListingSave()
        If Not oNpcList Is Nothing Then
            Dim loNpcArray(oNpcList.Count - 1) As Npc
            oNpcList.Values.CopyTo(loNpcArray, 0)
            Dim loNpcDescArray(oNpcList.Count - 1) As NpcDesc
            Dim liIndex As Integer
            Dim loNpc As Npc
            For Each loNpc In oNpcList.Values
                Dim loNpcDesc0 As New NpcDesc
                loNpcDesc0.Code = loNpc.Code
                loNpcDesc0.Name = loNpc.Name
                loNpcDescArray(liIndex) = loNpcDesc0
                liIndex += 1
            Next
            _Save(DatabaseFileNameNpc, loNpcArray)
            _Save(DatabaseFileNameNpcDesc, loNpcDescArray)
        End If
    End Sub
    ''' <summary>
    ''' Requires NPCs to be loaded. Writes names only, into the language pack folder.
    ''' </summary>
    Public Shared Sub NpcDescriptionSave()
        Dim loNpcDescArray(oNpcList.Count - 1) As NpcDesc
        Dim liIndex As Integer
        Dim loNpc As Npc
        For Each loNpc In oNpcList.Values
            Dim loNpcDesc0 As New NpcDesc
            loNpcDesc0.Code = loNpc.Code
            loNpcDesc0.Name = loNpc.Name
            loNpcDescArray(liIndex) = loNpcDesc0
            liIndex += 1
        Next
        _SaveFullPath(_Path(True) + DatabaseFileNameNpcDesc, loNpcDescArray)
    End Sub

    ''' <summary>
    ''' Code appears both on the NPC and inside each PlaceLocation. A non-Nothing loPlaceLocation
    ''' marks that the reader is inside a location, so Code, X and Y go there. Otherwise Code
    ''' identifies the NPC and adds it to the list. The PlaceLocation end tag clears the marker.
    ''' </summary>
    Private Shared Sub _LoadNpc()
        Dim loReader As New XmlTextReader(_XmlPath() + DatabaseFileNameNpc)
        Dim loNpc As Npc
        Dim loPlaceLocation As PlaceLocation
        Dim loSkills As StringCollection

        oNpcList = New SortedList(200)
        loReader.WhitespaceHandling = WhitespaceHandling.None
        While (loReader.Name <> "ArrayOfNpc" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
            Select Case loReader.NodeType
                Case XmlNodeType.Element
                    Select Case loReader.Name
                        Case "Npc"
                            loNpc = New Npc
                            loReader.Read()
                        Case "Class" : loNpc.[Class] = loReader.ReadElementString
                        Case "Code"
                            If loPlaceLocation Is Nothing Then
                                loNpc.Code = loReader.ReadElementString
                                oNpcList.Add(loNpc.Code, loNpc)
                            Else
                                loPlaceLocation.Code = loReader.ReadElementString
                            End If
                        Case "PlaceLocation"
                            loPlaceLocation = New PlaceLocation
                            loNpc.AddPlace(loPlaceLocation)
                            loReader.Read()
                        Case "X" : loPlaceLocation.X = CInt(loReader.ReadElementString)
                        Case "Y" : loPlaceLocation.Y = CInt(loReader.ReadElementString)
                        Case "Type" : loNpc.Type = CType([Enum].Parse(GetType(NpcType), loReader.ReadElementString), NpcType)
                        Case "Skills"
                            ' Points at the NPC's own collection, so each string element that
                            ' follows is added directly to that NPC's skills.
                            loSkills = loNpc.Skills
                            loReader.Read()
                        Case "string"
                            loSkills.Add(loReader.ReadElementString)
                        Case Else : loReader.Read()
                    End Select
                Case XmlNodeType.EndElement
                    Select Case loReader.Name
                        Case "PlaceLocation" : loPlaceLocation = Nothing
                        Case Else
                    End Select
                    ' End tags are always stepped over after the marker check, so the loop keeps
                    ' moving.
                    loReader.Read()
                Case Else : loReader.Read()
            End Select
        End While
        loReader.Close()
    End Sub
    ''' <summary>
    ''' A Code element selects an NPC; an unknown code gives Nothing, and the Name after it is
    ''' skipped. A missing file is skipped without logging.
    ''' </summary>
    Private Shared Sub _LoadNpcDescription(ByVal vbLanguagePack As Boolean)
        Dim loReader As XmlTextReader
        Dim lsPath As String = _Path(vbLanguagePack) + DatabaseFileNameNpcDesc
        Dim loNpc As Npc
        If Not File.Exists(lsPath) Then Exit Sub
        loReader = New XmlTextReader(lsPath)
        loReader.WhitespaceHandling = WhitespaceHandling.None
        While (loReader.Name <> "ArrayOfNpcDesc" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
            Select Case loReader.NodeType
                Case XmlNodeType.Element
                    Select Case loReader.Name
                        Case "Code" : loNpc = Npc(loReader.ReadElementString)
                        Case "Name" : If Not loNpc Is Nothing Then loNpc.Name = loReader.ReadElementString() Else loReader.Read()
                        Case Else : loReader.Read()
                    End Select
                Case Else : loReader.Read()
            End Select
        End While
        loReader.Close()
    End Sub

#End Region

#Region "Equipment"
    ''' <summary>
    ''' Throws until _ReadEquipmentType has run, which LoadDescription does. That method creates the
    ''' list even when no description file exists.
    ''' </summary>
    Public Shared ReadOnly Property EquipmentTypeInfoListing() As SortedList
        Get
            If oEquipmentTypeInfos Is Nothing Then
                Throw New Exception()
            End If
            Return oEquipmentTypeInfos
        End Get
    End Property
    Public Shared ReadOnly Property EquipmentTypeInfo(ByVal viEquipmentType As EquipmentType) As EquipmentTypeInfo
        Get

            ' Returns Nothing for an equipment type the description files did not list.
            Return DirectCast(EquipmentTypeInfoListing(viEquipmentType), EquipmentTypeInfo)
        End Get
    End Property

    ''' <summary>
    ''' Like EquipmentTypeInfoListing, available only after _ReadEquipmentType has run.
    ''' </summary>
    Public Shared ReadOnly Property ModifierTypeInfoListing() As SortedList
        Get
            If oModifierTypeInfos Is Nothing Then
                Throw New Exception()
            End If
            Return oModifierTypeInfos
        End Get
    End Property

    Public Shared ReadOnly Property ModifierTypeInfo(ByVal viModifierType As ModifierType) As ModifierTypeInfo
        Get
            Return DirectCast(ModifierTypeInfoListing(viModifierType), ModifierTypeInfo)
        End Get
    End Property
    ''' <summary>
    ''' Available only after _ReadEquipmentType has run.
    ''' </summary>
    Public Shared ReadOnly Property DamageTypeInfoListing() As SortedList
        Get
            If oDamageTypeInfos Is Nothing Then
                Throw New Exception()
            End If
            Return oDamageTypeInfos
        End Get
    End Property
    ''' <summary>
    ''' A damage type with no entry gets one on demand. Its name comes from Common.SpaceString
    ''' applied to the enum name, and it is cached in the list, so later saves of the descriptions
    ''' include it.
    ''' </summary>
    Public Shared ReadOnly Property DamageTypeInfo(ByVal viDamageType As DamageType) As DamageTypeInfo
        Get
            Dim loDamageTypeInfo As DamageTypeInfo
            loDamageTypeInfo = DirectCast(DamageTypeInfoListing(viDamageType), DamageTypeInfo)
            If loDamageTypeInfo Is Nothing Then
                loDamageTypeInfo = New DamageTypeInfo(viDamageType)
                loDamageTypeInfo.Name = Common.SpaceString(viDamageType.ToString)
                oDamageTypeInfos.Add(viDamageType, loDamageTypeInfo)
            End If
            Return loDamageTypeInfo
        End Get
    End Property

    ''' <summary>
    ''' Read from the xml folder on first access. A missing file gives an empty list, not Nothing.
    ''' </summary>
    Public Shared ReadOnly Property EquipmentsListing() As ArrayList
        Get
            If oEquipments Is Nothing Then
                oEquipments = _ReadEquipment(_XmlPath() + DatabaseFileNameEquipments)
            End If
            Return oEquipments
        End Get
    End Property

    ''' <summary>
    ''' Read on first access from Equipments.xml in the Templates folder, so these items are kept
    ''' apart from the shared list in the xml folder.
    ''' </summary>
    Public Shared ReadOnly Property EquipmentsCustomListing() As ArrayList
        Get
            If oEquipmentsCustom Is Nothing Then
                oEquipmentsCustom = _ReadEquipment(_Folder + "\" + DatabaseFileNameEquipments)
            End If
            Return oEquipmentsCustom
        End Get
    End Property

    ''' <summary>
    ''' Clears only the Templates-folder cache, so the next EquipmentsCustomListing call reads from
    ''' disk again. The xml folder list stays cached.
    ''' </summary>
    Public Shared Sub ReloadEquipment()
        oEquipmentsCustom = Nothing
    End Sub

    ''' <summary>
    ''' Writes to the same Templates-folder path that EquipmentsCustomListing reads.
    ''' </summary>
    Public Shared Sub EquipmentsCustomListingSave()
        _SaveEquipment(oEquipmentsCustom, _Folder + "\" + DatabaseFileNameEquipments)
    End Sub
    ''' <summary>
    ''' Writes the xml-folder list back to the file EquipmentsListing reads.
    ''' </summary>
    Public Shared Sub EquipmentsListingSave()
        _SaveEquipment(oEquipments, _XmlPath() + DatabaseFileNameEquipments)
    End Sub
    ''' <summary>
    ''' Does nothing for a Nothing list. Each item is wrapped in an Equipment element with its
    ''' content from Equipment.Write, which is the layout _ReadEquipment looks for.
    ''' </summary>
    Private Shared Sub _SaveEquipment(ByVal voEquipment As ArrayList, ByVal vsFileName As String)
        Dim loWriterEquipments As XmlTextWriter
        If Not voEquipment Is Nothing Then
            loWriterEquipments = New XmlTextWriter(vsFileName, System.Text.Encoding.UTF8)
            loWriterEquipments.Formatting = Formatting.Indented
            Try
                loWriterEquipments.WriteStartDocument(True)
                loWriterEquipments.WriteStartElement("Equipments")
                loWriterEquipments.WriteAttributeString("xmlns", "http://www.lorbenor.com/ns/GW")
                loWriterEquipments.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
                Dim loEquipment As Equipment
                For Each loEquipment In voEquipment
                    loWriterEquipments.WriteStartElement("Equipment")
                    loEquipment.Write(loWriterEquipments)
                    loWriterEquipments.WriteEndElement()
                Next
                loWriterEquipments.WriteEndElement()
            Finally
                loWriterEquipments.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Filled separately by the two listing properties; Nothing means not yet read.
    ''' </summary>
    Private Shared oEquipments, oEquipmentsCustom As ArrayList
    ''' <summary>
    ''' Reads each Equipment element through Equipment.Read and keeps items with a non-empty Code.
    ''' Errors are logged, and the items read before the failure are returned.
    ''' </summary>
    Private Shared Function _ReadEquipment(ByVal vsFileName As String) As ArrayList
        Dim loEquipment As Equipment
        Dim loEquipments As New ArrayList
        If File.Exists(vsFileName) Then
            Dim loReaderEquipments As New XmlTextReader(vsFileName)
            loReaderEquipments.WhitespaceHandling = WhitespaceHandling.None
            Try
                While (loReaderEquipments.Name <> "Equipments" OrElse loReaderEquipments.NodeType <> XmlNodeType.EndElement) AndAlso loReaderEquipments.ReadState <> ReadState.EndOfFile
                    If loReaderEquipments.Name = "Equipment" AndAlso loReaderEquipments.NodeType = XmlNodeType.Element Then
                        loEquipment = New Equipment
                        ' Moves inside the Equipment element before Equipment.Read takes over the
                        ' reader. It is given the element name Equipment.
                        loReaderEquipments.Read()
                        loEquipment.Read(loReaderEquipments, "Equipment")
                        If loEquipment.Code <> String.Empty Then
                            loEquipments.Add(loEquipment)
                        End If
                    Else
                        loReaderEquipments.Read()
                    End If
                End While
            Catch ex As Exception
                LogFile.Log("Database load", ex)

            Finally
                loReaderEquipments.Close()
            End Try
        End If
        Return loEquipments
    End Function


    ''' <summary>
    ''' Creates the three type lists when missing, then fills them from the description file. Within
    ''' each block, Type sets the key and stores the object. Name may come before or after Type,
    ''' since the stored object is the same one. Setting Item replaces any existing entry, so the
    ''' language pack pass installs new objects. Objects from the base pass are then no longer in
    ''' the lists.
    ''' </summary>
    Private Shared Sub _ReadEquipmentType(ByVal vbLanguagePack As Boolean)
        Dim lsPath As String = _Path(vbLanguagePack) + DatabaseFileNameEquipmentDesc
        If oEquipmentTypeInfos Is Nothing Then oEquipmentTypeInfos = New SortedList
        If oModifierTypeInfos Is Nothing Then oModifierTypeInfos = New SortedList
        If oDamageTypeInfos Is Nothing Then oDamageTypeInfos = New SortedList
        Dim loReader As XmlTextReader
        loReader = New XmlTextReader(lsPath)
        ' A missing file leaves the lists as they are, possibly empty, so the listing properties
        ' stop throwing either way.
        If Not File.Exists(lsPath) Then Exit Sub
        loReader.WhitespaceHandling = WhitespaceHandling.None
        ' Scans the whole file. The group elements around the blocks are stepped over, so their
        ' order does not matter.
        While (loReader.ReadState <> ReadState.EndOfFile)
            If loReader.Name = "ModifierTypeInfo" AndAlso loReader.NodeType = XmlNodeType.Element Then
                Dim loModifierTypeInfo As New ModifierTypeInfo
                ' Ends on the matching end tag. The outer loop then sees that end tag, which falls
                ' to its Else branch and is read past.
                While (loReader.Name <> "ModifierTypeInfo" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                    If loReader.Name = "Type" AndAlso loReader.NodeType = XmlNodeType.Element Then
                        loModifierTypeInfo.Type = CType([Enum].Parse(GetType(ModifierType), loReader.ReadElementString()), ModifierType)
                        oModifierTypeInfos.Item(loModifierTypeInfo.Type) = loModifierTypeInfo
                    ElseIf loReader.Name = "Name" AndAlso loReader.NodeType = XmlNodeType.Element Then
                        loModifierTypeInfo.Name = loReader.ReadElementString()
                    Else
                        loReader.Read()
                    End If
                End While

            ElseIf loReader.Name = "EquipmentTypeInfo" AndAlso loReader.NodeType = XmlNodeType.Element Then
                Dim loEquipmentTypeInfo As New EquipmentTypeInfo
                While (loReader.Name <> "EquipmentTypeInfo" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                    If loReader.Name = "Type" AndAlso loReader.NodeType = XmlNodeType.Element Then
                        loEquipmentTypeInfo.Type = CType([Enum].Parse(GetType(EquipmentType), loReader.ReadElementString()), EquipmentType)
                        oEquipmentTypeInfos.Item(loEquipmentTypeInfo.Type) = loEquipmentTypeInfo
                    ElseIf loReader.Name = "Name" AndAlso loReader.NodeType = XmlNodeType.Element Then
                        loEquipmentTypeInfo.Name = loReader.ReadElementString()
                    Else
                        loReader.Read()
                    End If
                End While

            ElseIf loReader.Name = "DamageTypeInfo" AndAlso loReader.NodeType = XmlNodeType.Element Then
                Dim loDamageTypeInfo As New DamageTypeInfo
                While (loReader.Name <> "DamageTypeInfo" OrElse loReader.NodeType <> XmlNodeType.EndElement) AndAlso loReader.ReadState <> ReadState.EndOfFile
                    If loReader.Name = "Type" AndAlso loReader.NodeType = XmlNodeType.Element Then
                        loDamageTypeInfo.Type = CType([Enum].Parse(GetType(DamageType), loReader.ReadElementString()), DamageType)
                        oDamageTypeInfos.Item(loDamageTypeInfo.Type) = loDamageTypeInfo
                    ElseIf loReader.Name = "Name" AndAlso loReader.NodeType = XmlNodeType.Element Then
                        loDamageTypeInfo.Name = loReader.ReadElementString()
                    Else
                        loReader.Read()
                    End If
                End While
            Else
                loReader.Read()
            End If
        End While
        loReader.Close()
    End Sub
    ''' <summary>
    ''' The three lists are created together in _ReadEquipmentType, so they are either all Nothing
    ''' or all present.
    ''' </summary>
    Private Shared oEquipmentTypeInfos As SortedList
    Private Shared oModifierTypeInfos As SortedList
    Private Shared oDamageTypeInfos As SortedList

    ''' <summary>
    ''' Writes all three groups to the base or language pack folder. Only the equipment list is
    ''' checked for Nothing, which matches because the three lists are created together. The root
    ''' and group element names are not read back; _ReadEquipmentType only looks for the individual
    ''' *TypeInfo blocks.
    ''' </summary>
    Public Shared Sub EquipmentTypeInfoListingSave(ByVal vbLanguagePack As Boolean)
        If Not oEquipmentTypeInfos Is Nothing Then
            Dim loWriter As New XmlTextWriter(_Path(vbLanguagePack) + DatabaseFileNameEquipmentDesc, System.Text.Encoding.UTF8)
            loWriter.Formatting = Formatting.Indented
            loWriter.WriteStartElement("Equipment")

            Dim loModifierTypeInfo As ModifierTypeInfo
            loWriter.WriteStartElement("ModifierTypeInfos")
            For Each loModifierTypeInfo In oModifierTypeInfos.Values
                loWriter.WriteStartElement("ModifierTypeInfo")
                loWriter.WriteElementString("Type", loModifierTypeInfo.Type.ToString)
                loWriter.WriteElementString("Name", loModifierTypeInfo.Name)
                loWriter.WriteEndElement()
            Next
            loWriter.WriteEndElement()

            Dim loEquipmentTypeInfo As EquipmentTypeInfo
            loWriter.WriteStartElement("EquipmentTypeInfos")
            For Each loEquipmentTypeInfo In oEquipmentTypeInfos.Values
                loWriter.WriteStartElement("EquipmentTypeInfo")
                loWriter.WriteElementString("Type", loEquipmentTypeInfo.Type.ToString)
                loWriter.WriteElementString("Name", loEquipmentTypeInfo.Name)
                loWriter.WriteEndElement()
            Next
            loWriter.WriteEndElement()

            Dim loDamageTypeInfo As DamageTypeInfo
            loWriter.WriteStartElement("DamageTypeInfos")
            For Each loDamageTypeInfo In oDamageTypeInfos.Values
                loWriter.WriteStartElement("DamageTypeInfo")
                loWriter.WriteElementString("Type", loDamageTypeInfo.Type.ToString)
                loWriter.WriteElementString("Name", loDamageTypeInfo.Name)
                loWriter.WriteEndElement()
            Next
            loWriter.WriteEndElement()

            loWriter.WriteEndElement()
            loWriter.Close()
        End If
    End Sub
#End Region

#Region "CharacterState"
    ''' <summary>
    ''' Loads on first access. Keys are CharacterStateType values.
    ''' </summary>
    Public Shared ReadOnly Property ConditionListing() As SortedList
        Get
            If oConditionList Is Nothing Then
                _LoadCondition()
            End If
            Return oConditionList
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing for a state that is not in the file.
    ''' </summary>
    Public Shared ReadOnly Property CharacterState(ByVal viConditionType As CharacterStateType) As CharacterState
        Get
            Return DirectCast(ConditionListing(viConditionType), CharacterState)
        End Get
    End Property

    ''' <summary>
    ''' CharacterState starts a new object, and the object enters the list when its Type is read. A
    ''' string element goes to the state's Skills while loSkills is set; otherwise it goes to the
    ''' TextMatch buffer. The closing Skills tag clears loSkills, and the closing TextMatch tag
    ''' stores the buffer as a String array.
    ''' </summary>
    Private Shared Sub _LoadCondition()
        Dim loCondition As CharacterState
        Dim loSkills As StringCollection
        Dim loTextMatchArray As ArrayList
        Dim loReader As New XmlTextReader(_XmlPath() + DatabaseFileNameCharacterState)
        oConditionList = New SortedList(40)
        While loReader.Read AndAlso loReader.ReadState <> ReadState.EndOfFile
            Select Case loReader.NodeType
                Case XmlNodeType.Element
                    Select Case loReader.Name
                        Case "CharacterState"
                            loCondition = New CharacterState

                        Case "IsCondition"
                            loCondition.IsCondition = CBool(loReader.ReadElementString)
                        Case "Skills"
                            ' An empty <Skills/> element has no end tag to clear loSkills. Leaving
                            ' it Nothing here keeps later strings from going into Skills.
                            If Not loReader.IsEmptyElement Then loSkills = loCondition.Skills
                        Case "TextMatch"
                            ' Checks that the Skills list has been closed before TextMatch begins,
                            ' so its strings go to the TextMatch buffer.
                            Debug.Assert(loSkills Is Nothing)
                            loTextMatchArray = New ArrayList
                        Case "string"
                            If Not loSkills Is Nothing Then
                                loSkills.Add(loReader.ReadElementString)
                            Else
                                loTextMatchArray.Add(loReader.ReadElementString())
                            End If
                        Case "Type"
                            loCondition.Type = CType([Enum].Parse(GetType(CharacterStateType), loReader.ReadElementString), CharacterStateType)
                            oConditionList.Add(loCondition.Type, loCondition)
                    End Select
                Case XmlNodeType.EndElement
                    Select Case loReader.Name
                        Case "Skills" : loSkills = Nothing
                        Case "TextMatch" : loCondition.TextMatch = CType(loTextMatchArray.ToArray(GetType(String)), String())
                    End Select
            End Select

        End While
        loReader.Close()
    End Sub

    ''' <summary>
    ''' Stays Nothing until ConditionListing is first read.
    ''' </summary>
    Private Shared oConditionList As SortedList

    ''' <summary>
    ''' A Type element selects a state through CharacterState, and the Name and Description after it
    ''' apply to that state. A missing file is skipped.
    ''' </summary>
    Private Shared Sub _LoadConditionDescription(ByVal vbLanguagePack As Boolean)
        Dim loCharacterState As CharacterState
        Dim loReader As XmlTextReader
        Dim lsPath As String = _Path(vbLanguagePack) + DatabaseFileNameCharacterStateDesc
        If File.Exists(lsPath) Then
            loReader = New XmlTextReader(lsPath)
            loReader.WhitespaceHandling = WhitespaceHandling.None
            ' Ends only at end of file. Every branch advances the reader, so the loop cannot
            ' stall.
            While (loReader.ReadState <> ReadState.EndOfFile)
                Select Case loReader.NodeType
                    Case XmlNodeType.Element
                        Select Case loReader.Name
                            Case "Type" : loCharacterState = CharacterState(CType([Enum].Parse(GetType(CharacterStateType), loReader.ReadElementString), CharacterStateType))
                            Case "Name" : loCharacterState.Name = loReader.ReadElementString
                            Case TAG_DESCRIPTION : loCharacterState.Description = loReader.ReadElementString
                            Case Else : loReader.Read()
                        End Select
                    Case Else : loReader.Read()
                End Select
            End While
            loReader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves nothing when states were never loaded. Data and descriptions are written in key order,
    ''' so entry n of each file describes the same state.
    ''' </summary>
    Public Shared Sub ConditionListingSave()
        If Not oConditionList Is Nothing Then
            Dim loConditionArray(oConditionList.Count - 1) As CharacterState
            oConditionList.Values.CopyTo(loConditionArray, 0)
            _Save(DatabaseFileNameCharacterState, loConditionArray)

            Dim loConditionDescArray(oConditionList.Count - 1) As CharacterStateDesc
            Dim liIndex As Integer
            Dim loCondition As CharacterState
            For Each loCondition In oConditionList.Values
                Dim loConditionDesc0 As New CharacterStateDesc
                loConditionDesc0.Type = loCondition.Type
                loConditionDesc0.Name = loCondition.Name
                loConditionDesc0.Description = loCondition.Description
                loConditionDescArray(liIndex) = loConditionDesc0
                liIndex += 1
            Next
            ' The description goes to the xml folder with the data file, where the loader reads
            ' the base text.
            _Save(DatabaseFileNameCharacterStateDesc, loConditionDescArray)
        End If
    End Sub
#End Region

#Region "Quest"

    ''' <summary>
    ''' Two quests are built in code on first access, keyed by code in a Hashtable; no file is read.
    ''' </summary>
    Public Shared ReadOnly Property QuestListing() As Hashtable

        Get
            If oQuestList Is Nothing Then
                oQuestList = New Hashtable
                Dim loQuest(1) As Quest
                loQuest(0) = New Quest
                loQuest(0).Code = "ForgottenOne"
                loQuest(0).Name = "Forgotten One"
                oQuestList.Add(loQuest(0).Code, loQuest(0))
                loQuest(1) = New Quest
                loQuest(1).Code = "SecondaryJobChange"
                loQuest(1).Name = "Secondary Job Change"
                oQuestList.Add(loQuest(1).Code, loQuest(1))
            End If
            Return oQuestList
        End Get
    End Property
    Private Shared oQuestList As Hashtable

    Private Shared oQuestSorted() As Quest

    ''' <summary>
    ''' Built once from QuestListing and ordered by QuestComparer, since a Hashtable has no stable
    ''' order.
    ''' </summary>
    Public Shared ReadOnly Property QuestSorted() As Quest()
        Get
            If oQuestSorted Is Nothing Then
                Dim laList As ArrayList
                Dim loQuest As Quest

                laList = New ArrayList
                For Each loQuest In QuestListing.Values
                    laList.Add(loQuest)
                Next
                laList.Sort(New QuestComparer)
                oQuestSorted = DirectCast(laList.ToArray(GetType(Quest)), Quest())
            End If
            Return oQuestSorted
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing for an unknown code.
    ''' </summary>
    Public Shared ReadOnly Property Quest(ByVal vsCode As String) As Quest
        Get
            Return DirectCast(QuestListing(vsCode), Quest)
        End Get
    End Property
#End Region

#Region "Material"

    ''' <summary>
    ''' Twenty material names built in code on first access and keyed by their cleaned code.
    ''' </summary>
    Public Shared ReadOnly Property MaterialListing() As SortedList

        Get
            If oMaterials Is Nothing Then
                oMaterials = New SortedList
                _AddMaterial("Rolls of Parchment")
                _AddMaterial("Bolt of Cloth")
                _AddMaterial("Tanned Hide Square")
                _AddMaterial("Steel Ingot")
                _AddMaterial("Bolts of Linen")
                _AddMaterial("Feathers")
                _AddMaterial("Bolts of Damask")
                _AddMaterial("Deldrimor Steel Ingots")
                _AddMaterial("Iron Ingots")
                _AddMaterial("Scales")
                _AddMaterial("Fur Square")
                _AddMaterial("Granite Slabs")
                _AddMaterial("Leather Squares")
                _AddMaterial("Pile of Glittering Dust")
                _AddMaterial("Shells")
                _AddMaterial("Bolts of Silk")
                _AddMaterial("Elonian Leather Squares")
                _AddMaterial("Bones")
                _AddMaterial("Rolls of Vellum")
                _AddMaterial("Wood Planks")
            End If
            Return oMaterials
        End Get
    End Property
    ''' <summary>
    ''' The code is Common.CleanName of the display name. Two names that clean to the same code
    ''' would make Add throw.
    ''' </summary>
    Private Shared Sub _AddMaterial(ByVal vsName As String)
        Dim loMaterial As New Material
        loMaterial.Code = Common.CleanName(vsName)
        loMaterial.Name = vsName
        oMaterials.Add(loMaterial.Code, loMaterial)
    End Sub
    ''' <summary>
    ''' Returns Nothing for an unknown code.
    ''' </summary>
    Public Shared ReadOnly Property Material(ByVal vsCode As String) As Material
        Get
            Return DirectCast(MaterialListing(vsCode), Material)
        End Get
    End Property
    Private Shared oMaterials As SortedList

#End Region

#Region "Equipment"

#Region "Rune"
    Private Shared oRunes As SortedList
    ''' <summary>
    ''' PriraFen.Rune is written out in full because the name Rune alone refers to this class's own
    ''' Rune function. The loaded list is cached after the first call.
    ''' </summary>
    Public Shared Function RuneListing() As SortedList
        If oRunes Is Nothing Then oRunes = PriraFen.Rune.LoadRun()
        Return oRunes
    End Function
    ''' <summary>
    ''' Builds a new array on every call, holding the runes whose IsValidForClass accepts the given
    ''' class, in key order.
    ''' </summary>
    Public Shared Function Runes(ByVal viPlayerClass As PlayerClassType) As Equipment()
        Dim laRune As New ArrayList
        Dim loRune As Equipment
        For Each loRune In RuneListing().Values
            If loRune.IsValidForClass(viPlayerClass) Then laRune.Add(loRune)
        Next
        Return DirectCast(laRune.ToArray(GetType(Equipment)), Equipment())
    End Function

    ''' <summary>
    ''' Returns Nothing for an unknown code.
    ''' </summary>
    Public Shared Function Rune(ByVal vsCode As String) As Equipment
        Return DirectCast(RuneListing()(vsCode), Equipment)
    End Function
#End Region
    Private Shared oUpgrades1 As SortedList
    Private Shared oUpgrades2 As SortedList
    ''' <summary>
    ''' Cached after the first call to Upgrade1.LoadRun.
    ''' </summary>
    Public Shared Function UpgradeListing() As SortedList
        If oUpgrades1 Is Nothing Then oUpgrades1 = Upgrade1.LoadRun

        Return oUpgrades1

    End Function

    ''' <summary>
    ''' Builds a new array on each call, holding the upgrades whose IsValidForWeapon accepts the
    ''' weapon type.
    ''' </summary>
    Public Shared Function Upgrades(ByVal viWeaponType As WeaponType) As Equipment()
        Dim laUpgrade1 As New ArrayList
        Dim loUpgrade1 As Equipment
        For Each loUpgrade1 In UpgradeListing().Values
            If loUpgrade1.IsValidForWeapon(viWeaponType) Then laUpgrade1.Add(loUpgrade1)
        Next
        Return DirectCast(laUpgrade1.ToArray(GetType(Equipment)), Equipment())
    End Function

    Public Shared Function Upgrade(ByVal vsCode As String) As Equipment
        Return DirectCast(Database.UpgradeListing()(vsCode), Equipment)
    End Function
#End Region

#Region "Rarety"
    Private Shared _oRareties() As Rarety
    ''' <summary>
    ''' Creates one Rarety per RaretyType value, in the order Enum.GetValues returns them, and
    ''' caches the array.
    ''' </summary>
    Public Shared Function RaretyListing() As Rarety()
        If _oRareties Is Nothing Then
            Dim laList As New ArrayList
            Dim liRaretyType As RaretyType
            Dim loRarety As Rarety

            For Each liRaretyType In System.Enum.GetValues(GetType(RaretyType))

                loRarety = New Rarety
                loRarety.Type = liRaretyType
                laList.Add(loRarety)
            Next
            _oRareties = DirectCast(laList.ToArray(GetType(Rarety)), Rarety())
        End If
        Return _oRareties
    End Function
#End Region

#Region "Language Pack"
    ''' <summary>
    ''' List all language pack present on the disk
    ''' </summary>
    Public Shared Function LanguagePackListing() As String()
        ' Lists the subfolders of Lang and maps each to the Code in its main.xml, or to an empty
        ' string when there is none. The result gets an extra empty entry at index 0 to stand for
        ' no language. Two folders give three entries. With no folders the function returns
        ' Nothing.
        Dim lsPath As String = Application.StartupPath + "\Lang"
        Dim laPack() As String
        If Not Directory.Exists(lsPath) Then Directory.CreateDirectory(lsPath)
        laPack = Directory.GetDirectories(lsPath)
        For liIndex As Integer = 0 To laPack.Length - 1
            laPack(liIndex) = GetLanguagePackName(laPack(liIndex))
        Next
        If laPack.Length > 0 Then
            ' Declaring the upper bound as laPack.Length gives one more slot than there are packs.
            Dim laWithEmpty(laPack.Length) As String
            laWithEmpty(0) = String.Empty
            Dim liIndex As Integer = 1
            Dim lsPackPath As String
            For Each lsPackPath In laPack
                laWithEmpty(liIndex) = laPack(liIndex - 1)
                liIndex += 1
            Next
            Return laWithEmpty
        End If
        Return Nothing
    End Function
    Private Shared Function GetLanguagePackName(ByVal vsFolderPath As String) As String
        ' Loads main.xml with vbAddToDic False, so only the pack's Code is used here.
        If File.Exists(vsFolderPath + "\main.xml") Then
            Return LanguagePackLoad(vsFolderPath + "\", False).Code
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Chooses the base xml folder or the current language pack folder. Both end in a separator, as
    ''' the overload below needs.
    ''' </summary>
    Public Shared Function LanguagePackLoad(ByVal vbLanguagePack As Boolean) As LanguagePack
        Return LanguagePackLoad(_Path(vbLanguagePack), True)
    End Function
    ''' <summary>
    ''' The path must end with a separator, because main.xml is appended directly. vbAddToDic is
    ''' passed through to LanguagePack.Read unchanged.
    ''' </summary>
    Public Shared Function LanguagePackLoad(ByVal vsLanguagePackPath As String, ByVal vbAddToDic As Boolean) As LanguagePack
        Dim loXmlReader As New XmlTextReader(vsLanguagePackPath + "main.xml")
        Dim loLanguagePack As New LanguagePack
        loLanguagePack.Read(loXmlReader, vbAddToDic)
        loXmlReader.Close()
        Return loLanguagePack
    End Function
    ''' <summary>
    ''' Save langage pack strings and label on disk
    ''' </summary>
    Public Shared Sub LanguagePackSave(ByVal vbLanguagePack As Boolean, ByVal voLanguagePack As LanguagePack)
        ' Overwrites main.xml in the chosen folder with what LanguagePack.Write produces.
        Dim loXmlWriter As New XmlTextWriter(_Path(vbLanguagePack) + "main.xml", System.Text.Encoding.UTF8)
        loXmlWriter.Formatting = Formatting.Indented
        voLanguagePack.Write(loXmlWriter)
        loXmlWriter.Close()
    End Sub
#End Region

#Region "xml save"
    ''' <summary>
    ''' XmlSerializer is built for the array's runtime type, which is why the readers look for roots
    ''' such as ArrayOfSkillDesc. Any serialization error is replaced by a general exception naming
    ''' the path, and the original error is not kept. The Finally closes the file.
    ''' </summary>
    Private Shared Sub _SaveFullPath(ByVal vsFullPath As String, ByVal voData As Array)
        Dim loSerializer As New XmlSerializer(voData.GetType())
        Dim loStreamWriter As New StreamWriter(vsFullPath)
        Try
            loSerializer.Serialize(loStreamWriter, voData)
        Catch ex As Exception
            Throw New Exception(String.Format("Seems that the file {0} cannot be saved. Make sure you have the lastest version of the the program. http://lorbenor.com", vsFullPath))
        Finally
            loStreamWriter.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same as _SaveFullPath, but the file name is placed under the base xml folder. The error
    ''' message names only the file name.
    ''' </summary>
    Private Shared Sub _Save(ByVal vsFileName As String, ByVal voData As Array)
        Dim loSerializer As New XmlSerializer(voData.GetType())
        Dim loStreamWriter As New StreamWriter(_XmlPath() + vsFileName)
        Try
            loSerializer.Serialize(loStreamWriter, voData)
        Catch ex As Exception
            Throw New Exception(String.Format("Seems that the file {0} cannot be saved. Make sure you have the lastest version of the the program. http://lorbenor.com", vsFileName))
        Finally
            loStreamWriter.Close()
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Orders FileInfo objects for the Last* lists by last access time.
    ''' </summary>
    Public Class FileTimeAccessComparer
        Implements IComparer

        ''' <summary>
        ''' Both arguments must be FileInfo; anything else fails the DirectCast.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Negated so newer access times sort first.
            Return -(DirectCast(x, System.IO.FileInfo).LastAccessTime.CompareTo((DirectCast(y, System.IO.FileInfo).LastAccessTime)))

        End Function

    End Class
End Class
