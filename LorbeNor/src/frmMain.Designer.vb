Option Explicit On
Imports Microsoft.VisualBasic.ControlChars
Imports System.Management
Imports PriraFen.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgTopStretch = New System.Windows.Forms.PictureBox
        Me.imgBottomLeft = New System.Windows.Forms.PictureBox
        Me.imgBottomRight = New System.Windows.Forms.PictureBox
        Me.imgBottomStretch = New System.Windows.Forms.PictureBox
        Me.imgLeftStretch = New System.Windows.Forms.PictureBox
        Me.imgRightStretch = New System.Windows.Forms.PictureBox
        Me.oucTabAccount = New LorbeNor.ucTabAccount
        Me.imgPipeCurrent = New System.Windows.Forms.PictureBox
        Me.imgPipeToolbars = New System.Windows.Forms.PictureBox
        Me.imgInformationsTop = New System.Windows.Forms.PictureBox
        Me.imgInformationsBottom = New System.Windows.Forms.PictureBox
        Me.imgInformationsLeft = New System.Windows.Forms.PictureBox
        Me.imgInformationsRight = New System.Windows.Forms.PictureBox
        Me.oucInformations = New LorbeNor.ucInformations
        Me.imgLogo = New System.Windows.Forms.PictureBox
        Me.imgPipeLogo = New System.Windows.Forms.PictureBox
        Me.oMenu = New System.Windows.Forms.MainMenu
        Me.oMenuFile = New System.Windows.Forms.MenuItem
        Me.oMenuFileNew = New System.Windows.Forms.MenuItem
        Me.oMenuFileNewCharacter = New System.Windows.Forms.MenuItem
        Me.oMenuFileNewAccount = New System.Windows.Forms.MenuItem
        Me.oMenuFileNewTeam = New System.Windows.Forms.MenuItem
        Me.oMenuFileOpen = New System.Windows.Forms.MenuItem
        Me.oMenuFileOpenCharacter = New System.Windows.Forms.MenuItem
        Me.oMenuFileOpenAccount = New System.Windows.Forms.MenuItem
        Me.oMenuFileOpenTeam = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.oMenuFileExport = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.oMenuFileSave = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.oMenuFileRecent = New System.Windows.Forms.MenuItem
        Me.oMenuFileRecentCharacter = New System.Windows.Forms.MenuItem
        Me.oMenuFileRecentAccount = New System.Windows.Forms.MenuItem
        Me.oMenuFileRecentTeam = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.oMenuFileExit = New System.Windows.Forms.MenuItem
        Me.oMenuTools = New System.Windows.Forms.MenuItem
        Me.oMenuToolsUpdates = New System.Windows.Forms.MenuItem
        Me.oMenuToolsOptions = New System.Windows.Forms.MenuItem
        Me.oMenuMode = New System.Windows.Forms.MenuItem
        Me.oMenuModeAccount = New System.Windows.Forms.MenuItem
        Me.oMenuModeTeam = New System.Windows.Forms.MenuItem
        Me.oMenuLanguage = New System.Windows.Forms.MenuItem
        Me.oMenuItemEnglish = New System.Windows.Forms.MenuItem
        Me.oMenuHelp = New System.Windows.Forms.MenuItem
        Me.oMenuHelpReport = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.oMenuHelpFAQ = New System.Windows.Forms.MenuItem
        Me.oMenuHelpAbout = New System.Windows.Forms.MenuItem
        Me.oMenuHelpAbout2 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.menuCore = New System.Windows.Forms.MenuItem
        Me.menuProphecies = New System.Windows.Forms.MenuItem
        Me.menuFactions = New System.Windows.Forms.MenuItem
        Me.menuNightfall = New System.Windows.Forms.MenuItem
        Me.oTabAccount = New System.Windows.Forms.PictureBox
        Me.oTabCharacter = New System.Windows.Forms.PictureBox
        Me.oTabEquipments = New System.Windows.Forms.PictureBox
        Me.oTabSkills = New System.Windows.Forms.PictureBox
        Me.oTabTeam = New System.Windows.Forms.PictureBox
        Me.oTabMap = New System.Windows.Forms.PictureBox
        Me.oucTabCharacter = New LorbeNor.ucTabCharacter
        Me.oucTabEquipments = New LorbeNor.ucTabEquipments
        Me.oucTabSkills = New LorbeNor.ucTabSkills
        Me.oucTabMap = New LorbeNor.ucTabMap
        Me.oucTabTeams = New LorbeNor.ucTabTeams
        Me.oucCurrent = New LorbeNor.ucCurrent
        Me.imgToolbars = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill1 = New System.Windows.Forms.PictureBox
        Me.oContextMenu = New System.Windows.Forms.ContextMenu
        Me.imgSkillSelected = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill2 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill3 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill4 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill5 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill6 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill7 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill8 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill1 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill2 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill3 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill4 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill5 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill6 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill7 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill8 = New System.Windows.Forms.PictureBox
        Me.imgBugReport = New System.Windows.Forms.PictureBox
        Me.oOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.imgTitleSkillInfo = New System.Windows.Forms.PictureBox
        Me.imgTitleToolbars = New System.Windows.Forms.PictureBox
        Me.cmdAuthor = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'imgTopLeft
        '
        Me.imgTopLeft.Location = New System.Drawing.Point(5, 21)
        Me.imgTopLeft.Name = "imgTopLeft"
        Me.imgTopLeft.Size = New System.Drawing.Size(19, 16)
        Me.imgTopLeft.TabIndex = 0
        Me.imgTopLeft.TabStop = False
        '
        'imgTopRight
        '
        Me.imgTopRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTopRight.Location = New System.Drawing.Point(695, 21)
        Me.imgTopRight.Name = "imgTopRight"
        Me.imgTopRight.Size = New System.Drawing.Size(20, 16)
        Me.imgTopRight.TabIndex = 1
        Me.imgTopRight.TabStop = False
        '
        'imgTopStretch
        '
        Me.imgTopStretch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTopStretch.Location = New System.Drawing.Point(5, 21)
        Me.imgTopStretch.Name = "imgTopStretch"
        Me.imgTopStretch.Size = New System.Drawing.Size(1, 15)
        Me.imgTopStretch.TabIndex = 2
        Me.imgTopStretch.TabStop = False
        '
        'imgBottomLeft
        '
        Me.imgBottomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgBottomLeft.Location = New System.Drawing.Point(5, 429)
        Me.imgBottomLeft.Name = "imgBottomLeft"
        Me.imgBottomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgBottomLeft.TabIndex = 3
        Me.imgBottomLeft.TabStop = False
        '
        'imgBottomRight
        '
        Me.imgBottomRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottomRight.Location = New System.Drawing.Point(697, 429)
        Me.imgBottomRight.Name = "imgBottomRight"
        Me.imgBottomRight.Size = New System.Drawing.Size(19, 18)
        Me.imgBottomRight.TabIndex = 4
        Me.imgBottomRight.TabStop = False
        '
        'imgBottomStretch
        '
        Me.imgBottomStretch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottomStretch.Location = New System.Drawing.Point(5, 430)
        Me.imgBottomStretch.Name = "imgBottomStretch"
        Me.imgBottomStretch.Size = New System.Drawing.Size(1, 17)
        Me.imgBottomStretch.TabIndex = 5
        Me.imgBottomStretch.TabStop = False
        '
        'imgLeftStretch
        '
        Me.imgLeftStretch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLeftStretch.Location = New System.Drawing.Point(5, 21)
        Me.imgLeftStretch.Name = "imgLeftStretch"
        Me.imgLeftStretch.Size = New System.Drawing.Size(18, 0)
        Me.imgLeftStretch.TabIndex = 6
        Me.imgLeftStretch.TabStop = False
        '
        'imgRightStretch
        '
        Me.imgRightStretch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRightStretch.Location = New System.Drawing.Point(698, 21)
        Me.imgRightStretch.Name = "imgRightStretch"
        Me.imgRightStretch.Size = New System.Drawing.Size(17, 0)
        Me.imgRightStretch.TabIndex = 7
        Me.imgRightStretch.TabStop = False
        '
        'oucTabAccount
        '
        Me.oucTabAccount.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucTabAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucTabAccount.Location = New System.Drawing.Point(23, 36)
        Me.oucTabAccount.Name = "oucTabAccount"
        Me.oucTabAccount.Size = New System.Drawing.Size(675, 394)
        Me.oucTabAccount.TabIndex = 8
        '
        'imgPipeCurrent
        '
        Me.imgPipeCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPipeCurrent.Location = New System.Drawing.Point(710, 150)
        Me.imgPipeCurrent.Name = "imgPipeCurrent"
        Me.imgPipeCurrent.Size = New System.Drawing.Size(1, 21)
        Me.imgPipeCurrent.TabIndex = 10
        Me.imgPipeCurrent.TabStop = False
        '
        'imgPipeToolbars
        '
        Me.imgPipeToolbars.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgPipeToolbars.Location = New System.Drawing.Point(200, 420)
        Me.imgPipeToolbars.Name = "imgPipeToolbars"
        Me.imgPipeToolbars.Size = New System.Drawing.Size(22, 0)
        Me.imgPipeToolbars.TabIndex = 12
        Me.imgPipeToolbars.TabStop = False
        '
        'imgInformationsTop
        '
        Me.imgInformationsTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgInformationsTop.Location = New System.Drawing.Point(732, 320)
        Me.imgInformationsTop.Name = "imgInformationsTop"
        Me.imgInformationsTop.Size = New System.Drawing.Size(255, 35)
        Me.imgInformationsTop.TabIndex = 13
        Me.imgInformationsTop.TabStop = False
        '
        'imgInformationsBottom
        '
        Me.imgInformationsBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgInformationsBottom.Location = New System.Drawing.Point(732, 643)
        Me.imgInformationsBottom.Name = "imgInformationsBottom"
        Me.imgInformationsBottom.Size = New System.Drawing.Size(256, 17)
        Me.imgInformationsBottom.TabIndex = 14
        Me.imgInformationsBottom.TabStop = False
        '
        'imgInformationsLeft
        '
        Me.imgInformationsLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgInformationsLeft.Location = New System.Drawing.Point(732, 340)
        Me.imgInformationsLeft.Name = "imgInformationsLeft"
        Me.imgInformationsLeft.Size = New System.Drawing.Size(18, 0)
        Me.imgInformationsLeft.TabIndex = 15
        Me.imgInformationsLeft.TabStop = False
        '
        'imgInformationsRight
        '
        Me.imgInformationsRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgInformationsRight.Location = New System.Drawing.Point(968, 340)
        Me.imgInformationsRight.Name = "imgInformationsRight"
        Me.imgInformationsRight.Size = New System.Drawing.Size(19, 0)
        Me.imgInformationsRight.TabIndex = 16
        Me.imgInformationsRight.TabStop = False
        '
        'oucInformations
        '
        Me.oucInformations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucInformations.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucInformations.Location = New System.Drawing.Point(750, 355)
        Me.oucInformations.Name = "oucInformations"
        Me.oucInformations.Size = New System.Drawing.Size(218, 288)
        Me.oucInformations.TabIndex = 17
        '
        'imgLogo
        '
        Me.imgLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLogo.Location = New System.Drawing.Point(566, 459)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(146, 144)
        Me.imgLogo.TabIndex = 18
        Me.imgLogo.TabStop = False
        '
        'imgPipeLogo
        '
        Me.imgPipeLogo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgPipeLogo.Location = New System.Drawing.Point(542, 520)
        Me.imgPipeLogo.Name = "imgPipeLogo"
        Me.imgPipeLogo.Size = New System.Drawing.Size(1, 21)
        Me.imgPipeLogo.TabIndex = 19
        Me.imgPipeLogo.TabStop = False
        '
        'oMenu
        '
        Me.oMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuFile, Me.oMenuTools, Me.oMenuMode, Me.oMenuLanguage, Me.MenuItem1, Me.oMenuHelp})
        '
        'oMenuFile
        '
        Me.oMenuFile.Index = 0
        Me.oMenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuFileNew, Me.oMenuFileOpen, Me.MenuItem9, Me.oMenuFileExport, Me.MenuItem10, Me.oMenuFileSave, Me.MenuItem11, Me.oMenuFileRecent, Me.MenuItem2, Me.oMenuFileExit})
        Me.oMenuFile.Text = "&File"
        '
        'oMenuFileNew
        '
        Me.oMenuFileNew.Index = 0
        Me.oMenuFileNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuFileNewCharacter, Me.oMenuFileNewAccount, Me.oMenuFileNewTeam})
        Me.oMenuFileNew.Text = "New"
        '
        'oMenuFileNewCharacter
        '
        Me.oMenuFileNewCharacter.Index = 0
        Me.oMenuFileNewCharacter.Text = "Character"
        '
        'oMenuFileNewAccount
        '
        Me.oMenuFileNewAccount.Index = 1
        Me.oMenuFileNewAccount.Text = "Account"
        '
        'oMenuFileNewTeam
        '
        Me.oMenuFileNewTeam.Index = 2
        Me.oMenuFileNewTeam.Text = "Team"
        '
        'oMenuFileOpen
        '
        Me.oMenuFileOpen.Index = 1
        Me.oMenuFileOpen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuFileOpenCharacter, Me.oMenuFileOpenAccount, Me.oMenuFileOpenTeam})
        Me.oMenuFileOpen.Text = "Open"
        '
        'oMenuFileOpenCharacter
        '
        Me.oMenuFileOpenCharacter.Index = 0
        Me.oMenuFileOpenCharacter.Text = "Character"
        '
        'oMenuFileOpenAccount
        '
        Me.oMenuFileOpenAccount.Index = 1
        Me.oMenuFileOpenAccount.Text = "Account"
        '
        'oMenuFileOpenTeam
        '
        Me.oMenuFileOpenTeam.Index = 2
        Me.oMenuFileOpenTeam.Text = "Team"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "-"
        '
        'oMenuFileExport
        '
        Me.oMenuFileExport.Index = 3
        Me.oMenuFileExport.Text = "Export..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 4
        Me.MenuItem10.Text = "-"
        '
        'oMenuFileSave
        '
        Me.oMenuFileSave.Index = 5
        Me.oMenuFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.oMenuFileSave.Text = "Save"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 6
        Me.MenuItem11.Text = "-"
        '
        'oMenuFileRecent
        '
        Me.oMenuFileRecent.Index = 7
        Me.oMenuFileRecent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuFileRecentCharacter, Me.oMenuFileRecentAccount, Me.oMenuFileRecentTeam})
        Me.oMenuFileRecent.Text = "Recent"
        '
        'oMenuFileRecentCharacter
        '
        Me.oMenuFileRecentCharacter.Index = 0
        Me.oMenuFileRecentCharacter.Text = "Character"
        '
        'oMenuFileRecentAccount
        '
        Me.oMenuFileRecentAccount.Index = 1
        Me.oMenuFileRecentAccount.Text = "Account"
        '
        'oMenuFileRecentTeam
        '
        Me.oMenuFileRecentTeam.Index = 2
        Me.oMenuFileRecentTeam.Text = "Team"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 8
        Me.MenuItem2.Text = "-"
        '
        'oMenuFileExit
        '
        Me.oMenuFileExit.Index = 9
        Me.oMenuFileExit.Text = "Exit"
        '
        'oMenuTools
        '
        Me.oMenuTools.Index = 1
        Me.oMenuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuToolsUpdates, Me.oMenuToolsOptions})
        Me.oMenuTools.Text = "&Tools"
        '
        'oMenuToolsUpdates
        '
        Me.oMenuToolsUpdates.Index = 0
        Me.oMenuToolsUpdates.Text = "Check for updates..."
        '
        'oMenuToolsOptions
        '
        Me.oMenuToolsOptions.Index = 1
        Me.oMenuToolsOptions.Text = "Options..."
        '
        'oMenuMode
        '
        Me.oMenuMode.Index = 2
        Me.oMenuMode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuModeAccount, Me.oMenuModeTeam})
        Me.oMenuMode.Text = "Mode"
        '
        'oMenuModeAccount
        '
        Me.oMenuModeAccount.Index = 0
        Me.oMenuModeAccount.Text = "Account"
        '
        'oMenuModeTeam
        '
        Me.oMenuModeTeam.Index = 1
        Me.oMenuModeTeam.Text = "Team"
        '
        'oMenuLanguage
        '
        Me.oMenuLanguage.Index = 3
        Me.oMenuLanguage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuItemEnglish})
        Me.oMenuLanguage.Text = "&Language"
        '
        'oMenuItemEnglish
        '
        Me.oMenuItemEnglish.Index = 0
        Me.oMenuItemEnglish.Text = "English"
        '
        'oMenuHelp
        '
        Me.oMenuHelp.Index = 5
        Me.oMenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.oMenuHelpReport, Me.MenuItem4, Me.oMenuHelpFAQ, Me.oMenuHelpAbout, Me.oMenuHelpAbout2})
        Me.oMenuHelp.Text = "&Help"
        '
        'oMenuHelpReport
        '
        Me.oMenuHelpReport.Index = 0
        Me.oMenuHelpReport.Text = "Report bugs/comments"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "-"
        '
        'oMenuHelpFAQ
        '
        Me.oMenuHelpFAQ.Index = 2
        Me.oMenuHelpFAQ.Text = "Online help"
        '
        'oMenuHelpAbout
        '
        Me.oMenuHelpAbout.Index = 3
        Me.oMenuHelpAbout.Text = "About LorbeNor.com"
        '
        'oMenuHelpAbout2
        '
        Me.oMenuHelpAbout2.Index = 4
        Me.oMenuHelpAbout2.Text = "&About..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuCore, Me.menuProphecies, Me.menuFactions, Me.menuNightfall})
        Me.MenuItem1.Text = "&Campaign"
        '
        'menuCore
        '
        Me.menuCore.Index = 0
        Me.menuCore.Text = "Core"
        '
        'menuProphecies
        '
        Me.menuProphecies.Index = 1
        Me.menuProphecies.Text = "Prophecies"
        '
        'menuFactions
        '
        Me.menuFactions.Index = 2
        Me.menuFactions.Text = "Factions"
        '
        'menuNightfall
        '
        Me.menuNightfall.Index = 3
        Me.menuNightfall.Text = "Nightfall"
        '
        'oTabAccount
        '
        Me.oTabAccount.Location = New System.Drawing.Point(20, 2)
        Me.oTabAccount.Name = "oTabAccount"
        Me.oTabAccount.Size = New System.Drawing.Size(93, 21)
        Me.oTabAccount.TabIndex = 20
        Me.oTabAccount.TabStop = False
        '
        'oTabCharacter
        '
        Me.oTabCharacter.Location = New System.Drawing.Point(113, 2)
        Me.oTabCharacter.Name = "oTabCharacter"
        Me.oTabCharacter.Size = New System.Drawing.Size(117, 21)
        Me.oTabCharacter.TabIndex = 21
        Me.oTabCharacter.TabStop = False
        '
        'oTabEquipments
        '
        Me.oTabEquipments.Location = New System.Drawing.Point(230, 2)
        Me.oTabEquipments.Name = "oTabEquipments"
        Me.oTabEquipments.Size = New System.Drawing.Size(118, 21)
        Me.oTabEquipments.TabIndex = 22
        Me.oTabEquipments.TabStop = False
        '
        'oTabSkills
        '
        Me.oTabSkills.Location = New System.Drawing.Point(348, 2)
        Me.oTabSkills.Name = "oTabSkills"
        Me.oTabSkills.Size = New System.Drawing.Size(85, 21)
        Me.oTabSkills.TabIndex = 23
        Me.oTabSkills.TabStop = False
        '
        'oTabTeam
        '
        Me.oTabTeam.Location = New System.Drawing.Point(495, 2)
        Me.oTabTeam.Name = "oTabTeam"
        Me.oTabTeam.Size = New System.Drawing.Size(85, 21)
        Me.oTabTeam.TabIndex = 24
        Me.oTabTeam.TabStop = False
        '
        'oTabMap
        '
        Me.oTabMap.Location = New System.Drawing.Point(433, 2)
        Me.oTabMap.Name = "oTabMap"
        Me.oTabMap.Size = New System.Drawing.Size(62, 21)
        Me.oTabMap.TabIndex = 25
        Me.oTabMap.TabStop = False
        '
        'oucTabCharacter
        '
        Me.oucTabCharacter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucTabCharacter.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucTabCharacter.Location = New System.Drawing.Point(23, 36)
        Me.oucTabCharacter.Name = "oucTabCharacter"
        Me.oucTabCharacter.Size = New System.Drawing.Size(675, 394)
        Me.oucTabCharacter.TabIndex = 26
        '
        'oucTabEquipments
        '
        Me.oucTabEquipments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucTabEquipments.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucTabEquipments.Location = New System.Drawing.Point(23, 36)
        Me.oucTabEquipments.Name = "oucTabEquipments"
        Me.oucTabEquipments.Size = New System.Drawing.Size(675, 394)
        Me.oucTabEquipments.TabIndex = 27
        '
        'oucTabSkills
        '
        Me.oucTabSkills.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucTabSkills.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucTabSkills.Location = New System.Drawing.Point(23, 36)
        Me.oucTabSkills.Name = "oucTabSkills"
        Me.oucTabSkills.Size = New System.Drawing.Size(675, 394)
        Me.oucTabSkills.TabIndex = 28
        '
        'oucTabMap
        '
        Me.oucTabMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucTabMap.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucTabMap.Location = New System.Drawing.Point(23, 36)
        Me.oucTabMap.Name = "oucTabMap"
        Me.oucTabMap.Size = New System.Drawing.Size(675, 394)
        Me.oucTabMap.TabIndex = 29
        '
        'oucTabTeams
        '
        Me.oucTabTeams.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucTabTeams.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oucTabTeams.Location = New System.Drawing.Point(23, 36)
        Me.oucTabTeams.Name = "oucTabTeams"
        Me.oucTabTeams.Size = New System.Drawing.Size(675, 394)
        Me.oucTabTeams.TabIndex = 30
        '
        'oucCurrent
        '
        Me.oucCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oucCurrent.BackgroundImage = CType(resources.GetObject("oucCurrent.BackgroundImage"), System.Drawing.Image)
        Me.oucCurrent.Location = New System.Drawing.Point(732, 21)
        Me.oucCurrent.Name = "oucCurrent"
        Me.oucCurrent.Size = New System.Drawing.Size(255, 281)
        Me.oucCurrent.TabIndex = 31
        '
        'imgToolbars
        '
        Me.imgToolbars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbars.Location = New System.Drawing.Point(5, 464)
        Me.imgToolbars.Name = "imgToolbars"
        Me.imgToolbars.Size = New System.Drawing.Size(542, 196)
        Me.imgToolbars.TabIndex = 32
        Me.imgToolbars.TabStop = False
        '
        'imgToolbar1Skill1
        '
        Me.imgToolbar1Skill1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill1.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill1.Location = New System.Drawing.Point(26, 502)
        Me.imgToolbar1Skill1.Name = "imgToolbar1Skill1"
        Me.imgToolbar1Skill1.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill1.TabIndex = 33
        Me.imgToolbar1Skill1.TabStop = False
        '
        'oContextMenu
        '
        '
        'imgSkillSelected
        '
        Me.imgSkillSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgSkillSelected.BackColor = System.Drawing.SystemColors.Control
        Me.imgSkillSelected.Location = New System.Drawing.Point(24, 500)
        Me.imgSkillSelected.Name = "imgSkillSelected"
        Me.imgSkillSelected.Size = New System.Drawing.Size(64, 64)
        Me.imgSkillSelected.TabIndex = 34
        Me.imgSkillSelected.TabStop = False
        '
        'imgToolbar1Skill2
        '
        Me.imgToolbar1Skill2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill2.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill2.Location = New System.Drawing.Point(89, 502)
        Me.imgToolbar1Skill2.Name = "imgToolbar1Skill2"
        Me.imgToolbar1Skill2.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill2.TabIndex = 35
        Me.imgToolbar1Skill2.TabStop = False
        '
        'imgToolbar1Skill3
        '
        Me.imgToolbar1Skill3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill3.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill3.Location = New System.Drawing.Point(152, 502)
        Me.imgToolbar1Skill3.Name = "imgToolbar1Skill3"
        Me.imgToolbar1Skill3.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill3.TabIndex = 36
        Me.imgToolbar1Skill3.TabStop = False
        '
        'imgToolbar1Skill4
        '
        Me.imgToolbar1Skill4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill4.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill4.Location = New System.Drawing.Point(215, 502)
        Me.imgToolbar1Skill4.Name = "imgToolbar1Skill4"
        Me.imgToolbar1Skill4.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill4.TabIndex = 37
        Me.imgToolbar1Skill4.TabStop = False
        '
        'imgToolbar1Skill5
        '
        Me.imgToolbar1Skill5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill5.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill5.Location = New System.Drawing.Point(278, 502)
        Me.imgToolbar1Skill5.Name = "imgToolbar1Skill5"
        Me.imgToolbar1Skill5.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill5.TabIndex = 38
        Me.imgToolbar1Skill5.TabStop = False
        '
        'imgToolbar1Skill6
        '
        Me.imgToolbar1Skill6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill6.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill6.Location = New System.Drawing.Point(341, 502)
        Me.imgToolbar1Skill6.Name = "imgToolbar1Skill6"
        Me.imgToolbar1Skill6.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill6.TabIndex = 39
        Me.imgToolbar1Skill6.TabStop = False
        '
        'imgToolbar1Skill7
        '
        Me.imgToolbar1Skill7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill7.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill7.Location = New System.Drawing.Point(404, 502)
        Me.imgToolbar1Skill7.Name = "imgToolbar1Skill7"
        Me.imgToolbar1Skill7.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill7.TabIndex = 40
        Me.imgToolbar1Skill7.TabStop = False
        '
        'imgToolbar1Skill8
        '
        Me.imgToolbar1Skill8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar1Skill8.ContextMenu = Me.oContextMenu
        Me.imgToolbar1Skill8.Location = New System.Drawing.Point(467, 502)
        Me.imgToolbar1Skill8.Name = "imgToolbar1Skill8"
        Me.imgToolbar1Skill8.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar1Skill8.TabIndex = 41
        Me.imgToolbar1Skill8.TabStop = False
        '
        'imgToolbar2Skill1
        '
        Me.imgToolbar2Skill1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill1.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill1.Location = New System.Drawing.Point(26, 582)
        Me.imgToolbar2Skill1.Name = "imgToolbar2Skill1"
        Me.imgToolbar2Skill1.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill1.TabIndex = 42
        Me.imgToolbar2Skill1.TabStop = False
        '
        'imgToolbar2Skill2
        '
        Me.imgToolbar2Skill2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill2.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill2.Location = New System.Drawing.Point(89, 582)
        Me.imgToolbar2Skill2.Name = "imgToolbar2Skill2"
        Me.imgToolbar2Skill2.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill2.TabIndex = 43
        Me.imgToolbar2Skill2.TabStop = False
        '
        'imgToolbar2Skill3
        '
        Me.imgToolbar2Skill3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill3.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill3.Location = New System.Drawing.Point(152, 582)
        Me.imgToolbar2Skill3.Name = "imgToolbar2Skill3"
        Me.imgToolbar2Skill3.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill3.TabIndex = 44
        Me.imgToolbar2Skill3.TabStop = False
        '
        'imgToolbar2Skill4
        '
        Me.imgToolbar2Skill4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill4.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill4.Location = New System.Drawing.Point(215, 582)
        Me.imgToolbar2Skill4.Name = "imgToolbar2Skill4"
        Me.imgToolbar2Skill4.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill4.TabIndex = 45
        Me.imgToolbar2Skill4.TabStop = False
        '
        'imgToolbar2Skill5
        '
        Me.imgToolbar2Skill5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill5.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill5.Location = New System.Drawing.Point(278, 582)
        Me.imgToolbar2Skill5.Name = "imgToolbar2Skill5"
        Me.imgToolbar2Skill5.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill5.TabIndex = 46
        Me.imgToolbar2Skill5.TabStop = False
        '
        'imgToolbar2Skill6
        '
        Me.imgToolbar2Skill6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill6.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill6.Location = New System.Drawing.Point(341, 582)
        Me.imgToolbar2Skill6.Name = "imgToolbar2Skill6"
        Me.imgToolbar2Skill6.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill6.TabIndex = 47
        Me.imgToolbar2Skill6.TabStop = False
        '
        'imgToolbar2Skill7
        '
        Me.imgToolbar2Skill7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill7.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill7.Location = New System.Drawing.Point(404, 582)
        Me.imgToolbar2Skill7.Name = "imgToolbar2Skill7"
        Me.imgToolbar2Skill7.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill7.TabIndex = 48
        Me.imgToolbar2Skill7.TabStop = False
        '
        'imgToolbar2Skill8
        '
        Me.imgToolbar2Skill8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgToolbar2Skill8.ContextMenu = Me.oContextMenu
        Me.imgToolbar2Skill8.Location = New System.Drawing.Point(467, 582)
        Me.imgToolbar2Skill8.Name = "imgToolbar2Skill8"
        Me.imgToolbar2Skill8.Size = New System.Drawing.Size(60, 60)
        Me.imgToolbar2Skill8.TabIndex = 49
        Me.imgToolbar2Skill8.TabStop = False
        '
        'imgBugReport
        '
        Me.imgBugReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgBugReport.Location = New System.Drawing.Point(576, 616)
        Me.imgBugReport.Name = "imgBugReport"
        Me.imgBugReport.Size = New System.Drawing.Size(128, 35)
        Me.imgBugReport.TabIndex = 50
        Me.imgBugReport.TabStop = False
        '
        'imgTitleSkillInfo
        '
        Me.imgTitleSkillInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTitleSkillInfo.Location = New System.Drawing.Point(752, 330)
        Me.imgTitleSkillInfo.Name = "imgTitleSkillInfo"
        Me.imgTitleSkillInfo.Size = New System.Drawing.Size(168, 6)
        Me.imgTitleSkillInfo.TabIndex = 51
        Me.imgTitleSkillInfo.TabStop = False
        '
        'imgTitleToolbars
        '
        Me.imgTitleToolbars.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgTitleToolbars.Location = New System.Drawing.Point(24, 475)
        Me.imgTitleToolbars.Name = "imgTitleToolbars"
        Me.imgTitleToolbars.Size = New System.Drawing.Size(320, 6)
        Me.imgTitleToolbars.TabIndex = 52
        Me.imgTitleToolbars.TabStop = False
        '
        'cmdAuthor
        '
        Me.cmdAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAuthor.Location = New System.Drawing.Point(736, 0)
        Me.cmdAuthor.Name = "cmdAuthor"
        Me.cmdAuthor.Size = New System.Drawing.Size(255, 20)
        Me.cmdAuthor.TabIndex = 53
        Me.cmdAuthor.TabStop = False
        '
        'frmMain
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(992, 665)
        Me.Controls.Add(Me.cmdAuthor)
        Me.Controls.Add(Me.imgTitleToolbars)
        Me.Controls.Add(Me.imgTitleSkillInfo)
        Me.Controls.Add(Me.imgBugReport)
        Me.Controls.Add(Me.imgToolbar2Skill8)
        Me.Controls.Add(Me.imgToolbar2Skill7)
        Me.Controls.Add(Me.imgToolbar2Skill6)
        Me.Controls.Add(Me.imgToolbar2Skill5)
        Me.Controls.Add(Me.imgToolbar2Skill4)
        Me.Controls.Add(Me.imgToolbar2Skill3)
        Me.Controls.Add(Me.imgToolbar2Skill2)
        Me.Controls.Add(Me.imgToolbar2Skill1)
        Me.Controls.Add(Me.imgToolbar1Skill8)
        Me.Controls.Add(Me.imgToolbar1Skill7)
        Me.Controls.Add(Me.imgToolbar1Skill6)
        Me.Controls.Add(Me.imgToolbar1Skill5)
        Me.Controls.Add(Me.imgToolbar1Skill4)
        Me.Controls.Add(Me.imgToolbar1Skill3)
        Me.Controls.Add(Me.imgToolbar1Skill2)
        Me.Controls.Add(Me.imgToolbar1Skill1)
        Me.Controls.Add(Me.imgSkillSelected)
        Me.Controls.Add(Me.imgToolbars)
        Me.Controls.Add(Me.oucCurrent)
        Me.Controls.Add(Me.oucTabTeams)
        Me.Controls.Add(Me.oucTabMap)
        Me.Controls.Add(Me.oucTabSkills)
        Me.Controls.Add(Me.oucTabEquipments)
        Me.Controls.Add(Me.oTabMap)
        Me.Controls.Add(Me.oTabTeam)
        Me.Controls.Add(Me.oTabSkills)
        Me.Controls.Add(Me.oTabEquipments)
        Me.Controls.Add(Me.oTabCharacter)
        Me.Controls.Add(Me.oTabAccount)
        Me.Controls.Add(Me.imgLogo)
        Me.Controls.Add(Me.oucInformations)
        Me.Controls.Add(Me.imgInformationsBottom)
        Me.Controls.Add(Me.imgInformationsTop)
        Me.Controls.Add(Me.imgBottomRight)
        Me.Controls.Add(Me.imgBottomLeft)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgTopStretch)
        Me.Controls.Add(Me.imgLeftStretch)
        Me.Controls.Add(Me.imgRightStretch)
        Me.Controls.Add(Me.imgInformationsLeft)
        Me.Controls.Add(Me.imgInformationsRight)
        Me.Controls.Add(Me.imgPipeLogo)
        Me.Controls.Add(Me.oucTabCharacter)
        Me.Controls.Add(Me.oucTabAccount)
        Me.Controls.Add(Me.imgPipeCurrent)
        Me.Controls.Add(Me.imgBottomStretch)
        Me.Controls.Add(Me.imgPipeToolbars)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.oMenu
        Me.MinimumSize = New System.Drawing.Size(1000, 692)
        Me.Name = "frmMain"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
