Imports System.Management
Imports PriraFen

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each WithEvents field lets methods with a Handles clause on it receive its events; assigning
    ''' a different control to the field moves those handlers from the old control to the new one,
    ''' so a control replaced at run time keeps its handlers only if it goes through the field.
    ''' </summary>
    Friend WithEvents imgTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopStretch As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottomLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottomRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottomStretch As System.Windows.Forms.PictureBox
    Friend WithEvents imgLeftStretch As System.Windows.Forms.PictureBox
    Friend WithEvents imgRightStretch As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These fields are typed as the project's own user controls, so a Handles clause on them can
    ''' use only the events those control types declare.
    ''' </summary>
    Friend WithEvents oucTabAccount As LorbeNor.ucTabAccount
    Friend WithEvents imgPipeCurrent As System.Windows.Forms.PictureBox
    Friend WithEvents imgPipeToolbars As System.Windows.Forms.PictureBox
    Friend WithEvents imgInformationsTop As System.Windows.Forms.PictureBox
    Friend WithEvents imgInformationsBottom As System.Windows.Forms.PictureBox
    Friend WithEvents imgInformationsRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgInformationsLeft As System.Windows.Forms.PictureBox
    Friend WithEvents oucInformations As LorbeNor.ucInformations
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents imgPipeLogo As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A MainMenu appears on the form only once it is assigned to the form's Menu property;
    ''' declaring the field does not show it.
    ''' </summary>
    Friend WithEvents oMenu As System.Windows.Forms.MainMenu
    Friend WithEvents oTabAccount As System.Windows.Forms.PictureBox
    Friend WithEvents oTabCharacter As System.Windows.Forms.PictureBox
    Friend WithEvents oTabEquipments As System.Windows.Forms.PictureBox
    Friend WithEvents oTabSkills As System.Windows.Forms.PictureBox
    Friend WithEvents oTabTeam As System.Windows.Forms.PictureBox
    Friend WithEvents oTabMap As System.Windows.Forms.PictureBox
    Friend WithEvents oucTabCharacter As LorbeNor.ucTabCharacter
    Friend WithEvents oucTabEquipments As LorbeNor.ucTabEquipments
    Friend WithEvents oucTabSkills As LorbeNor.ucTabSkills
    Friend WithEvents oucTabMap As LorbeNor.ucTabMap

#Region "Attributes"

    '------------------------------------------------------------------------------------------
    'Private attributes
    '------------------------------------------------------------------------------------------

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The resource manager looks for resources under the full name of the Global type in that
    ''' type's assembly, so moving or renaming Global changes which resource set it finds; as a
    ''' field initializer it is created right after MyBase.New, before InitializeComponent and
    ''' _InitMain run.
    ''' </summary>
    Private _oResources As New Resources.ResourceManager(GetType([Global]))
    ''' <summary>
    ''' A Guid is a structure and is never Nothing, so code that needs to know whether a session was
    ''' set must compare values rather than test for Nothing.
    ''' </summary>
    Private _oIdSession As Guid

    '------------------------------------------------------------------------------------------
    'Private Gui attributes
    '------------------------------------------------------------------------------------------

    Private _oSkillToolbarObjects As New ArrayList
    ''' <summary>
    ''' Holds a reference to an existing PictureBox, or Nothing until one is assigned; the field
    ''' only points at a control and creates none.
    ''' </summary>
    Private _imgSkillFrom As PictureBox

    '------------------------------------------------------------------------------------------
    'MSDN attributes
    '------------------------------------------------------------------------------------------

    Private _oMouseHook As New MouseHook

    '------------------------------------------------------------------------------------------
    'Tab attributes
    '------------------------------------------------------------------------------------------

    Private _oTabs As New ArrayList

#End Region

    ''' <summary>
    ''' Raised only by a RaiseEvent inside this class; handlers must match the
    ''' ImgSkillChangedEventHandler delegate signature, and raising it with no subscribers does
    ''' nothing.
    ''' </summary>
    Public Event ImgSkillChanged As ImgSkillChangedEventHandler

    ''' <summary>
    ''' Field initializers such as the resource manager, the toolbar list and the mouse hook run
    ''' right after MyBase.New, so they already exist when InitializeComponent starts.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()
        ' Runs after InitializeComponent so the designer's controls already exist; called any
        ' earlier, the control fields it uses would still be Nothing.
        _InitMain()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, meaning Dispose was called from
        ' code; on the finalizer path, where it is False, they are skipped because they may
        ' already have been finalized.
        If disposing Then
            ' components stays Nothing when the form holds no designer component that needs it, so
            ' this check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own handle and its controls are still
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' A MenuItem that has sub-items raises Popup when it opens rather than Click, so Click
    ''' handlers are useful only on the leaf items.
    ''' </summary>
    Friend WithEvents oMenuFileOpenCharacter As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileOpenAccount As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileNewTeam As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileNewAccount As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileNewCharacter As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileOpenTeam As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileRecent As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuToolsOptions As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuToolsUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileExport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A single dialog instance is kept in this field and reused, so FileName and InitialDirectory
    ''' keep their last values between uses unless they are reset.
    ''' </summary>
    Friend WithEvents oOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents oMenuFileRecentCharacter As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileRecentAccount As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFileRecentTeam As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuItemEnglish As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuHelpAbout2 As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuMode As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuModeAccount As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuModeTeam As System.Windows.Forms.MenuItem
    Friend WithEvents cmdAuthor As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuHelpFAQ As System.Windows.Forms.MenuItem
    Friend WithEvents menuCore As System.Windows.Forms.MenuItem
    Friend WithEvents menuProphecies As System.Windows.Forms.MenuItem
    Friend WithEvents menuFactions As System.Windows.Forms.MenuItem
    Friend WithEvents menuNightfall As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuHelpReport As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents oMenuTools As System.Windows.Forms.MenuItem
    Friend WithEvents oucCurrent As ucCurrent
    Friend WithEvents imgToolbars As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Sixteen slots: toolbar 1 and toolbar 2, each numbered Skill1 to Skill8.
    ''' </summary>
    Friend WithEvents imgToolbar1Skill1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill8 As System.Windows.Forms.PictureBox
    Friend WithEvents oucTabTeams As ucTabTeams
    Friend WithEvents imgBugReport As System.Windows.Forms.PictureBox
    Friend WithEvents imgTitleToolbars As System.Windows.Forms.PictureBox
    Friend WithEvents imgSkillSelected As System.Windows.Forms.PictureBox
    Friend WithEvents imgTitleSkillInfo As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A ContextMenu shows only when it is assigned to a control's ContextMenu property or opened
    ''' with its Show method, given a control and a position.
    ''' </summary>
    Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu

End Class
