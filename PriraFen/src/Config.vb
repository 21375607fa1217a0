''' <summary>
''' Holds the user's settings as plain read/write properties.
''' </summary>
Public Class Config
    ''' <summary>
    ''' Does nothing, so every default comes from the field initializers below: a new Config starts
    ''' with template and team reloading on, large icons, plain-text export and update checks off.
    ''' </summary>
    Public Sub New()
    End Sub

    Private _bLoadLastTemplate As Boolean = True
    Private _bLoadLastTeam As Boolean = True
    ''' <summary>
    ''' Large is the last member of the nested GridIconSize enum, so it has the value 2 under the
    ''' default numbering from 0.
    ''' </summary>
    Private _iGridIconSize As GridIconSize = GridIconSize.Large
    Private _iExportStyle As ConfigExportStyle = ConfigExportStyle.PlainText
    ''' <summary>
    ''' Of the three export include flags, only the skill description starts on; notes and equipment
    ''' start off.
    ''' </summary>
    Private _bIncludeSkillDescription As Boolean = True
    Private _bIncludeNotes As Boolean = False
    Private _bIncludeEquipment As Boolean = False
    ''' <summary>
    ''' With Never as the default, the future LastUpdate set below is only a starting value, and
    ''' nothing in this class compares the two.
    ''' </summary>
    Private _iCheckForUpdate As UpdateType = UpdateType.Never
    Private _iMode As AppMode = AppMode.Account
    ''' <summary>
    ''' A new Config starts with LastUpdate two minutes after the moment it was created, so the
    ''' value lies in the future until it is replaced.
    ''' </summary>
    Private _dtLastUpdate As Date = Date.Now.AddMinutes(2)
    ''' <summary>
    ''' Both report fields start as empty strings rather than Nothing, though their setters accept
    ''' Nothing.
    ''' </summary>
    Private _sReportEmail As String = String.Empty
    Private _sReportName As String = String.Empty
    ''' <summary>
    ''' Of these two export options, linking skill names starts on and the second toolbar starts
    ''' off.
    ''' </summary>
    Private _bExport2ndToolbar As Boolean = False
    Private _bExportLinkSkillName As Boolean = True
    Private _bDisplayInfoMouseOver As Boolean = False
    ''' <summary>
    ''' Names on the map start shown, while the other display and map flags start off.
    ''' </summary>
    Private _bDisplayNameOnMap As Boolean = True
    Private _bSkillAllClass As Boolean = False
    Private _bMapKeepLoaded As Boolean = False
    Private _bSaveTemplateInGuildWars As Boolean = False
    ''' <summary>
    ''' Starts as Nothing. Setting "English" stores an empty string instead, so both Nothing and ""
    ''' can appear here.
    ''' </summary>
    Private _sLanguage As String = Nothing
    Private _bIsMaximised As Boolean = False
    ''' <summary>
    ''' The window position and size fields have no initializer, so they read 0 until set, and no
    ''' setter checks their range or sign.
    ''' </summary>
    Private _iStartPositionX As Integer
    Private _iStartPositionY As Integer
    Private _iStartSizeX As Integer
    Private _iStartSizeY As Integer

    ''' <summary>
    ''' Stores any Date unchanged, and the class never updates it on its own.
    ''' </summary>
    Public Property LastUpdate() As Date
        Get
            Return _dtLastUpdate
        End Get
        Set(ByVal value As Date)
            _dtLastUpdate = value
        End Set
    End Property
    Public Property CheckForUpdate() As UpdateType
        Get
            Return _iCheckForUpdate
        End Get
        Set(ByVal value As UpdateType)
            _iCheckForUpdate = value
        End Set
    End Property
    ''' <summary>
    ''' Template and team reloading are separate flags, both on by default.
    ''' </summary>
    Public Property LoadLastTemplate() As Boolean
        Get
            Return _bLoadLastTemplate
        End Get
        Set(ByVal value As Boolean)
            _bLoadLastTemplate = value
        End Set
    End Property
    Public Property LoadLastTeam() As Boolean
        Get
            Return _bLoadLastTeam
        End Get
        Set(ByVal value As Boolean)
            _bLoadLastTeam = value
        End Set
    End Property
    Public Property IconSize() As GridIconSize
        Get
            Return _iGridIconSize
        End Get
        Set(ByVal value As GridIconSize)
            _iGridIconSize = value
        End Set
    End Property
    ''' <summary>
    ''' Nested in Config, so code outside refers to it as Config.GridIconSize, and its members
    ''' number 0, 1 and 2 in the order listed.
    ''' </summary>
    Public Enum GridIconSize
        Small
        Medium
        Large
    End Enum
    ''' <summary>
    ''' Mode starts as Account, and the setter stores any AppMode value, including a converted
    ''' number that names no member, since enum assignment is not range checked.
    ''' </summary>
    Public Property Mode() As AppMode
        Get
            Return _iMode
        End Get
        Set(ByVal value As AppMode)
            _iMode = value
        End Set
    End Property
    Public Property ExportStyle() As ConfigExportStyle
        Get
            Return _iExportStyle
        End Get
        Set(ByVal value As ConfigExportStyle)
            _iExportStyle = value
        End Set
    End Property

    Public Property IncludeSkillDescription() As Boolean
        Get
            Return _bIncludeSkillDescription
        End Get
        Set(ByVal value As Boolean)
            _bIncludeSkillDescription = value
        End Set
    End Property
    Public Property IncludeNotes() As Boolean
        Get
            Return _bIncludeNotes
        End Get
        Set(ByVal value As Boolean)
            _bIncludeNotes = value
        End Set
    End Property
    Public Property IncludeEquipment() As Boolean
        Get
            Return _bIncludeEquipment
        End Get
        Set(ByVal value As Boolean)
            _bIncludeEquipment = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores Nothing as given, so after such a set the property no longer returns the
    ''' empty string it started with.
    ''' </summary>
    Public Property ReportEmail() As String
        Get
            Return _sReportEmail
        End Get
        Set(ByVal value As String)
            _sReportEmail = value
        End Set
    End Property
    Public Property ReportName() As String
        Get
            Return _sReportName
        End Get
        Set(ByVal value As String)
            _sReportName = value
        End Set
    End Property
    Public Property Export2ndToolbar() As Boolean
        Get
            Return _bExport2ndToolbar
        End Get
        Set(ByVal value As Boolean)
            _bExport2ndToolbar = value
        End Set
    End Property
    Public Property ExportLinkSkillName() As Boolean
        Get
            Return _bExportLinkSkillName
        End Get
        Set(ByVal value As Boolean)
            _bExportLinkSkillName = value
        End Set
    End Property
    Public Property DisplayInfoMouseOver() As Boolean
        Get
            Return _bDisplayInfoMouseOver
        End Get
        Set(ByVal value As Boolean)
            _bDisplayInfoMouseOver = value
        End Set
    End Property
    ''' <summary>
    ''' Reads back Nothing until set, an empty string for English, or the first word of whatever was
    ''' set.
    ''' </summary>
    Public Property Language() As String
        Get
            Return _sLanguage
        End Get
        Set(ByVal value As String)
            ' Only the text before the first space is kept, so "Deutsch (German)" becomes
            ' "Deutsch". Nothing passes through unchanged.
            If value IsNot Nothing AndAlso value.IndexOf(" "c) <> -1 Then value = value.Substring(0, value.IndexOf(" "c)).Trim
            ' This runs after the truncation, so "English (default)" is also stored as an empty
            ' string.
            If value = "English" Then value = String.Empty
            ' A leading space gives IndexOf 0, so " English" becomes an empty string even before
            ' the English check, while a value with no space, such as "Français", is stored as is.
            _sLanguage = value
        End Set
    End Property
    Public Property DisplayNameOnMap() As Boolean
        Get
            Return _bDisplayNameOnMap
        End Get
        Set(ByVal value As Boolean)
            _bDisplayNameOnMap = value
        End Set
    End Property
    ''' <summary>
    ''' SkillAllClass starts False and has no other effect inside this class.
    ''' </summary>
    Public Property SkillAllClass() As Boolean
        Get
            Return _bSkillAllClass
        End Get
        Set(ByVal value As Boolean)
            _bSkillAllClass = value
        End Set
    End Property
    Public Property MapKeepLoaded() As Boolean
        Get
            Return _bMapKeepLoaded
        End Get
        Set(ByVal value As Boolean)
            _bMapKeepLoaded = value
        End Set
    End Property
    Public Property SaveTemplateInGuildWars() As Boolean
        Get
            Return _bSaveTemplateInGuildWars
        End Get
        Set(ByVal value As Boolean)
            _bSaveTemplateInGuildWars = value
        End Set
    End Property
    ''' <summary>
    ''' Window state is stored as given, and the class does not tie IsMaximised to the position and
    ''' size values.
    ''' </summary>
    Public Property IsMaximised() As Boolean
        Get
            Return _bIsMaximised
        End Get
        Set(ByVal value As Boolean)
            _bIsMaximised = value
        End Set
    End Property
    ''' <summary>
    ''' Each of the four position and size properties is independent, so setting X leaves Y and both
    ''' sizes untouched.
    ''' </summary>
    Public Property StartPositionX() As Integer
        Get
            Return _iStartPositionX
        End Get
        Set(ByVal value As Integer)
            _iStartPositionX = value
        End Set
    End Property
    Public Property StartPositionY() As Integer
        Get
            Return _iStartPositionY
        End Get
        Set(ByVal value As Integer)
            _iStartPositionY = value
        End Set
    End Property
    Public Property StartSizeX() As Integer
        Get
            Return _iStartSizeX
        End Get
        Set(ByVal value As Integer)
            _iStartSizeX = value
        End Set
    End Property
    Public Property StartSizeY() As Integer
        Get
            Return _iStartSizeY
        End Get
        Set(ByVal value As Integer)
            _iStartSizeY = value
        End Set
    End Property
End Class
