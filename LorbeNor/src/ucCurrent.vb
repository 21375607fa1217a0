' Displays and edits the current player of the shared Current object: the account or team name,
' the player list, classes, level, health and energy with regeneration arrows, skill and rune
' unlock counts, and the template text. Load subscribes to change events and loads images. Player
' data reaches the controls only through _BindCurrent, which calls the other bind methods in turn.
' Current.Mode decides whether account or team events are subscribed, and _BindMode swaps them.
' Edits go back to Current through the name box, the template box and the account box when it
' loses focus, while bKeyPress pauses rebinding during a typed rename.
Imports PriraFen

Public Class ucCurrent
    ''' <summary>
    ''' Set by KeyPress and cleared after TextChanged has assigned the new name, or at KeyUp when the
    ''' key changed no text. Any rebind raised during that assignment therefore still sees it set.
    ''' </summary>
    Private bKeyPress As Boolean = False
#Region "Form Events"
    ''' <summary>
    ''' Events are registered before images are loaded, and no player data is bound here. The labels
    ''' and list stay empty until a subscribed event runs _BindCurrent or another bind method.
    ''' </summary>
    Private Sub ucCurrent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            _RegisterEvents()
            _BindResources()
        Catch ex As Exception
            ' Both calls catch and log their own exceptions, so this handler only sees failures
            ' raised outside their Try blocks.
            LogError("_BindResources", ex)
        End Try
    End Sub
#End Region
#Region "Form Sub"

    Private Sub _BindResources()
        Try
            ' Sets the static look of the control: colours, background, bar images and hidden
            ' arrows. It reads nothing from Current.Player, so it can run before any player is
            ' bound.
            Call SetFormBaseColor(Controls)
            BackgroundImage = ImageManager.GetImage("box_character")
            imgTitle.BackColor = TitleColorApp

            'Healthbar
            imgBarHealth.Image = ImageManager.GetImage("bar_health")
            imgBarEnergy.Image = ImageManager.GetImage("bar_energy")

            lblHealth.Parent = imgBarHealth
            ' Centres the label on the bar.
            lblHealth.Location = New Point(CInt((imgBarHealth.Width / 2) - (lblHealth.Width / 2)), 0)
            lblHealth.BackColor = Color.Transparent
            lblEnergy.Parent = imgBarEnergy
            ' The label's parent is now the bar, so this location is relative to the bar, with y =
            ' 0 at its top. For example, a bar 201 wide and a label 40 wide give 100.5 - 20 =
            ' 80.5, which CInt rounds to the even value 80.
            lblEnergy.Location = New Point(CInt((imgBarEnergy.Width / 2) - (lblEnergy.Width / 2)), 0)
            lblEnergy.BackColor = Color.Transparent

            'Health (+) - Regeneration
            imgArrowHealthPlus1.Visible = False
            imgArrowHealthPlus2.Visible = False
            imgArrowHealthPlus3.Visible = False
            imgArrowHealthPlus4.Visible = False
            imgArrowHealthPlus5.Visible = False
            imgArrowHealthPlus6.Visible = False
            imgArrowHealthPlus7.Visible = False
            imgArrowHealthPlus8.Visible = False
            imgArrowHealthPlus9.Visible = False
            imgArrowHealthPlus10.Visible = False
            ' Every arrow starts hidden at load. From then on each row shows only the arrows that
            ' a _SetArrow call reaches and whose threshold the regeneration value meets.
            imgArrowHealthPlus1.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus2.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus3.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus4.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus5.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus6.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus7.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus8.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus9.Image = ImageManager.GetImage("arrow_health_plus")
            imgArrowHealthPlus10.Image = ImageManager.GetImage("arrow_health_plus")

            'Health (-) - Regeneration
            imgArrowHealthMinus1.Visible = False
            imgArrowHealthMinus2.Visible = False
            imgArrowHealthMinus3.Visible = False
            imgArrowHealthMinus4.Visible = False
            imgArrowHealthMinus5.Visible = False
            imgArrowHealthMinus6.Visible = False
            imgArrowHealthMinus7.Visible = False
            imgArrowHealthMinus8.Visible = False
            imgArrowHealthMinus9.Visible = False
            imgArrowHealthMinus10.Visible = False
            imgArrowHealthMinus1.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus2.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus3.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus4.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus5.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus6.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus7.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus8.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus9.Image = ImageManager.GetImage("arrow_health_Minus")
            imgArrowHealthMinus10.Image = ImageManager.GetImage("arrow_health_Minus")

            'Energy (-) - Regeneration
            imgArrowEnergyMinus1.Visible = False
            imgArrowEnergyMinus2.Visible = False
            imgArrowEnergyMinus3.Visible = False
            imgArrowEnergyMinus4.Visible = False
            imgArrowEnergyMinus5.Visible = False
            imgArrowEnergyMinus6.Visible = False
            imgArrowEnergyMinus7.Visible = False
            imgArrowEnergyMinus8.Visible = False
            imgArrowEnergyMinus9.Visible = False
            imgArrowEnergyMinus10.Visible = False
            imgArrowEnergyMinus1.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus2.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus3.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus4.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus5.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus6.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus7.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus8.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus9.Image = ImageManager.GetImage("arrow_energy_minus")
            imgArrowEnergyMinus10.Image = ImageManager.GetImage("arrow_energy_minus")

            'Energy (+) - Regeneration
            imgArrowEnergyPlus1.Visible = False
            imgArrowEnergyPlus2.Visible = False
            imgArrowEnergyPlus3.Visible = False
            imgArrowEnergyPlus4.Visible = False
            imgArrowEnergyPlus5.Visible = False
            imgArrowEnergyPlus6.Visible = False
            imgArrowEnergyPlus7.Visible = False
            imgArrowEnergyPlus8.Visible = False
            imgArrowEnergyPlus9.Visible = False
            imgArrowEnergyPlus10.Visible = False
            imgArrowEnergyPlus1.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus2.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus3.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus4.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus5.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus6.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus7.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus8.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus9.Image = ImageManager.GetImage("arrow_energy_plus")
            imgArrowEnergyPlus10.Image = ImageManager.GetImage("arrow_energy_plus")

        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub
    Private Sub _BindHealth()
        Try
            ' The label shows only MaxHealth, not current health.
            lblHealth.Text = Current.Player.MaxHealth.ToString
            ' One minus arrow is driven, with threshold -1. A HealthRegeneration of -2 or -1 shows
            ' it, and 0 or any positive value hides it.
            _SetArrowMinusHealth(imgArrowHealthMinus1, -1)
        Catch ex As Exception
            LogError("_BindHealthArrow", ex)
        End Try
    End Sub
    Private Sub _BindEnergy()
        Try
            lblEnergy.Text = Current.Player.MaxEnergy.ToString
            ' Arrows 1 to 5 are compared against thresholds 1 to 5, so an EnergyRegeneration of 3
            ' shows arrows 1 to 3 and hides 4 and 5. Arrows 6 to 10 are not touched here and keep
            ' the hidden state set in _BindResources.
            _SetArrowPlusEnergy(imgArrowEnergyPlus1, 1)
            _SetArrowPlusEnergy(imgArrowEnergyPlus2, 2)
            _SetArrowPlusEnergy(imgArrowEnergyPlus3, 3)
            _SetArrowPlusEnergy(imgArrowEnergyPlus4, 4)
            _SetArrowPlusEnergy(imgArrowEnergyPlus5, 5)
        Catch ex As Exception
            LogError("_BindEnergyArrow", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the arrow when EnergyRegeneration is at least viValue, so a row of calls with rising
    ''' thresholds lights a prefix of the row. A missing Current.Player throws, the exception is
    ''' logged, and the arrow keeps its previous visibility.
    ''' </summary>
    Private Sub _SetArrowPlusEnergy(ByVal imgArrow As PictureBox, ByVal viValue As Integer)
        Try
            If Current.Player.EnergyRegeneration >= viValue Then
                imgArrow.Visible = True
            Else
                imgArrow.Visible = False
            End If
        Catch ex As Exception
            LogError("_SetArrowPlusEnergy", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule as _SetArrowPlusEnergy, but it compares against HealthRegeneration.
    ''' </summary>
    Private Sub _SetArrowPlusHealth(ByVal imgArrow As PictureBox, ByVal viValue As Integer)
        Try
            If Current.Player.HealthRegeneration >= viValue Then
                imgArrow.Visible = True
            Else
                imgArrow.Visible = False
            End If
        Catch ex As Exception
            LogError("_SetArrowPlusHealth", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Here the comparison is reversed: the arrow shows when EnergyRegeneration is at or below
    ''' viValue. With negative thresholds, a value of -3 shows the arrows for -1, -2 and -3 but not
    ''' the one for -4.
    ''' </summary>
    Private Sub _SetArrowMinusEnergy(ByVal imgArrow As PictureBox, ByVal viValue As Integer)
        Try
            If Current.Player.EnergyRegeneration <= viValue Then
                imgArrow.Visible = True
            Else
                imgArrow.Visible = False
            End If
        Catch ex As Exception
            LogError("_SetArrowMinusEnergy", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reversed comparison against HealthRegeneration, as used by _BindHealth with threshold -1.
    ''' </summary>
    Private Sub _SetArrowMinusHealth(ByVal imgArrow As PictureBox, ByVal viValue As Integer)
        Try
            If Current.Player.HealthRegeneration <= viValue Then
                imgArrow.Visible = True
            Else
                imgArrow.Visible = False
            End If
        Catch ex As Exception
            LogError("_SetArrowMinusHealth", ex)
        End Try
    End Sub
    Private Sub _BindCurrent()
        Try
            ' While the user is typing a name the whole rebind is skipped, so the list is not
            ' cleared, refilled and reselected under the text being assigned to the player.
            If Not bKeyPress Then
                If Current.Mode = AppMode.Account Then
                    _BindAccount()
                Else
                    _BindTeam()
                End If

                ' Everything below assumes Current.Player is set. If it is Nothing, the first
                ' access throws, the exception is logged, and the controls keep their old values.
                lblLevelValue.Text = Current.Player.Level.ToString
                _BindLockCount()
                _BindHealth()
                _BindEnergy()
                _BindTranslatedRessource()
                ' Selected after _BindTranslatedRessource has refilled the list. Setting SelectedItem
                ' can raise SelectedIndexChanged, which assigns Current.Player again from the name in
                ' the list.
                txtNameValue.SelectedItem = Current.Player.Name

                ' Detached so the programmatic assignment is not written back to the player.
                RemoveHandler txtArenaNetTemplate.TextChanged, AddressOf txtArenaNetTemplate_TextChanged
                txtArenaNetTemplate.Text = Current.Player.ArenaNetTemplate
                AddHandler txtArenaNetTemplate.TextChanged, AddressOf txtArenaNetTemplate_TextChanged
            End If
        Catch ex As Exception
            LogError("_BindCurrent", ex)
        End Try
    End Sub
    ''' <summary>
    ''' This method has no Try block. Its exceptions go to _BindCurrent, which logs them, or, when
    ''' called from _CurrentLanguageChanged, back to whatever raised LanguageChanged.
    ''' </summary>
    Private Sub _BindTranslatedRessource()
        lblAccount.Text = Language.GetText("globalAccount") & ":"
        lblName.Text = Language.GetText("globalName") & ":"
        lblPrimary.Text = Language.GetText("globalPrimary") & ":"
        lblSecondary.Text = Language.GetText("globalSecondary") & ":"
        lblLevel.Text = Language.GetText("globalLevel") & ":"
        lblSwitchMode.Text = Language.GetText("globalSwitchMode") & ":"
        ' The class names come from the Database lookup keyed by the player's class values, not
        ' from the language texts.
        lblPrimaryValue.Text = Database.PlayerClass(Current.Player.PrimaryClass).Name
        lblSecondaryValue.Text = Database.PlayerClass(Current.Player.SecondaryClass).Name
        imgTitle.Image = ImageManager.GetImage("title_current")

        ' Must run after the label assignments above. In team mode _BindMode calls _BindTeam,
        ' which replaces the "globalAccount" label with the "globalTeam" text. Moving this call
        ' earlier would leave the account label showing in team mode.
        _BindMode()
    End Sub
    Private Sub _BindAccount()
        Try
            lblAccount.Text = Language.GetText("globalAccount") & ":"
            ' Clearing the items before refilling keeps the list from growing on each rebind.
            ' Nothing entries in Players are skipped, so list positions need not match positions
            ' in Players.
            txtAccountValue.Text = Current.Account.Name
            txtNameValue.Items.Clear()
            For Each oPlayer As Player In Current.Account.Players
                If Not oPlayer Is Nothing Then
                    txtNameValue.Items.Add(oPlayer.Name)
                End If
            Next oPlayer
        Catch ex As Exception
            LogError("_BindAccount", ex)
        End Try
    End Sub
    Private Sub _BindTeam()
        Try
            ' The same control pair is reused for teams: the label text switches to the team
            ' wording and the box holds the team name.
            lblAccount.Text = Language.GetText("globalTeam") & ":"
            txtAccountValue.Text = Current.Team.Name
            txtNameValue.Items.Clear()
            For Each oPlayer As Player In Current.Team.Players
                If Not oPlayer Is Nothing Then
                    txtNameValue.Items.Add(oPlayer.Name)
                End If
            Next oPlayer
        Catch ex As Exception
            LogError("_BindAccount", ex)
        End Try
    End Sub
    Private Sub _BindMode()
        Try
            ' The Tag holds the mode the button switches to, always the opposite of the current
            ' one, and cmdSwitchMode_Click reads it back. Each AddHandler is preceded by a
            ' RemoveHandler, so calling this on every rebind does not stack subscriptions. The
            ' inactive mode's handlers are removed so its changes no longer rebind the control.
            If Current.Mode = AppMode.Account Then
                cmdSwitchMode.Text = Language.GetText("globalTeam")
                cmdSwitchMode.Tag = AppMode.Teams
                _BindAccount()
                RemoveHandler Current.Account.AccountChanged, AddressOf _AccountChanged
                AddHandler Current.Account.AccountChanged, AddressOf _AccountChanged
                RemoveHandler Current.CurrentAccountChanged, AddressOf _CurrentAccountChanged
                AddHandler Current.CurrentAccountChanged, AddressOf _CurrentAccountChanged
                RemoveHandler Current.Team.TeamChanged, AddressOf _TeamChanged
                RemoveHandler Current.CurrentTeamChanged, AddressOf _CurrentTeamChanged
            Else
                cmdSwitchMode.Text = Language.GetText("globalAccount")
                cmdSwitchMode.Tag = AppMode.Account
                _BindTeam()
                RemoveHandler Current.Team.TeamChanged, AddressOf _TeamChanged
                AddHandler Current.Team.TeamChanged, AddressOf _TeamChanged
                RemoveHandler Current.CurrentTeamChanged, AddressOf _CurrentTeamChanged
                AddHandler Current.CurrentTeamChanged, AddressOf _CurrentTeamChanged
                RemoveHandler Current.Account.AccountChanged, AddressOf _AccountChanged
                RemoveHandler Current.CurrentAccountChanged, AddressOf _CurrentAccountChanged
            End If
        Catch ex As Exception
            LogError("_BindMode", ex)
        End Try
    End Sub
    Private Sub _BindLockCount()
        If Current.Mode = AppMode.Account Then
            ' Formats two lines, e.g. "Skill (12/400) " then a line break and "Rune (3/50)".
            ' Indices 0 and 1 are skill unlocks and listing count, 2 and 3 are rune unlocks and
            ' listing count, 4 and 5 are the translated words, and 6 is the line break.
            lblUnlock.Text = String.Format("{4} ({0}/{1}) {6}{5} ({2}/{3})", Current.Account.SkillUnlockCount, Database.SkillListing.Count, Current.Account.RuneUnlockCount, Database.RuneListing().Count, Language.GetText("globalSkill"), Language.GetText("globalRune"), vbNewLine)
            lblUnlock.Visible = True
        Else
            ' Team mode has no unlock counts to show, so the label is hidden rather than cleared.
            lblUnlock.Visible = False
        End If
    End Sub
#End Region
#Region "Event Sub"
    Private Sub _EquipmentLockChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Refreshes the counts after any skill or rune lock change. In team mode this only hides
        ' the label again.
        _BindLockCount()
    End Sub
    Private Sub _RegisterEvents()
        Try

            ' Runs once per Load. If Current.Player is Nothing, the PlayerChanged subscription
            ' throws, the exception is logged, and the later subscriptions, including the language
            ' and lock events, are skipped.
            AddHandler Current.CurrentModeChanged, AddressOf _CurrentModeChanged
            AddHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
            AddHandler Current.Player.PlayerChanged, AddressOf _PlayerChanged
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
            ' _BindMode later removes and re-adds this same handler, so the subscription made here
            ' counts toward the one that _BindMode keeps.
            AddHandler Current.CurrentAccountChanged, AddressOf _CurrentAccountChanged

            AddHandler Account.RuneLockChanged, AddressOf _EquipmentLockChanged
            AddHandler Account.SkillLockChanged, AddressOf _EquipmentLockChanged
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub
    Private Sub _CurrentPlayerChanged(ByVal voPlayerOld As Player, ByVal voPlayerNew As Player)
        Try
            ' Removing from the old player before adding to the new one leaves one subscription,
            ' on the current player.
            If Not voPlayerOld Is Nothing Then RemoveHandler voPlayerOld.PlayerChanged, AddressOf _PlayerChanged
            AddHandler Current.Player.PlayerChanged, AddressOf _PlayerChanged
            ' Rebinds after the subscription moves, so a failed rebind still leaves the new
            ' player's change events subscribed.
            _BindCurrent()
        Catch ex As Exception
            LogError("_PlayerChanged", ex)
        End Try
    End Sub
    Private Sub _PlayerChanged(ByVal source As Object, ByVal e As EventArgs)
        Try
            ' _BindCurrent does its own catch and logging, so this Try only covers errors raised
            ' outside it.
            _BindCurrent()
        Catch ex As Exception
            LogError("_PlayerChanged", ex)
        End Try
    End Sub
    Private Sub _CurrentAccountChanged(ByVal voAccountOld As Account, ByVal voAccountNew As Account)
        Try
            ' Detaches from the old account first. It then removes and re-adds on the new one, so
            ' an account that was already subscribed through _BindMode is not subscribed twice.
            If Not voAccountOld Is Nothing Then RemoveHandler voAccountOld.AccountChanged, AddressOf _AccountChanged
            RemoveHandler Current.Account.AccountChanged, AddressOf _AccountChanged
            AddHandler Current.Account.AccountChanged, AddressOf _AccountChanged
            _BindAccount()
            ' _BindCurrent refills the list again and reselects the current player's name, which
            ' _BindAccount alone does not do.
            _BindCurrent()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub
    Private Sub _CurrentTeamChanged(ByVal voTeamOld As Team, ByVal voTeamNew As Team)
        Try
            If Not voTeamOld Is Nothing Then RemoveHandler voTeamOld.TeamChanged, AddressOf _TeamChanged
            RemoveHandler Current.Team.TeamChanged, AddressOf _TeamChanged
            AddHandler Current.Team.TeamChanged, AddressOf _TeamChanged
            ' Only the list and team name are refreshed here, with no full rebind of the player as
            ' on an account change.
            _BindTeam()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Reapplies every translated label and, through _BindMode, the button text and list for
        ' the current mode.
        _BindTranslatedRessource()
    End Sub
    Private Sub _AccountChanged(ByVal source As Object, ByVal e As EventArgs)
        Try
            _BindAccount()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub
    Private Sub _TeamChanged(ByVal source As Object, ByVal e As EventArgs)
        Try
            _BindTeam()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' _BindMode swaps the account and team subscriptions and refills the list, and _BindLockCount
    ''' shows or hides the counts for the new mode.
    ''' </summary>
    Private Sub _CurrentModeChanged(ByVal viModeOld As AppMode, ByVal viModeNew As AppMode)
        Try
            _BindMode()
            _BindLockCount()
        Catch ex As Exception
            LogError("_CurrentAccountChanged", ex)
        End Try
    End Sub
    Private Sub cmdSwitchMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwitchMode.Click
        ' In Account mode the Tag holds AppMode.Teams, and the other way round, so each click
        ' flips the mode. The tab is set to the account tab in both cases.
        Current.Mode = CType(CType(sender, Button).Tag, AppMode)
        Current.Tab = Tabs.Account
    End Sub
    ''' <summary>
    ''' Writes and saves the name on every focus loss, even when the text is unchanged. The current
    ''' mode decides whether the account or the team is saved.
    ''' </summary>
    Private Sub txtAccountValue_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccountValue.LostFocus
        Try
            If Current.Mode = AppMode.Account Then
                Current.Account.Name = txtAccountValue.Text
                Database.SaveAccount(Current.Account)
            Else
                Current.Team.Name = txtAccountValue.Text
                Database.SaveTeam(Current.Team)
            End If
        Catch ex As Exception
            LogError("txtAccountValue_LostFocus", ex)
        End Try
    End Sub
    Private Sub txtNameValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNameValue.KeyPress
        bKeyPress = True
    End Sub
    Private Sub txtNameValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNameValue.TextChanged
        ' Only typed input renames the player. Text changes caused by clearing the list or setting
        ' SelectedItem arrive with the flag false and are ignored.
        If bKeyPress Then
            Current.Player.Name = txtNameValue.Text
            bKeyPress = False
        End If
    End Sub
    ''' <summary>
    ''' A key that changed no text, such as Enter, raised no TextChanged, so its flag is cleared here.
    ''' </summary>
    Private Sub txtNameValue_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNameValue.KeyUp
        bKeyPress = False
    End Sub
    ''' <summary>
    ''' Looks the player up by the selected display name in the account or team for the current
    ''' mode. If the event fires with SelectedIndex -1, indexing Items throws, the exception is
    ''' logged, and Current.Player stays unchanged.
    ''' </summary>
    Private Sub txtNameValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNameValue.SelectedIndexChanged
        Try
            If Current.Mode = AppMode.Account Then
                Current.Player = Current.Account.Player(CStr(txtNameValue.Items(txtNameValue.SelectedIndex)))
            Else
                Current.Player = Current.Team.Player(CStr(txtNameValue.Items(txtNameValue.SelectedIndex)))
            End If
        Catch ex As Exception
            LogError("txtNameValue_SelectedIndexChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The player property's setter is the only check on the text. If it throws, the box turns red
    ''' and stays red until a later edit is accepted, which restores TextBoxColor.
    ''' </summary>
    Private Sub txtArenaNetTemplate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArenaNetTemplate.TextChanged
        Try
            Current.Player.ArenaNetTemplate = txtArenaNetTemplate.Text
            txtArenaNetTemplate.BackColor = TextBoxColor
        Catch ex As Exception
            txtArenaNetTemplate.BackColor = Color.Red
        End Try
    End Sub
#End Region
End Class
