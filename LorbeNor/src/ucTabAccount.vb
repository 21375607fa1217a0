' Shows and edits the current account's faction, fame, rank and skill locks, alongside four mini
' player panels. On Load the control subscribes to tab and language events, binds translated text
' and hides itself. When the account tab loads in account mode, _TabLoading attaches the
' skill-lock and account-change handlers, binds the account and players, then shows the control;
' _TabUnloading detaches those handlers and hides it again. An account switch moves the
' AccountChanged subscription from the old account to the new one. The skill list in
' _oCurrentSearch feeds the grid and sets the lock/unlock button's state.
Option Explicit On

Imports PriraFen
Imports PriraFen.Language
Imports PriraFen.Database
Imports PriraFen.Common

''' <summary>
''' Account tab. It stays hidden until its tab is loaded in account mode, and it listens to account
''' events only while that tab is active.
''' </summary>
Public Class ucTabAccount

#Region "Declarations"
    ''' <summary>
    ''' Skill list made by filtering SkillListing values with an empty search string; it is built on
    ''' the first _BindSkill and then kept, and its Count is compared with the account's unlock
    ''' count to label the all-skills button.
    ''' </summary>
    Private _oCurrentSearch As ArrayList
#End Region

#Region "Constructor"
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

#Region "Form-Events"

    Private Sub ucTabAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' These three subscriptions stay attached while other tabs are active, so the control
            ' can react later when the account tab is loaded or the language changes.
            AddHandler Current.TabLoading, AddressOf _TabLoading
            AddHandler Current.TabUnloading, AddressOf _TabUnloading
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
            _BindResources()

        Catch ex As Exception
            LogError("Load", ex)
        End Try
    End Sub

#End Region

#Region "Sub _BindResources"
    Private Sub _BindResources()
        Try
            SetFormBaseColor(Me.Controls)
            Me.BackColor = BackColorBox
            _BindTranslatedRessource()
            ' Stays hidden here; only _TabLoading makes it visible, and only in account mode.
            Me.Visible = False
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindTranslatedRessource()
        lblFaction.Text = GetText("globalFaction")
        lblFame.Text = GetText("globalFame")
        lblRank.Text = GetText("globalRank")
        ' The button label is translated text too, so a language change relabels it here. At load
        ' _oCurrentSearch is still Nothing, so the OrElse in _BindUnlockAll picks "Unlock" without
        ' reading Current.Account.
        _BindUnlockAll()
    End Sub

    Private Sub _BindMiniPlayer()
        Try
            ' Each panel's index is set before BindPlayer; panels 1 to 4 take indexes 0 to 3.
            oucMiniPlayer1.PlayerIndex = 0
            oucMiniPlayer1.BindPlayer()
            oucMiniPlayer2.PlayerIndex = 1
            oucMiniPlayer2.BindPlayer()
            oucMiniPlayer3.PlayerIndex = 2
            oucMiniPlayer3.BindPlayer()
            oucMiniPlayer4.PlayerIndex = 3
            oucMiniPlayer4.BindPlayer()
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindAccount()
        Try
            txtFaction.Text = Current.Account.Faction.ToString
            txtFame.Text = Current.Account.Fame.ToString
            _BindSkill()
            _BindUnlockAll()
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindUnlockAll()
        Try
            ' OrElse stops Count being read on Nothing. With 120 skills in the list, 120 unlocked
            ' skills give the Lock state and 119 give Unlock. The Tag carries that state for
            ' cmdUnlockAll_Click, because the Text is translated.
            If _oCurrentSearch Is Nothing OrElse Current.Account.SkillUnlockCount <> _oCurrentSearch.Count Then
                cmdUnlockAll.Text = GetText("globalUnlockAll")
                cmdUnlockAll.Tag = "Unlock"
            Else
                cmdUnlockAll.Text = GetText("globalLockAll")
                cmdUnlockAll.Tag = "Lock"
            End If
        Catch ex As Exception
            LogError("_BindUnlockAll", ex)
        End Try
    End Sub

    Private Sub _BindSkill()
        Try
            ' The grid is bound only once; when DataSource is already set, later calls leave
            ' oSkillDatagrid.Account and the list as they are.
            If oSkillDatagrid.DataSource Is Nothing Then
                oSkillDatagrid.Account = Current.Account
                oSkillDatagrid.PixelPerSkill = 40
                If _oCurrentSearch Is Nothing Then
                    _oCurrentSearch = PriraFen.Search.Filter(SkillListing.Values, "")
                End If
                oSkillDatagrid.DataSource = _oCurrentSearch
                oSkillDatagrid.Refresh()
            End If
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

#End Region

#Region "_RegisterEvents"
    Private Sub _RegisterEvents()
        Try
            ' Must stay in step with _UnregisterEvents, because each tab load runs this again and
            ' an unmatched AddHandler would make a handler run more than once per event.
            AddHandler Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged
            AddHandler Current.CurrentAccountChanged, AddressOf _CurrentAccountChanged
            AddHandler Current.Account.AccountChanged, AddressOf _AccountChanged
            oucMiniPlayer1.RegisterEvents()
            oucMiniPlayer2.RegisterEvents()
            oucMiniPlayer3.RegisterEvents()
            oucMiniPlayer4.RegisterEvents()
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    Private Sub _UnregisterEvents()
        Try
            RemoveHandler Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged
            RemoveHandler Current.CurrentAccountChanged, AddressOf _CurrentAccountChanged
            ' _CurrentAccountChanged keeps the AccountChanged subscription on whichever account is
            ' current, so removing it from Current.Account matches the one that was added.
            RemoveHandler Current.Account.AccountChanged, AddressOf _AccountChanged
            oucMiniPlayer1.UnregisterEvents()
            oucMiniPlayer2.UnregisterEvents()
            oucMiniPlayer3.UnregisterEvents()
            oucMiniPlayer4.UnregisterEvents()
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub
#End Region

#Region "SkillLockChanged"
    Private Sub oSkillDatagrid_OnSkillMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs) Handles oSkillDatagrid.OnSkillMouseDown
        Try
            ' The selected skill is stored both as the current skill and as the drag source before
            ' Current raises the shared mouse-down.
            Current.Skill = oSkillDatagrid.SelectedSkill
            Current.SkillDrag = oSkillDatagrid.SelectedSkill()
            Current.RaiseOnSkillMouseDown(e)
        Catch ex As Exception
            LogError("oSkillDatagrid_OnSkillMouseDown", ex)
        End Try
    End Sub

    Private Sub oSkillDatagrid_OnSkillMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs) Handles oSkillDatagrid.OnSkillMouseUp
        Current.RaiseOnSkillMouseUp(e)
    End Sub

    Private Sub _CurrentSkillLockChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Redraws the grid so changed lock states show.
            oSkillDatagrid.Refresh()
        Catch ex As Exception
            LogError("_CurrentSkillLockChanged", ex)
        End Try
    End Sub
#End Region

#Region "_TabLoading"
    Private Sub _TabLoading(ByVal viTabOld As LorbeNor.Tabs, ByVal viTabNew As LorbeNor.Tabs)
        Try
            ' Binding and registration happen only in account mode.
            If viTabNew = Tabs.Account AndAlso Current.Mode = AppMode.Account Then
                ' Handlers are attached before binding, and the control is shown last, so it
                ' appears with its data already filled.
                Me._RegisterEvents()
                Me._BindAccount()
                _BindMiniPlayer()
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    Private Sub _TabUnloading(ByVal viTabOld As LorbeNor.Tabs, ByVal viTabNew As LorbeNor.Tabs)
        Try
            ' Only the old tab is tested here, not the mode. If nothing was registered,
            ' RemoveHandler for a handler that is not attached does nothing.
            If viTabOld = Tabs.Account Then
                Me._UnregisterEvents()
                Me.Visible = False
            End If
        Catch ex As Exception
            LogError("_TabUnloading", ex)
        End Try
    End Sub
#End Region

#Region "_CurrentAccountChanged"
    Private Sub _CurrentAccountChanged(ByVal voAccountOld As Account, ByVal voAccountNew As Account)
        Try
            ' After an account switch, edits to the new account, and no longer the old one, rebind
            ' this tab.
            If Not voAccountOld Is Nothing Then RemoveHandler voAccountOld.AccountChanged, AddressOf _AccountChanged
            ' Attaches to Current.Account, which is expected to already be the new account when
            ' this event fires.
            AddHandler Current.Account.AccountChanged, AddressOf _AccountChanged
            _BindMiniPlayer()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub

    Private Sub _AccountChanged(ByVal source As System.Object, ByVal e As System.EventArgs)
        Try
            ' Any change to the account rebinds the text boxes, the unlock button and all four
            ' players.
            _BindAccount()
            _BindMiniPlayer()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub
#End Region

#Region "_CurrentLanguageChanged"
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _BindTranslatedRessource()
        oSkillDatagrid.Refresh()
    End Sub
#End Region

#Region "ContextMenu"
    Private Sub oContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles oContextMenu.Popup
        Try
            ' The menu is rebuilt on each popup with a single item for the selected skill; its
            ' labels use English literals rather than GetText.
            oContextMenu.MenuItems.Clear()
            Current.Skill = oSkillDatagrid.SelectedSkill()
            Dim oMenuItem As MenuItem
            ' The offered action is the opposite of the skill's current lock state, and the menu
            ' item calls Current's handler directly.
            If Current.Account.IsSkillLock(Current.Skill.Code) Then
                oMenuItem = New MenuItem("Unlock " & Current.Skill.Name, AddressOf Current.UnlockSkill)
            Else
                oMenuItem = New MenuItem("Lock " & Current.Skill.Name, AddressOf Current.LockSkill)
            End If
            oContextMenu.MenuItems.Add(oMenuItem)
        Catch ex As Exception
            LogError("oContextMenu_Popup", ex)
        End Try
    End Sub
#End Region

#Region "cmdUnlockAll"
    Private Sub cmdUnlockAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnlockAll.Click
        ' The Tag set by _BindUnlockAll chooses the action. Unlock passes every key in
        ' SkillListing and then saves the account; Lock calls SkillLockAll.
        If cmdUnlockAll.Tag.ToString() = "Unlock" Then
            If MsgBox(GetText("questionSureLockAll"), MsgBoxStyle.OkCancel, GetText("globalUnlockAll")) = MsgBoxResult.Ok Then
                Current.Account.SetSkillUnlock(SkillListing.Keys)
                SaveAccount(Current.Account)
            End If
        Else
            If MsgBox(GetText("questionSureLockAll"), MsgBoxStyle.OkCancel, GetText("globalLockAll")) = MsgBoxResult.Ok Then
                Current.Account.SkillLockAll()
            End If
        End If
        ' Relabels the button from the new unlock count; after Cancel it leaves the label
        ' unchanged.
        _BindUnlockAll()
    End Sub
#End Region

#Region "txtFame_TextChanged"
    Private Sub txtFame_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFame.TextChanged
        ' MaxLength 9 limits entry to nine characters.
        Current.Account.Fame = CleanNumber(txtFame.Text)
        ' Rank is read back after Fame is set, so the label follows each keystroke.
        lblRankValue.Text = Current.Account.Rank.ToString
    End Sub
#End Region

#Region "txtFaction_TextChanged"
    Private Sub txtFaction_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFaction.TextChanged
        ' CleanNumber turns the typed text into the value stored as the faction.
        Current.Account.Faction = CleanNumber(txtFaction.Text)
    End Sub
#End Region

End Class
