' Builds the main window's starting state and keeps it in step with the shared Current object.
' frmMain_Load applies skins and translated text, restores the saved window geometry, fills the
' recent-file menus and subscribes to Current's events. It then sets the mode twice so that the
' mode handler binds the real mode, selects the first tab and finally checks for updates. After
' that, the handlers react to changes in player, mode, tab, skill lock and language by rebinding
' the two skill toolbars and the tab buttons. Tab buttons are picture boxes that switch between a
' normal image and an "_r" image, and are laid out left to right by image width.
Imports System.Management
Imports PriraFen

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Properties "
    ''' <summary>
    ''' Plain wrapper over _oIdSession with no validation or change notification.
    ''' </summary>
    Public Property IdSession() As Guid
        Get
            Return _oIdSession
        End Get
        Set(ByVal Value As Guid)
            _oIdSession = Value
        End Set
    End Property
#End Region

#Region " Initialization "
    ''' <summary>
    ''' Fills the language menu, then restores the most recent account, team, mode and player into
    ''' Current. The language part has its own Try, so a broken language listing is logged and
    ''' loading continues. A failure anywhere in the loading part jumps to the outer Catch and skips
    ''' every later step, including the blank-player fallback.
    ''' </summary>
    Private Sub _InitMain()
        Try
            ' ------------ Language Stuff --------------
            Try
                ''Parse the available language pack
                Dim sLanguages As String() = PriraFen.Database.LanguagePackListing()
                ' Each non-empty name in the listing becomes a menu item. All of them share
                ' oMenuLanguage_Click, and _BindTranslatedRessource later ticks the one whose text
                ' equals the current pack's Code.
                For Each sLanguage As String In sLanguages
                    If sLanguage <> String.Empty Then
                        oMenuLanguage.MenuItems.Add(sLanguage, AddressOf oMenuLanguage_Click)
                    End If
                Next

                ' A "-" caption makes a WinForms MenuItem a separator. Both it and the translate
                ' item are still visited by the tick loop in _BindTranslatedRessource.
                oMenuLanguage.MenuItems.Add("-")
                'Add translation menuitem
                oMenuLanguage.MenuItems.Add("Translate LorbeNor...", AddressOf oMenuTranslate_Click)
            Catch oLangEx As Exception
                LogError("_InitMain - binding language stuff", oLangEx)
            End Try

            ' ------------ Preload Properties --------------

            ' -- Load Account --
            ' An empty recent list gives a new, empty account, as for the team below.
            If PriraFen.Database.LastAccount().Count > 0 Then
                ' The first entry of the recent-account list is the one restored.
                Current.Account(True) = PriraFen.Database.LoadAccount(PriraFen.Database.LastAccount()(0))
            Else
                Current.Account(True) = New PriraFen.Account()
            End If

            ' -- Load Team --
            If PriraFen.Database.LastTeam().Count > 0 Then
                Current.Team(True) = PriraFen.Database.LoadTeam(PriraFen.Database.LastTeam()(0))
            Else
                Current.Team(True) = New PriraFen.Team()
            End If

            ' -- Load Mode --
            Current.Mode = PriraFen.Database.CurrentConfig.Mode

            ' -- Load PLayer --
            If Current.Mode = PriraFen.AppMode.Account Then
                ' Guards Players(0) below: an account with no players leaves Current.Player
                ' untouched here.
                If Current.Account(False).Players.Length > 0 Then
                    ' The last-opened character is restored only if the loaded account has a
                    ' player with that name. Otherwise, or with an empty recent list, the account's
                    ' first player is used.
                    If PriraFen.Database.LastCharacter().Count > 0 AndAlso Not Current.Account(False).Player(PriraFen.Database.LoadCharacter(PriraFen.Database.LastCharacter()(0)).Name) Is Nothing Then
                        ' Current.Player becomes a freshly loaded character, not the instance held
                        ' in the account's list. The account lookup in the condition only checks
                        ' that the name exists.
                        Current.Player = PriraFen.Database.LoadCharacter(PriraFen.Database.LastCharacter()(0))
                    Else
                        Current.Player = Current.Account(False).Players(0)
                    End If

                End If
            Else
                ' Any mode other than Account takes this branch, with the same rule as above
                ' applied to the team's players.
                If Current.Team(False).Players.Length > 0 Then
                    If PriraFen.Database.LastCharacter().Count > 0 AndAlso Not Current.Team(False).Player(PriraFen.Database.LoadCharacter(PriraFen.Database.LastCharacter()(0)).Name) Is Nothing Then
                        Current.Player = PriraFen.Database.LoadCharacter(PriraFen.Database.LastCharacter()(0))
                    Else
                        Current.Player = Current.Team(False).Players(0)
                    End If
                End If
            End If

            ' This covers an empty account or team, or a Current.Player still unset after the
            ' branches above. Later code such as _RegisterEvents and _CurrentModeChanged reads
            ' Current.Player and its Name, so a blank Player with initialised quests is put in
            ' place.
            If Current.Player Is Nothing Then
                Current.Player = New Player()
                InitPlayerQuests(Current.Player)
            End If
        Catch oEx As Exception
            LogError("_InitMain", oEx)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs a WMI query over Win32_Processor and returns the ProcessorID of the first object
    ''' returned. The Return inside the loop stops at that first item. An empty result set gives
    ''' String.Empty.
    ''' </summary>
    Private Function _processorId() As String
        Dim moSearcher As System.Management.ManagementObjectSearcher = New _
        System.Management.ManagementObjectSearcher("Select * from Win32_Processor")
        Dim moCollection As System.Management.ManagementObjectCollection = moSearcher.Get
        Dim mo As System.Management.ManagementObject
        For Each mo In moCollection
            Return mo("ProcessorID")
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' The order matters. Resources come first, so images exist before tabs are laid out. Events
    ''' are registered before the mode toggle, so the toggle has a listener. Tabs are bound before
    ''' _oTabs(0) is read, and the update check runs last, on a fully bound window.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Bind Resources
            _BindResources()

            'Maximise Screen
            If PriraFen.Database.CurrentConfig.IsMaximised Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Saved geometry is used only when both sizes exceed 200 and both coordinates are
                ' non-negative. For example, a saved 150 x 600 size keeps the designer's size and
                ' location. Location and size are applied together or not at all.
                If PriraFen.Database.CurrentConfig.StartSizeX > 200 AndAlso PriraFen.Database.CurrentConfig.StartSizeY > 200 AndAlso PriraFen.Database.CurrentConfig.StartPositionX >= 0 AndAlso PriraFen.Database.CurrentConfig.StartPositionY >= 0 Then
                    Me.Location = New System.Drawing.Point(PriraFen.Database.CurrentConfig.StartPositionX, PriraFen.Database.CurrentConfig.StartPositionY)
                    Me.Size = New System.Drawing.Size(PriraFen.Database.CurrentConfig.StartSizeX, PriraFen.Database.CurrentConfig.StartSizeY)
                End If
            End If

            'Bind Recent character
            _BindRecent()

            '-- Events --
            _RegisterEvents()

            '-- Bind Characters Selection and Skill --
            Dim iMode As PriraFen.AppMode = Current.Mode
            ' The mode is set to None and then back to the saved value so that it changes twice.
            ' _RegisterEvents has already run, so _CurrentModeChanged binds the mode menus, the
            ' player and the toolbars for the real mode. Moving this above _RegisterEvents would
            ' leave nothing listening.
            Current.Mode = AppMode.None
            Current.Mode = iMode

            '-- Set Current Tab --
            _BindTabs()
            ' _BindTabs fills _oTabs in fixed order, so index 0 is always Tabs.Account. In Teams
            ' mode that entry is drawn by the team button.
            Current.Tab = _oTabs(0)
            ' The player ends the load marked not dirty, but the setter runs with True first and
            ' then False.
            Current.Player.Dirty = True
            Current.Player.Dirty = False

            '-- Take Focus --
            Me.Focus()
            Me.Activate()
            _AssignMenu()

            '-- Check For Updates --
            Me._CheckForUpdates()
        Catch ex As Exception
            LogError("frmMain", ex)
        End Try
    End Sub

#Region " Update Checking "
    ''' <summary>
    ''' Check for updates automatically depending upon the options set for it
    ''' </summary>
    Private Sub _CheckForUpdates()
        ' The check runs by calling the menu handler with Nothing for both sender and e, so that
        ' handler must not rely on its arguments. LastUpdate is only read here.
        Try
            Select Case PriraFen.Database.CurrentConfig.CheckForUpdate
                Case PriraFen.UpdateType.Always
                    oMenuToolsUpdates_Click(Nothing, Nothing)
                Case PriraFen.UpdateType.OnceDay
                    ' Any LastUpdate not equal to today's date triggers a check, including one
                    ' that still carries a time of day.
                    If PriraFen.Database.CurrentConfig.LastUpdate <> Date.Now.Date Then
                        oMenuToolsUpdates_Click(Nothing, Nothing)
                    End If
                Case PriraFen.UpdateType.OnceWeek
                    ' A check runs once seven days have passed. For example, with LastUpdate on
                    ' day 1, day 1 + 7 = day 8: on day 7 it is skipped, and from day 8 on it runs.
                    If Not PriraFen.Database.CurrentConfig.LastUpdate.AddDays(7) > Date.Now.Date Then
                        oMenuToolsUpdates_Click(Nothing, Nothing)
                    End If
                Case PriraFen.UpdateType.OnceMonth
                    ' AddMonths keeps the day of month where possible and clamps to the last day
                    ' of a shorter month. The check runs once that date is reached.
                    If Not PriraFen.Database.CurrentConfig.LastUpdate.AddMonths(1) > Date.Now.Date Then
                        oMenuToolsUpdates_Click(Nothing, Nothing)
                    End If
                Case PriraFen.UpdateType.Never
            End Select
        Catch moEx As Exception
            LogError("_CheckForUpdates", moEx)
        End Try
    End Sub
#End Region

#Region " Resources "
    ''' <summary>
    ''' Applies skins, fills the toolbar list and then the translated text, in that order.
    ''' _LangChanged calls this again to redraw everything after a language switch.
    ''' </summary>
    Private Sub _BindResources()
        Try
            '-- Binding Backgound Image --
            Me._BindBackground()

            '-- Bind Skill tooolbar image --
            Me._BindSkillToolbarObjects()

            '-- Bind Translated Ressource --
            Me._BindTranslatedRessource()
        Catch moEx As Exception
            LogError("_BindResources", moEx)
        End Try
    End Sub

    ''' <summary>
    ''' Stretch pieces use BackgroundImage, so each edge image repeats across the fixed pixel width
    ''' or height set beside it. Corners use Image and keep their own size.
    ''' </summary>
    Private Sub _BindBackground()
        Try

            Me.BackColor = BackColorApp

            '-- Main Background --
            Me.imgTopLeft.Image = PriraFen.ImageManager.GetImage("box_main_c_hLeft")
            Me.imgTopRight.Image = PriraFen.ImageManager.GetImage("box_main_c_hRight")
            Me.imgTopStretch.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_top")
            Me.imgTopStretch.Width = 705

            Me.imgBottomLeft.Image = PriraFen.ImageManager.GetImage("box_main_c_bLeft")
            Me.imgBottomRight.Image = PriraFen.ImageManager.GetImage("box_main_c_bRight")
            Me.imgBottomStretch.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_bot")
            Me.imgBottomStretch.Width = 705

            Me.imgLeftStretch.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_left")
            Me.imgLeftStretch.Height = 419
            Me.imgRightStretch.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_right")
            Me.imgRightStretch.Height = 419

            '-- Pipe Background --
            Me.imgPipeCurrent.BackgroundImage = PriraFen.ImageManager.GetImage("pipe_horizontal")
            Me.imgPipeCurrent.Width = 30
            Me.imgPipeToolbars.BackgroundImage = PriraFen.ImageManager.GetImage("pipe_vertical")
            Me.imgPipeToolbars.Height = 60

            '-- Informations Background --
            Me.imgInformationsTop.Image = PriraFen.ImageManager.GetImage("box_information_title")
            Me.imgInformationsBottom.Image = PriraFen.ImageManager.GetImage("box_information_bottom")
            Me.imgInformationsLeft.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_left")
            Me.imgInformationsLeft.Height = 320
            Me.imgInformationsRight.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_right")
            Me.imgInformationsRight.Height = 320

            '-- Toolbars Background --
            Me.imgToolbars.Image = PriraFen.ImageManager.GetImage("box_toolbars")

            '-- Logo Background --
            Me.imgLogo.Image = PriraFen.ImageManager.GetImage("gwf_logo")
            Me.imgPipeLogo.BackgroundImage = PriraFen.ImageManager.GetImage("pipe_horizontal")
            Me.imgPipeLogo.Width = 200

            '-- Skill Info --
            Me.imgSkillSelected.BackColor = Color.White
            ' The selection highlight stays hidden until a toolbar skill is selected.
            Me.imgSkillSelected.Visible = False

            '-- Title Info
            Me.imgTitleSkillInfo.BackColor = TitleColorApp
            Me.imgTitleToolbars.BackColor = TitleColorApp

        Catch moEx As Exception
            LogError("_BindBackground", moEx)
        End Try
    End Sub

    Private Sub _BindSkillToolbarObjects()
        ' Order defines the index: entries 0 to 7 are slots 1 to 8 of toolbar 1, and entries 8 to
        ' 15 are slots 1 to 8 of toolbar 2.
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill1)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill2)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill3)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill4)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill5)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill6)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill7)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar1Skill8)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill1)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill2)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill3)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill4)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill5)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill6)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill7)
        Me._oSkillToolbarObjects.Add(Me.imgToolbar2Skill8)
    End Sub

    Private Sub _BindTranslatedRessource()
        ' The fixed prefix is joined to the translated text before formatting. Placeholders {0},
        ' {1} and {2} in the translation receive the version, language code and pack authors. A
        ' translation that uses {3} makes String.Format throw.
        Me.Text = String.Format("LorbeNor - " & PriraFen.Language.GetText("appTitle"), Current.Version, Current.CurrentLanguagePack.Code, Current.CurrentLanguagePack.Authors)

        Me.oMenuFile.Text = PriraFen.Language.GetText("menuFile")
        Me.oMenuFileNew.Text = PriraFen.Language.GetText("menuFileNew")
        Me.oMenuFileNewCharacter.Text = PriraFen.Language.GetText("menuFileNewCharacter")
        Me.oMenuFileNewAccount.Text = PriraFen.Language.GetText("menuFileNewAccount")
        Me.oMenuFileNewTeam.Text = PriraFen.Language.GetText("menuFileNewTeam")
        Me.oMenuFileOpen.Text = PriraFen.Language.GetText("menuFileOpen")
        Me.oMenuFileOpenCharacter.Text = PriraFen.Language.GetText("menuFileOpenCharacter")
        Me.oMenuFileOpenAccount.Text = PriraFen.Language.GetText("menuFileOpenAccount")
        Me.oMenuFileOpenTeam.Text = PriraFen.Language.GetText("menuFileOpenTeam")
        Me.oMenuFileExport.Text = PriraFen.Language.GetText("menuFileExport")
        Me.oMenuFileSave.Text = PriraFen.Language.GetText("menuFileSave")
        Me.oMenuFileRecent.Text = PriraFen.Language.GetText("menuFileRecent")
        Me.oMenuFileRecentCharacter.Text = PriraFen.Language.GetText("menuFileRecentCharacter")
        Me.oMenuFileRecentAccount.Text = PriraFen.Language.GetText("menuFileRecentAccount")
        Me.oMenuFileRecentTeam.Text = PriraFen.Language.GetText("menuFileRecentTeam")
        Me.oMenuFileExit.Text = PriraFen.Language.GetText("menuFileExit")
        Me.oMenuTools.Text = PriraFen.Language.GetText("menuTools")
        Me.oMenuToolsOptions.Text = PriraFen.Language.GetText("menuToolsOptions")
        Me.oMenuToolsUpdates.Text = PriraFen.Language.GetText("menuToolsUpdates")
        Me.oMenuMode.Text = PriraFen.Language.GetText("menuMode")
        Me.oMenuModeAccount.Text = PriraFen.Language.GetText("globalAccount")
        Me.oMenuModeTeam.Text = PriraFen.Language.GetText("globalTeam")
        Me.oMenuHelp.Text = PriraFen.Language.GetText("menuHelp")
        Me.oMenuHelpAbout2.Text = PriraFen.Language.GetText("menuHelpAbout")
        Me.oMenuHelpAbout.Text = PriraFen.Language.GetText("menuHelpAboutLorbeNor")
        Me.oMenuHelpFAQ.Text = PriraFen.Language.GetText("menuHelpOnlineHelp")
        Me.oMenuHelpReport.Text = PriraFen.Language.GetText("menuHelpReport")

        Me.cmdAuthor.Image = PriraFen.ImageManager.GetImage("btn_website")
        Me.imgBugReport.Image = PriraFen.ImageManager.GetImage("bugreport")

        Me.imgTitleSkillInfo.Image = PriraFen.ImageManager.GetImage("title_skill_info")
        Me.imgTitleToolbars.Image = PriraFen.ImageManager.GetImage("title_skilltoolbars")

        ' Tab images are fetched again and re-laid out, because each button's width comes from its
        ' image.
        Me._BindTabs()

        ' Only an item whose text equals the current pack's Code is ticked. Every other item,
        ' including the separator and the translate entry, is unticked.
        For Each oItem As MenuItem In Me.oMenuLanguage.MenuItems
            oItem.Checked = (oItem.Text = Current.CurrentLanguagePack.Code)
        Next
    End Sub

    ''' <summary>
    ''' Adds one item per recent name to each recent menu. Each item's handler reads the name back
    ''' from the clicked item's Text. The menus are added to, not cleared, so this is meant to run
    ''' once per load.
    ''' </summary>
    Private Sub _BindRecent()
        Try
            Dim oMenuItem As MenuItem
            For Each sPlayerName As String In PriraFen.Database.LastCharacter
                oMenuItem = New MenuItem(sPlayerName, New EventHandler(AddressOf _OpenPlayerWithName))
                Me.oMenuFileRecentCharacter.MenuItems.Add(oMenuItem)
            Next

            For Each sAccountName As String In PriraFen.Database.LastAccount
                oMenuItem = New MenuItem(sAccountName, New EventHandler(AddressOf _OpenAccountWithName))
                Me.oMenuFileRecentAccount.MenuItems.Add(oMenuItem)
            Next

            For Each sTeamName As String In PriraFen.Database.LastTeam
                oMenuItem = New MenuItem(sTeamName, New EventHandler(AddressOf _OpenTeamWithName))
                Me.oMenuFileRecentTeam.MenuItems.Add(oMenuItem)
            Next
        Catch moEx As Exception
            LogError("frmMain", moEx)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the named character as Current.Player without changing mode, account or team. The
    ''' character need not belong to the loaded account.
    ''' </summary>
    Public Sub _OpenPlayerWithName(ByVal sender As Object, ByVal e As System.EventArgs)
        Current.Player = PriraFen.Database.LoadCharacter(CType(sender, MenuItem).Text)
    End Sub

    Public Sub _OpenAccountWithName(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The mode is switched before the account is replaced. The mode-change handler's SaveAll
        ' therefore still sees the data of the previous mode, and the handler's name lookup runs
        ' against the account that is still loaded.
        If Not Current.Mode = PriraFen.AppMode.Account Then
            Current.Mode = PriraFen.AppMode.Account
        End If
        Current.Account(False) = PriraFen.Database.LoadAccount(CType(sender, MenuItem).Text)
        ' Tabs.Account is the shared slot for the account and team buttons. _GetTabsPictureBox
        ' picks the button by mode.
        Current.Tab = Tabs.Account
    End Sub

    Public Sub _OpenTeamWithName(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same order as _OpenAccountWithName: the mode change and its save run before the new team
        ' replaces the current one.
        If Not Current.Mode = PriraFen.AppMode.Teams Then
            Current.Mode = PriraFen.AppMode.Teams
        End If
        Current.Team(False) = PriraFen.Database.LoadTeam(CType(sender, MenuItem).Text)
        Current.Tab = Tabs.Account
    End Sub

#End Region

#Region " Register "
    ''' <summary>
    ''' Each AddHandler adds one more subscription, so calling this twice would run every handler
    ''' twice per event. The PlayerChanged subscription targets whichever player is current now,
    ''' which needs Current.Player to be set. Later players are subscribed by _CurrentPlayerChanged.
    ''' </summary>
    Private Sub _RegisterEvents()
        Try
            '-- Current CurrentModeChanged --
            AddHandler Current.CurrentModeChanged, AddressOf _CurrentModeChanged

            '-- Current CurrentPlayerChanged --
            AddHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged

            '-- Player SkillChanged --
            AddHandler Current.Player.PlayerChanged, AddressOf _PlayerChanged

            '-- Tab Changing --
            AddHandler Current.TabLoading, AddressOf _TabLoading
            AddHandler Current.TabUnloading, AddressOf _TabUnloading

            '-- Mouse Skill --
            AddHandler Current.OnSkillMouseDown, AddressOf oSkillGrid_OnSkillMouseDown

            '-- Language Changed --
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged

            '-- Skill Lock Changed --
            AddHandler PriraFen.Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged

            '_-- Mouse Hook --
            AddHandler MouseHook.MouseDown, AddressOf _MouseDown
            AddHandler MouseHook.MouseUp, AddressOf _MouseUp
        Catch moEx As Exception
            LogError("_RegisterEvents", moEx)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds both skill toolbars for the new player and clears any toolbar selection. It then
    ''' moves the PlayerChanged subscription from the old player to the new one, so only the current
    ''' player's edits trigger rebinding.
    ''' </summary>
    Private Sub _CurrentPlayerChanged(ByVal voPlayerOld As Player, ByVal voPlayerNew As Player)
        Try
            Me._BindToolBarSkill1()
            Me._BindToolBarSkill2()

            Me.SelectToolbarSkill(Nothing)

            ' Each newly selected player is subscribed so that edits to it rebind both skill
            ' toolbars, and the previous one is released.
            If Not voPlayerOld Is Nothing Then RemoveHandler voPlayerOld.PlayerChanged, AddressOf _PlayerChanged
            AddHandler voPlayerNew.PlayerChanged, AddressOf _PlayerChanged
        Catch ex As Exception
            LogError("_PlayerChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for edits to the current player and rebinds both toolbars, so slots show the player's
    ''' current skills.
    ''' </summary>
    Private Sub _PlayerChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me._BindToolBarSkill1()
            Me._BindToolBarSkill2()
        Catch ex As Exception
            LogError("_PlayerChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' A change to skill locks rebinds both toolbars, whichever player or mode is active.
    ''' </summary>
    Private Sub _CurrentSkillLockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me._BindToolBarSkill1()
            Me._BindToolBarSkill2()
        Catch ex As Exception
            LogError("_CurrentSkillLockChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Together with _TabUnloading, this swaps the highlight on a tab change: the new tab gets its
    ''' "_r" image here, and the old one gets its normal image there.
    ''' </summary>
    Private Sub _TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            Me._SetTabsPictureBox(viTabNew, True)
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    Private Sub _TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            Me._SetTabsPictureBox(viTabOld, False)
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Change the selected player
    ''' </summary>
    ''' <param name="viModeOld">Old Mode used</param>
    ''' <param name="viModeNew">New Mode used</param>
    Private Sub _CurrentModeChanged(ByVal viModeOld As AppMode, ByVal viModeNew As AppMode)
        Try
            ' Nothing is saved when leaving None, because there was no previous mode's data to
            ' store.
            If Not viModeOld = AppMode.None Then

                SaveAll()
            End If

            ' Only Account takes this branch. Teams and None both tick the team menu and search
            ' the team.
            If Current.Mode = AppMode.Account Then
                Me.oMenuModeTeam.Checked = False
                Me.oMenuModeAccount.Checked = True

                If Not Current.Account(False).Player(Current.Player.Name) Is Nothing Then
                    Current.Player = Current.Account(False).Player(Current.Player.Name)
                End If
            Else
                Me.oMenuModeAccount.Checked = False
                Me.oMenuModeTeam.Checked = True

                If Not Current.Team(False).Player(Current.Player.Name) Is Nothing Then
                    Current.Player = Current.Team(False).Player(Current.Player.Name)
                End If
            End If

            Me._BindTabs()
            Me._BindToolBarSkill1()
            Me._BindToolBarSkill2()

            Me._SetTabsPictureBox(Current.Tab, True)

        Catch ex As Exception
            LogError("_CurrentModeChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the full resource binding, so background, toolbar list, translated text and tabs are
    ''' applied again.
    ''' </summary>
    Private Sub _LangChanged(ByVal source As Object, ByVal e As EventArgs)
        Me._BindResources()
    End Sub
#End Region

#Region " Tabs "
    ''' <summary>
    ''' Tabs.Account resolves to the account or team button depending on the mode. A Tabs value not
    ''' listed here falls through, and the function returns Nothing.
    ''' </summary>
    Private Function _GetTabsPictureBox(ByVal viTabs As Tabs) As PictureBox
        Select Case viTabs
            Case Tabs.Account
                If Current.Mode = AppMode.Account Then
                    Return oTabAccount
                Else
                    Return oTabTeam
                End If
            Case Tabs.Character : Return oTabCharacter
            Case Tabs.Equipments : Return oTabEquipments
            Case Tabs.Skills : Return oTabSkills
            Case Tabs.Map : Return oTabMap
        End Select
    End Function

    ''' <summary>
    ''' A selected tab uses the image name with "_r" appended; for example, a selected Character tab
    ''' loads "btn_character_r". Each button's width is set from its image so that _OrderTabs can
    ''' pack the buttons edge to edge. In Account mode only the account button is redrawn for
    ''' Tabs.Account, and the team button is left as it was.
    ''' </summary>
    Private Sub _SetTabsPictureBox(ByVal viTabs As Tabs, ByVal vbSelected As Boolean)
        Dim sSuffix As String = ""
        If vbSelected Then sSuffix = "_r"

        Select Case viTabs
            Case Tabs.Account
                If Current.Mode = AppMode.Account Then
                    oTabAccount.Image = PriraFen.ImageManager.GetImage("btn_account" & sSuffix)
                    oTabAccount.Width = oTabAccount.Image.Width
                Else
                    oTabTeam.Image = PriraFen.ImageManager.GetImage("btn_teams" & sSuffix)
                    oTabTeam.Width = oTabTeam.Image.Width
                End If
            Case Tabs.Character
                oTabCharacter.Image = PriraFen.ImageManager.GetImage("btn_character" & sSuffix)
                oTabCharacter.Width = oTabCharacter.Image.Width
            Case Tabs.Equipments
                oTabEquipments.Image = PriraFen.ImageManager.GetImage("btn_equipments" & sSuffix)
                oTabEquipments.Width = oTabEquipments.Image.Width
            Case Tabs.Skills
                oTabSkills.Image = PriraFen.ImageManager.GetImage("btn_skills" & sSuffix)
                oTabSkills.Width = oTabSkills.Image.Width
            Case Tabs.Map
                oTabMap.Image = PriraFen.ImageManager.GetImage("btn_map" & sSuffix)
                oTabMap.Width = oTabMap.Image.Width
        End Select
    End Sub

    ''' <summary>
    ''' Images and widths are set first because _OrderTabs positions the buttons from those widths.
    ''' The display order is set only by the sequence added to _oTabs, not by the order of the image
    ''' calls above.
    ''' </summary>
    Private Sub _BindTabs()
        Try
            Me._SetTabsPictureBox(Tabs.Account, Current.Tab = Tabs.Account)
            Me._SetTabsPictureBox(Tabs.Character, Current.Tab = Tabs.Character)
            Me._SetTabsPictureBox(Tabs.Equipments, Current.Tab = Tabs.Equipments)
            Me._SetTabsPictureBox(Tabs.Map, Current.Tab = Tabs.Map)
            Me._SetTabsPictureBox(Tabs.Skills, Current.Tab = Tabs.Skills)

            _oTabs.Clear()
            Me._oTabs.Add(Tabs.Account)
            Me._oTabs.Add(Tabs.Character)
            Me._oTabs.Add(Tabs.Equipments)
            Me._oTabs.Add(Tabs.Skills)
            Me._oTabs.Add(Tabs.Map)
            Me._OrderTabs(Me._oTabs)
        Catch ex As Exception
            LogError("_BindTabs", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places the buttons in list order from x = 20 at y = 2, each one right after the previous.
    ''' For example, widths 80 and 90 put the first two buttons at x = 20 and x = 100, and the third
    ''' at x = 190. Each button's Tag holds its tab for oTab_Click.
    ''' </summary>
    Private Sub _OrderTabs(ByVal voTabs As ArrayList)
        Dim iX As Integer = 20
        Dim iY As Integer = 2

        Try
            For Each iTab As Tabs In voTabs
                Dim oPicture As PictureBox = Me._GetTabsPictureBox(iTab)
                oPicture.Tag = iTab
                oPicture.Location = New System.Drawing.Point(iX, iY)
                iX += oPicture.Width
            Next

            ' The Account entry shows exactly one of the account and team buttons, chosen by mode.
            ' In None mode both stay hidden.
            Me.oTabAccount.Visible = (voTabs.Contains(Tabs.Account) AndAlso Current.Mode = AppMode.Account)
            Me.oTabCharacter.Visible = voTabs.Contains(Tabs.Character)
            Me.oTabEquipments.Visible = voTabs.Contains(Tabs.Equipments)
            Me.oTabSkills.Visible = voTabs.Contains(Tabs.Skills)
            Me.oTabMap.Visible = voTabs.Contains(Tabs.Map)
            Me.oTabTeam.Visible = (voTabs.Contains(Tabs.Account) AndAlso Current.Mode = AppMode.Teams)

        Catch ex As Exception
            LogError("_BindTabs", ex)
        End Try
    End Sub

    Private Sub oTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oTabAccount.Click, _
        oTabCharacter.Click, oTabEquipments.Click, oTabSkills.Click, oTabTeam.Click, oTabMap.Click

        ' The Tag set by _OrderTabs identifies the tab. Current.Tab is assigned only when the
        ' clicked tab differs from the current one.
        If CInt(CType(sender, PictureBox).Tag) <> Current.Tab Then
            Current.Tab = CType(CType(sender, PictureBox).Tag, Tabs)
        End If
    End Sub
#End Region

#Region "Cursor"
    ''' <summary>
    ''' A press on a skill in the grid clears _imgSkillFrom, shows the pressed skill as the cursor
    ''' and removes any toolbar selection.
    ''' </summary>
    Private Sub oSkillGrid_OnSkillMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        _imgSkillFrom = Nothing
        Me.SetCursor(Current.Skill.Code)

        Me.SelectToolbarSkill(Nothing)
    End Sub

    Private Sub SetCursor(ByVal vsSkillCode As String)
        ' A Nothing or empty code restores the default cursor. Only Account mode passes the loaded
        ' account to GetCursor.
        If IsNothing(vsSkillCode) OrElse vsSkillCode.Length = 0 Then
            Me.Cursor = Cursors.Default
        Else
            If Current.Mode = AppMode.Account Then
                Me.Cursor = PriraFen.ImageManager.GetCursor(vsSkillCode, Current.Account(False))
            Else
                Me.Cursor = PriraFen.ImageManager.GetCursor(vsSkillCode)
            End If
        End If
    End Sub
#End Region

End Class
