' Implements the skills tab: it narrows the full skill listing by lock state, selected campaigns,
' keywords and character attributes, then shows the result in oSkillDatagrid. Keyword, list,
' icon-size, lock, radio and mode changes go through _PerformSearch, which runs _Search on a
' background thread; if a search is still running, it sets _bRestartSearch instead, and that
' thread runs one more pass when it finishes. _Search reads and writes controls through Me.Invoke.
' Handlers are attached at three points: once on Load, on each tab load through _RegisterEvents,
' and around each rebind, where they are detached so that filling a control starts no search.
' Visibility follows TabLoading and TabUnloading.
Imports PriraFen
Imports System.Globalization
Imports System.Threading

Public Class ucTabSkills
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set by _PerformSearch while a search thread is alive; _Search clears it and runs again, so a
    ''' burst of changes collapses into at most one extra pass.
    ''' </summary>
    Private _bRestartSearch As Boolean        ' Flag if search needs to be restarted after search
    ''' <summary>
    ''' Set to Nothing on tab unload without stopping the thread, so the next _PerformSearch starts
    ''' a new thread.
    ''' </summary>
    Private _oSearchThread As Thread            ' Thread for the search

    ''' <summary>
    ''' The classes the attribute lists were last bound for; _TabLoading compares them with the
    ''' player's classes and rebinds only the list whose class changed.
    ''' </summary>
    Private _iPrimaryClass As PlayerClassType                ' Primary class
    Private _iSecondaryClass As PlayerClassType              ' Secondary class
    ''' <summary>
    ''' Kept apart from the checkboxes so _BindSearchControls can restore their state on each tab
    ''' load.
    ''' </summary>
    Private _bSearchSkillsLocked As Boolean = True        ' Flag to search locked skills
    Private _bSearchSkillsUnlocked As Boolean = True      ' Flag to search unlocked skills

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

#End Region

#Region " Form Load "
    Private Sub ucTabSkills_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' These application-wide handlers are attached once for the control's lifetime, unlike
            ' the per-tab ones in _RegisterEvents. All ten class checkboxes share one handler.
            AddHandler Current.TabLoading, AddressOf _TabLoading
            AddHandler Current.SearchSkill, AddressOf _SkillSearch
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
            AddHandler CurrentCampaign.CampaignChanged, AddressOf _CurrentCampaignChanged
            AddHandler chkAssassin.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkElementalist.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkMesmer.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkMonk.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkNecromancer.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkRitualist.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkRanger.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkWarrior.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkDervish.CheckedChanged, AddressOf chkClass_CheckedChanged
            AddHandler chkParagon.CheckedChanged, AddressOf chkClass_CheckedChanged

            _BindIconSize()
            _BindResources()

            ' radAllClasses_CheckedChanged is not attached until the first tab load, so it is
            ' called by hand to apply the saved all-classes choice. That call also starts a search
            ' and saves the config again.
            If Database.CurrentConfig.SkillAllClass Then
                radAllClasses.Checked = True
                radAllClasses_CheckedChanged(radAllClasses, Nothing)
            End If
        Catch ex As Exception
            LogError("Load", ex)
        End Try
    End Sub

#End Region

#Region " Binding "
    Private Sub _BindResources()
        Try
            SetFormBaseColor(Me.Controls)

            Me.BackColor = BackColorBox
            ' Hidden until _TabLoading shows it for the skills tab.
            Me.Visible = False
            ' Owner drawing hands the painting of both attribute lists to ColoredListBox_DrawItem.
            lstPrimary.DrawMode = DrawMode.OwnerDrawFixed
            lstSecondary.DrawMode = DrawMode.OwnerDrawFixed
            cmdClearPrimary.Font = FontSmall
            cmdClearSecondary.Font = FontSmall
            _BindTranslatedRessource()
            SetFormBaseColor(panelAllClasses.Controls)
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindTranslatedRessource()
        lblIconSize.Text = Language.GetText("globalIconSize")
        ' The icon size list is rebuilt because its item names are translated.
        _BindIconSize()
        lblKeywords.Text = Language.GetText("globalKeywords")
        radCharacterClasses.Text = Language.GetText("globalCharacterClasses")
        radAllClasses.Text = Language.GetText("globalAllClasses")
        chkSkillsLocked.Text = Language.GetText("globalSkillsLocked")
        chkSkillsUnlocked.Text = Language.GetText("globalSkillsUnlocked")
        cmdClearPrimary.Text = Language.GetText("globalClear")
        cmdClearSecondary.Text = cmdClearPrimary.Text
        lblPrimary.Text = Language.GetText("globalPrimary")
        lblSecondary.Text = Language.GetText("globalSecondary")
        ' Class checkbox captions come from the database class names, not from the language texts.
        chkAssassin.Text = _
            Database.PlayerClass(PlayerClassType.Assassin).Name
        chkElementalist.Text = _
            Database.PlayerClass(PlayerClassType.Elementalist).Name
        chkMesmer.Text = _
            Database.PlayerClass(PlayerClassType.Mesmer).Name
        chkMonk.Text = _
            Database.PlayerClass(PlayerClassType.Monk).Name
        chkNecromancer.Text = _
            Database.PlayerClass(PlayerClassType.Necromancer).Name
        chkRitualist.Text = _
            Database.PlayerClass(PlayerClassType.Ritualist).Name
        chkRanger.Text = _
            Database.PlayerClass(PlayerClassType.Ranger).Name
        chkWarrior.Text = _
            Database.PlayerClass(PlayerClassType.Warrior).Name
        chkDervish.Text = _
            Database.PlayerClass(PlayerClassType.Dervish).Name
        chkParagon.Text = _
            Database.PlayerClass(PlayerClassType.Paragon).Name
    End Sub

    ''' <summary>
    ''' Called both directly on Load and through _BindTranslatedRessource. Removing the handler
    ''' first keeps it attached only once, however often this runs.
    ''' </summary>
    Private Sub _BindIconSize()
        Try
            ' Detached while the list is refilled so that setting SelectedIndex neither saves the
            ' config nor starts a search.
            RemoveHandler lstIconSize.SelectedIndexChanged, AddressOf Me.lstIconSize_SelectedIndexChanged
            lstIconSize.Items.Clear()
            Dim oListItem As ListItem = New ListItem(Language.GetText("globalSmall"), 20, Config.GridIconSize.Small)
            lstIconSize.Items.Add(oListItem)
            oListItem = New ListItem(Language.GetText("globalMedium"), 40, Config.GridIconSize.Medium)
            lstIconSize.Items.Add(oListItem)
            oListItem = New ListItem(Language.GetText("globalLarge"), 60, Config.GridIconSize.Large)
            lstIconSize.Items.Add(oListItem)

            lstIconSize.DisplayMember = "Name"
            lstIconSize.ValueMember = "Code"
            ' The saved IconSize is used as the list index, so the three items must stay in the
            ' order Small, Medium, Large to match it.
            lstIconSize.SelectedIndex = Database.CurrentConfig.IconSize
            AddHandler lstIconSize.SelectedIndexChanged, AddressOf Me.lstIconSize_SelectedIndexChanged
        Catch ex As Exception
            LogError("_BindIconSize", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the primary list with the primary class's attributes and selects all of them, so a
    ''' newly bound class shows all of its skills.
    ''' </summary>
    Private Sub _BindPrimary()
        Dim iIndex As Int32 = 0
        Dim oAttribute As PlayerAttribute
        Try
            ' Detached so each SetSelected in the loop does not start a search.
            RemoveHandler lstPrimary.SelectedIndexChanged, AddressOf Me.lstPrimary_SelectedIndexChanged
            _iPrimaryClass = Current.Player.PrimaryClass
            lstPrimary.Items.Clear()
            For Each oAttribute In Database.PlayerClass(_iPrimaryClass).PlayerAttributes
                lstPrimary.Items.Add(oAttribute)
                ' Every attribute starts selected; iIndex is the index of the item just added.
                lstPrimary.SetSelected(iIndex, True)
                iIndex += 1
            Next

            lstPrimary.DisplayMember = "Name"
            lstPrimary.ValueMember = "Code"
            AddHandler lstPrimary.SelectedIndexChanged, AddressOf Me.lstPrimary_SelectedIndexChanged
        Catch ex As Exception
            LogError("_BindPrimary", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like _BindPrimary for the secondary class, with every attribute selected.
    ''' </summary>
    Private Sub _BindSecondary()
        Dim iIndex As Int32 = 0
        Dim oAttribute As PlayerAttribute
        Try
            RemoveHandler lstSecondary.SelectedIndexChanged, AddressOf Me.lstSecondary_SelectedIndexChanged
            _iSecondaryClass = Current.Player.SecondaryClass()
            lstSecondary.Items.Clear()
            For Each oAttribute In Database.PlayerClass(_iSecondaryClass).PlayerAttributes
                lstSecondary.Items.Add(oAttribute)
                lstSecondary.SetSelected(iIndex, True)
                iIndex += 1
            Next

            lstSecondary.DisplayMember = "Name"
            lstSecondary.ValueMember = "Code"
            AddHandler lstSecondary.SelectedIndexChanged, AddressOf Me.lstSecondary_SelectedIndexChanged
        Catch ex As Exception
            LogError("_BindSecondary", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The lock boxes are shown only in account mode, matching _Search, which ignores them in other
    ''' modes.
    ''' </summary>
    Private Sub _BindSearchControls()
        Try
            If Current.Mode = AppMode.Account Then
                chkSkillsLocked.Visible = True
                chkSkillsUnlocked.Visible = True
            Else
                chkSkillsLocked.Visible = False
                chkSkillsUnlocked.Visible = False
            End If

            ' Each box is set from its field with its handler detached, so restoring the state
            ' starts no search and does not overwrite the field.
            RemoveHandler chkSkillsLocked.CheckedChanged, AddressOf chkSkillsLocked_CheckedChanged
            chkSkillsLocked.Checked = _bSearchSkillsLocked
            AddHandler chkSkillsLocked.CheckedChanged, AddressOf chkSkillsLocked_CheckedChanged

            RemoveHandler chkSkillsUnlocked.CheckedChanged, AddressOf chkSkillsUnlocked_CheckedChanged
            chkSkillsUnlocked.Checked = _bSearchSkillsUnlocked
            AddHandler chkSkillsUnlocked.CheckedChanged, AddressOf chkSkillsUnlocked_CheckedChanged
        Catch ex As Exception
            LogError("_BindSearchControls", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the handlers that should only run while the skills tab is shown. _UnregisterEvents
    ''' removes the unload and radio handlers again, so they stay paired across tab switches.
    ''' </summary>
    Private Sub _RegisterEvents()
        Try
            AddHandler Current.TabUnloading, AddressOf _TabUnloading
            ' The mode and lock handlers stay attached while the tab is hidden, so they are removed
            ' first rather than added again on each load.
            RemoveHandler Current.CurrentModeChanged, AddressOf _CurrentModeChanged
            AddHandler Current.CurrentModeChanged, AddressOf _CurrentModeChanged

            ' Both radio buttons raise CheckedChanged when the choice changes; each handler acts
            ' only when its own button becomes checked.
            AddHandler radAllClasses.CheckedChanged, AddressOf radAllClasses_CheckedChanged
            AddHandler radCharacterClasses.CheckedChanged, AddressOf radCharacterClasses_CheckedChanged

            RemoveHandler Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged
            AddHandler Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    Private Sub _UnregisterEvents()
        Try
            RemoveHandler Current.TabUnloading, AddressOf _TabUnloading

            RemoveHandler radAllClasses.CheckedChanged, AddressOf radAllClasses_CheckedChanged
            RemoveHandler radCharacterClasses.CheckedChanged, AddressOf radCharacterClasses_CheckedChanged
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

#End Region

#Region " Mouse handlers "
    ''' <summary>
    ''' Makes the pressed skill both the current and the dragged skill, then passes the mouse event
    ''' on through Current so that other views can react, for example to start a drag.
    ''' </summary>
    Private Sub oSkillDatagrid_OnSkillMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs) Handles oSkillDatagrid.OnSkillMouseDown
        Try
            Current.Skill = oSkillDatagrid.SelectedSkill
            Current.SkillDrag = oSkillDatagrid.SelectedSkill
            Current.RaiseOnSkillMouseDown(e)
        Catch ex As Exception
            LogError("oSkillDatagrid_OnSkillMouseDown", ex)
        End Try
    End Sub

    Private Sub oSkillDatagrid_OnSkillMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs) Handles oSkillDatagrid.OnSkillMouseUp
        Current.RaiseOnSkillMouseUp(e)
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Runs for every tab switch but acts only when the skills tab becomes active. It attaches
    ''' per-tab handlers, rebinds what changed, and searches only if the grid is empty.
    ''' </summary>
    Private Sub _TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabNew = Tabs.Skills Then
                _RegisterEvents()

                If Current.Player.PrimaryClass <> _iPrimaryClass Then _BindPrimary()

                If Current.Player.SecondaryClass <> _iSecondaryClass Then _BindSecondary()

                _BindSearchControls()

                ' A grid that already holds results keeps them, so leaving and returning to the
                ' tab does not search again.
                If oSkillDatagrid.DataSource Is Nothing OrElse oSkillDatagrid.DataSource.Count = 0 Then _PerformSearch()

                Me.Visible = True
            End If
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only acts when leaving the skills tab. The mode and lock handlers stay attached.
    ''' </summary>
    Private Sub _TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabOld = Tabs.Skills Then
                Me._oSearchThread = Nothing
                _UnregisterEvents()
                Me.Visible = False
            End If
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lock filtering and the lock box visibility depend on the mode, so both are refreshed and the
    ''' search rerun.
    ''' </summary>
    Private Sub _CurrentModeChanged(ByVal viModeOld As AppMode, ByVal viModeNew As AppMode)
        Try
            _BindSearchControls()
            _PerformSearch()
        Catch ex As Exception
            LogError("_CurrentModeChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' With exactly one lock box checked, the result set depends on lock state, so the search is
    ''' rerun and the scroll position restored around it. With both boxes checked, the set is
    ''' unchanged and a repaint shows the new lock marks.
    ''' </summary>
    Private Sub _CurrentSkillLockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (Me.chkSkillsLocked.Checked AndAlso Not Me.chkSkillsUnlocked.Checked) OrElse (Not chkSkillsLocked.Checked AndAlso Me.chkSkillsUnlocked.Checked) Then
                Dim iScrollValue As Integer = oSkillDatagrid._oScrollBar.Value
                _PerformSearch()
                oSkillDatagrid._oScrollBar.Value = iScrollValue
                oSkillDatagrid.Refresh()
            Else
                oSkillDatagrid.Refresh()
            End If
        Catch ex As Exception
            LogError("_CurrentSkillLockChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Repaints, then reapplies every translated caption and the icon size names.
    ''' </summary>
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Refresh()
        _BindTranslatedRessource()
    End Sub

    ''' <summary>
    ''' Runs _Search directly on the UI thread rather than through _PerformSearch. Its Invoke calls
    ''' then run inline on that same thread.
    ''' </summary>
    Private Sub _CurrentCampaignChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _Search()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entry point for a search requested from elsewhere: it switches to the skills tab if needed,
    ''' then searches for the given text.
    ''' </summary>
    Private Sub _SkillSearch(ByVal vsSearch As String)
        If Current.Tab <> Tabs.Skills Then
            Current.Tab = Tabs.Skills
        End If
        ' Setting Text raises TextChanged, and so a search, only when the text differs. The
        ' explicit call below covers an unchanged text; a duplicate request only sets the restart
        ' flag.
        txtKeywords.Text = vsSearch
        _PerformSearch()
    End Sub

    Private Sub txtKeywords_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeywords.TextChanged
        Try
            _PerformSearch()
        Catch ex As Exception
            LogError("txtKeywords_TextChanged", ex)
        End Try
    End Sub

#Region "Controls events"
    Private Sub lstIconSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The stored size is saved before the search, so the new search reads the new pixel
            ' size from the selected item.
            Database.CurrentConfig.IconSize = DirectCast(lstIconSize.SelectedItem, ListItem).IconSize
            Database.SaveConfig()
            _PerformSearch()
        Catch ex As Exception
            LogError("txtKeywords_TextChanged", ex)
        End Try
    End Sub

    Private Sub lstPrimary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPrimary.SelectedIndexChanged
        Try
            _PerformSearch()
        Catch ex As Exception
            LogError("lstPrimary_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub lstSecondary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSecondary.SelectedIndexChanged
        Try
            _PerformSearch()
        Catch ex As Exception
            LogError("lstSecondary_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the primary and secondary attribute lists, hides the class panel, searches with the
    ''' character-class filter, and saves the choice.
    ''' </summary>
    Private Sub radCharacterClasses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If DirectCast(sender, RadioButton).Checked Then
                lstPrimary.Visible = True
                lstSecondary.Visible = True
                cmdClearPrimary.Visible = True
                cmdClearSecondary.Visible = True
                lblPrimary.Visible = True
                lblSecondary.Visible = True
                panelAllClasses.Visible = False
                _PerformSearch()
                Database.CurrentConfig.SkillAllClass = False
                Database.SaveConfig()
            End If
        Catch ex As Exception
            LogError("radCharacterClasses_CheckedChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of radCharacterClasses_CheckedChanged: it shows the class checkbox panel instead
    ''' of the attribute lists and saves SkillAllClass as True.
    ''' </summary>
    Private Sub radAllClasses_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If DirectCast(sender, RadioButton).Checked Then
                lstPrimary.Visible = False
                lstSecondary.Visible = False
                cmdClearPrimary.Visible = False
                cmdClearSecondary.Visible = False
                lblPrimary.Visible = False
                lblSecondary.Visible = False
                panelAllClasses.Visible = True
                _PerformSearch()
                Database.CurrentConfig.SkillAllClass = True
                Database.SaveConfig()
            End If
        Catch ex As Exception
            LogError("radAllClasses_CheckedChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the selection raises SelectedIndexChanged and so a search. With both lists cleared,
    ''' the filter keeps only skills with the None attribute.
    ''' </summary>
    Private Sub cmdClearPrimary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearPrimary.Click
        lstPrimary.SelectedIndex = -1
    End Sub

    Private Sub cmdClearSecondary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearSecondary.Click
        lstSecondary.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Stores the choice for _BindSearchControls, then searches.
    ''' </summary>
    Private Sub chkSkillsLocked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _bSearchSkillsLocked = DirectCast(sender, CheckBox).Checked
        _PerformSearch()
    End Sub

    Private Sub chkSkillsUnlocked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _bSearchSkillsUnlocked = DirectCast(sender, CheckBox).Checked
        _PerformSearch()
    End Sub

#End Region

#Region "Search"
    ''' <summary>
    ''' Builds the result in stages, each narrowing the previous list: lock state, campaign,
    ''' keywords, then attribute types. Usually it runs on the thread started by _PerformSearch, but
    ''' class and campaign changes call it on the UI thread.
    ''' </summary>
    Private Sub _Search()
        Dim oSkillResult As ArrayList
        Dim oSkills As IList
        Dim oSkillFilter As System.Collections.Specialized.StringCollection = New System.Collections.Specialized.StringCollection
        Dim oAttribute As PlayerAttribute
        Dim oSkill As Skill
        Dim oAccount As Account

        Try
            ' Lock state is only known in account mode; in other modes the grid gets no account.
            If Current.Mode = AppMode.Account Then
                oAccount = Current.Account(False)
            End If

            ' The controls are read and set on the tab's own thread; the filtering stays on the search thread.
            Me.Invoke(New MethodInvoker(Sub()
                oSkillDatagrid.Account = oAccount
                oSkillDatagrid.PixelPerSkill = DirectCast(lstIconSize.SelectedItem, ListItem).Size
            End Sub))
            ' Filtering Lock/unlocked skills
            If Current.Mode = AppMode.Teams OrElse _
                    (Me.chkSkillsLocked.Checked AndAlso Me.chkSkillsUnlocked.Checked) Then
                ' Teams mode, or both boxes checked, keeps the whole listing. For example, only
                ' Unlocked checked keeps the skills whose IsSkillLock is False, and neither box
                ' checked gives an empty list.
                oSkills = Database.SkillListing.Values
            ElseIf Me.chkSkillsLocked.Checked = False AndAlso _
                Me.chkSkillsUnlocked.Checked Then
                oSkills = New ArrayList
                For Each oSkill In Database.SkillListing.Values
                    If Current.Account(False).IsSkillLock(oSkill.Code) = False Then oSkills.Add(oSkill)
                Next
            ElseIf Me.chkSkillsLocked.Checked AndAlso _
                Not Me.chkSkillsUnlocked.Checked Then
                oSkills = New ArrayList
                For Each oSkill In Database.SkillListing.Values
                    If Current.Account(False).IsSkillLock(oSkill.Code) Then oSkills.Add(oSkill)
                Next
            Else
                oSkills = New ArrayList
            End If

            ' Filtering Single Player Campaign
            If Not CurrentCampaign.Selected(Campaign.Prophecies) OrElse _
                    Not CurrentCampaign.Selected(Campaign.Nightfall) OrElse _
                    Not CurrentCampaign.Selected(Campaign.Factions) OrElse _
                    Not CurrentCampaign.Selected(Campaign.Core) Then
                ' Entered only when at least one of the four campaigns is deselected. For example,
                ' with Factions deselected, every skill whose Campaign is Factions is dropped. The
                ' 800 is only an initial capacity.
                Dim oSkillsTmp As ArrayList = New ArrayList(800)
                For Each oSkill In oSkills
                    If CurrentCampaign.Selected(oSkill.Campaign) Then
                        oSkillsTmp.Add(oSkill)
                    End If
                Next
                oSkills = oSkillsTmp
            End If

            ' The keyword text is fetched on the UI thread through Invoke before FilterEx runs on
            ' the current thread.
            oSkillResult = PriraFen.Search.FilterEx(oSkills, CStr(Me.Invoke(New Func(Of String)(Function() Me.txtKeywords.Text))))

            ' Filtering skills for character classes
            If radCharacterClasses.Checked Then
                ' The selected items are copied into a new ArrayList on the UI thread, so the loop
                ' walks a snapshot rather than the live collection.
                For Each oAttribute In CType(Me.Invoke(New Func(Of ArrayList)(Function() New ArrayList(lstPrimary.SelectedItems))), ArrayList)
                    oSkillFilter.Add(oAttribute.Type.ToString)
                Next
                For Each oAttribute In CType(Me.Invoke(New Func(Of ArrayList)(Function() New ArrayList(lstSecondary.SelectedItems))), ArrayList)
                    oSkillFilter.Add(oAttribute.Type.ToString)
                Next
                ' Passive skills are always displayed
                oSkillFilter.Add(PlayerAttributeType.None.ToString)

            Else
                ' Filtering skills for all classes checked in panelAllClasses
                Dim oTmpHashTable As Hashtable = New Hashtable

                ' Each class is added at most once, so Hashtable.Add never meets a duplicate key
                ' here.
                If chkAssassin.Checked = True Then oTmpHashTable.Add(PlayerClassType.Assassin, Nothing)
                If chkElementalist.Checked = True Then oTmpHashTable.Add(PlayerClassType.Elementalist, Nothing)
                If chkMesmer.Checked = True Then oTmpHashTable.Add(PlayerClassType.Mesmer, Nothing)
                If chkMonk.Checked = True Then oTmpHashTable.Add(PlayerClassType.Monk, Nothing)
                If chkNecromancer.Checked = True Then oTmpHashTable.Add(PlayerClassType.Necromancer, Nothing)
                If chkRitualist.Checked = True Then oTmpHashTable.Add(PlayerClassType.Ritualist, Nothing)
                If chkRanger.Checked = True Then oTmpHashTable.Add(PlayerClassType.Ranger, Nothing)
                If chkWarrior.Checked = True Then oTmpHashTable.Add(PlayerClassType.Warrior, Nothing)
                If chkParagon.Checked = True Then oTmpHashTable.Add(PlayerClassType.Paragon, Nothing)
                If chkDervish.Checked = True Then oTmpHashTable.Add(PlayerClassType.Dervish, Nothing)
                ' Passive skills are always displayed
                oTmpHashTable.Add(PlayerClassType.All, Nothing)

                ' Collects the attribute types of every checked class plus All.
                For Each oAttribute In Database.PlayerAttributeListing.Values
                    ' An attribute's type enters the filter when its class is checked or is All.
                    ' For example, with only Monk checked, the filter holds the Monk attribute
                    ' types plus those belonging to All.
                    If oTmpHashTable.ContainsKey(oAttribute.PlayerClassType) Then
                        oSkillFilter.Add(oAttribute.Type.ToString)
                    End If
                Next
            End If

            ' Keeps the keyword results whose attribute type name appears in oSkillFilter; the
            ' names come from the enum's ToString.
            oSkillResult = SkillFilter.FilterAttributeType(oSkillResult, oSkillFilter)

            ' The grid's data source is replaced and repainted on the UI thread.
            Me.Invoke(New MethodInvoker(Sub()
                oSkillDatagrid.DataSource = oSkillResult
                oSkillDatagrid.Refresh()
            End Sub))
            ' A request that arrived during this pass is served by one more pass on the same
            ' thread. Any further requests during that pass set the flag again.
            If _bRestartSearch Then
                _bRestartSearch = False
                _Search()
            End If
        Catch ex As Exception
            LogError("_Search", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new search thread only when none exists or the last one has stopped; otherwise it
    ''' marks the running search for one more pass.
    ''' </summary>
    Private Sub _PerformSearch()
        Try
            If Not IsNothing(_oSearchThread) AndAlso _oSearchThread.ThreadState <> Threading.ThreadState.Stopped Then
                _bRestartSearch = True
            Else
                Me._oSearchThread = New Thread(AddressOf Me._Search)
                Me._oSearchThread.Name = "Search thread"
                ' A background thread, so one waiting on a closed window's thread does not keep the program open.
                Me._oSearchThread.IsBackground = True
                ' The search thread runs under the en-US culture, whatever the UI culture is.
                Me._oSearchThread.CurrentCulture = New CultureInfo("en-US")
                Me._oSearchThread.Start()
            End If
        Catch ex As Exception
            LogError("_PerformSearch", ex)
        End Try
    End Sub
#End Region

#Region "Contextmenu"
    ''' <summary>
    ''' The single menu item toggles the current skill's lock, using the lock state at the moment
    ''' the menu opens.
    ''' </summary>
    Private Sub oContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles oContextMenu.Popup
        Try
            ' The menu is rebuilt only in account mode, where an account with lock state is
            ' available.
            If Current.Mode = AppMode.Account Then
                oContextMenu.MenuItems.Clear()
                Current.Skill = oSkillDatagrid.SelectedSkill
                Dim oMenu As MenuItem
                If Current.Account(False).IsSkillLock(Current.Skill.Code) Then
                    oMenu = New MenuItem("Unlock " & Current.Skill.Name, AddressOf Current.UnlockSkill)
                Else
                    oMenu = New MenuItem("Lock " & Current.Skill.Name, AddressOf Current.LockSkill)
                End If
                oContextMenu.MenuItems.Add(oMenu)
            End If
        Catch ex As Exception
            LogError("oContextMenu_Popup", ex)
        End Try
    End Sub

#End Region

#Region "ColoredListBox"
    ''' <summary>
    ''' Paints each attribute item: the selection colour for selected items, otherwise the list's
    ''' own background, with the name in white at the item's top-left corner.
    ''' </summary>
    Private Sub ColoredListBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstPrimary.DrawItem, lstSecondary.DrawItem
        Dim box As ListBox = DirectCast(sender, ListBox)
        ' An empty list that takes the focus is drawn with index -1, which has no item.
        If e.Index = -1 Then Exit Sub
        Dim oAttribute As PlayerAttribute = DirectCast(box.Items(e.Index), PlayerAttribute)
        e.DrawBackground()
        Dim col As Color
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            col = ListBoxSelectItemColor
        Else
            col = box.BackColor
        End If
        Dim br As New SolidBrush(col)
        e.Graphics.FillRectangle(br, e.Bounds)
        ' The brush is created per item and disposed right after the fill.
        br.Dispose()
        e.Graphics.DrawString(oAttribute.Name, Me.Font, Brushes.White, e.Bounds.X, e.Bounds.Y)
        e.DrawFocusRectangle()
    End Sub

#End Region

    ''' <summary>
    ''' Hovering a skill makes it the current skill only when the config asks for info on mouse
    ''' over.
    ''' </summary>
    Private Sub oSkillDatagrid_OnSkillSelected(ByVal source As Object, ByVal e As System.EventArgs) Handles oSkillDatagrid.OnSkillSelected
        If Database.CurrentConfig.DisplayInfoMouseOver Then
            Current.Skill = oSkillDatagrid.SelectedSkill
        End If
    End Sub

    ''' <summary>
    ''' Called for each class checkbox. It runs _Search directly on the UI thread, bypassing the
    ''' restart flag used by _PerformSearch.
    ''' </summary>
    Private Sub chkClass_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _Search()
    End Sub

#End Region
End Class
