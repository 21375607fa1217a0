' Binds the current player's character sheet to a tab page and writes every edit back to the
' player: name, notes, level, quest flags, primary and secondary class, and per-attribute scores.
' Load only hooks tab-switch and language events and sets static text. The player-facing events
' are attached when the Character tab is loaded and detached when it is left, so the page is
' hidden and not refreshed while another tab is shown. Each _Bind method copies values from
' Current.Player into controls, and each change handler copies a control back into Current.Player.
' Attribute boxes find their attribute through their Tag, which is set while binding, and their
' handlers are detached around every programmatic write so binding does not echo values back.
Imports PriraFen

Public Class ucTabCharacter
    ''' <summary>
    ''' One ToolTip instance serves every attribute label. Calling SetToolTip on the same label
    ''' during a later bind replaces its previous description.
    ''' </summary>
    Private oToolTip As New ToolTip()

#Region "Private User Code"

    ''' <summary>
    ''' Subscribes only to the events that must work while the tab is hidden, which are tab switches
    ''' and language changes. Nothing in this control removes these two handlers. Any failure in
    ''' setup is logged instead of escaping the Load event.
    ''' </summary>
    Private Sub ucTabCharacter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AddHandler Current.TabLoading, AddressOf _TabLoading
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged

            'Bind all ressources
            _BindResources()
        Catch exc As Exception
            LogError("Load", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies shared colours and title fonts, then translated text. The control starts hidden and
    ''' becomes visible only when _TabLoading sees the Character tab.
    ''' </summary>
    Private Sub _BindResources()
        Try
            'Base settings
            SetFormBaseColor(Me.Controls)
            Me.BackColor = BackColorBox
            Me.Visible = False
            lblPrimaryAttributesTitle.Font = LabelTitleFont
            lblSecondaryAttributesTitle.Font = LabelTitleFont

            'Resource
            _BindTranslatedRessource()
        Catch exc As Exception
            LogError("_BindResources", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every caption from Language so it can run again after a language change. It ends by
    ''' rebuilding both class combos and attribute panels, which read Current.Player. Those two
    ''' methods log their own exceptions, so a missing player at load time does not stop the
    ''' captions above from being set.
    ''' </summary>
    Private Sub _BindTranslatedRessource()
        'Label
        lblName.Text = Language.GetText("globalName") & ":"
        lblPrimary.Text = Language.GetText("globalPrimary") & ":"
        lblSecondary.Text = Language.GetText("globalSecondary") & ":"
        lblLevel.Text = Language.GetText("globalLevel") & ":"
        lblPrimaryAttributesTitle.Text = Language.GetText("globalPrimary")
        lblSecondaryAttributesTitle.Text = Language.GetText("globalSecondary")
        cmdExport.Text = Language.GetText("globalExport")
        cmdSave.Text = Language.GetText("globalSave")
        chkQuest1.Text = Language.GetText("questTheForgottenWisdom")
        chkQuest2.Text = Language.GetText("questHeroesChallenge")
        lblAttributePoints.Text = Language.GetText("globalAttributePoints")
        lblNotes.Text = Language.GetText("globalNotes")
        lblLevelPrimary.Text = Language.GetText("globalLevel")
        lblLevelSecondary.Text = Language.GetText("globalLevel")
        lblNextCostPrimary.Text = Language.GetText("sectionCharacterNextCost")
        lblNextCostSecondary.Text = Language.GetText("sectionCharacterNextCost")
        lblBonusPrimary.Text = Language.GetText("globalBonus")

        'Combos
        _BindPrimary()
        _BindSecondary()
    End Sub

    ''' <summary>
    ''' Full refresh from Current.Player in a fixed order: text boxes, classes with their attribute
    ''' panels, level, quests, then points. txtName, txtNotes, txtLevel and the quest boxes keep
    ''' their Handles-bound change handlers during this, so any assignment that changes one of them
    ''' raises its handler, which writes the value straight back to the player.
    ''' </summary>
    Private Sub _BindPlayer()
        Try
            'Textboxe
            txtName.Text = Current.Player.Name
            txtNotes.Text = Current.Player.Note

            _BindClasses()
            _BindLevel()
            _BindQuests()
            _BindAttributePoints()
        Catch exc As Exception
            LogError("_BindPlayer", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the combo handlers while the lists are cleared and reselected. Clearing the items
    ''' and setting SelectedItem raise SelectedValueChanged, which would otherwise push the passing
    ''' selections back into PrimaryClass and SecondaryClass during the rebuild.
    ''' </summary>
    Private Sub _BindClasses()
        RemoveHandler lstPrimary.SelectedValueChanged, AddressOf lstPrimary_SelectedValueChanged
        RemoveHandler lstSecondary.SelectedValueChanged, AddressOf lstSecondary_SelectedValueChanged

        _BindPrimary()
        _BindSecondary()

        AddHandler lstPrimary.SelectedValueChanged, AddressOf lstPrimary_SelectedValueChanged
        AddHandler lstSecondary.SelectedValueChanged, AddressOf lstSecondary_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Rebuilds the primary class combo and the five primary attribute rows from entries 0 to 4 of
    ''' the primary class's PlayerAttributes. Each row shows the name, a description tooltip, the
    ''' player's spent score, the item bonus and the cost of the next point. Both score boxes get
    ''' the PlayerAttribute as Tag so the shared handlers know which type to update.
    ''' </summary>
    Private Sub _BindPrimary()
        Try
            Dim oPA As PlayerAttribute

            'Combobox
            lstPrimary.Items.Clear()
            ' The item list is rebuilt from the full class listing on every bind, so the primary
            ' and secondary combos always offer the same classes: those with attributes in the data.
            For Each oPC As PlayerClass In Database.PlayerClassListing.Values
                If oPC.PrimaryAttribute <> PlayerAttributeType.None Then lstPrimary.Items.Add(oPC)
            Next
            lstPrimary.DisplayMember = "Name"
            ' Selects the object Database returns for the player's class. The combo shows it only
            ' if it equals one of the items just added.
            lstPrimary.SelectedItem = Database.PlayerClass(Current.Player.PrimaryClass)

            'Attribute
            '############################################
            '#################    1   ###################
            '############################################
            oPA = Database.PlayerClass(Current.Player.PrimaryClass).PlayerAttributes(0)
            lblPrimaryAttribute1.Text = oPA.Name
            oToolTip.SetToolTip(lblPrimaryAttribute1, oPA.Description)

            ' The score handler is removed while the stored value is shown, so displaying it does
            ' not trigger a write back. For item boxes, it also avoids the equipment prompt.
            RemoveHandler txtPrimaryAttributeScore1.TextChanged, AddressOf txtAttribute_TextChanged
            txtPrimaryAttributeScore1.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtPrimaryAttributeScore1.TextChanged, AddressOf txtAttribute_TextChanged

            RemoveHandler txtItemAttributeScore1.TextChanged, AddressOf txtItemAttribute_TextChanged
            txtItemAttributeScore1.Text = Current.Player.ItemsAttribute(oPA.Type).ToString
            AddHandler txtItemAttributeScore1.TextChanged, AddressOf txtItemAttribute_TextChanged

            'Next cost
            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                ' The next-point cost is the difference between consecutive cumulative entries of
                ' Common.AttributeCost. For example, with a table {0, 1, 3, 6} and a score of 2,
                ' this shows 6 - 3 = 3. At a score of 3, 3 + 1 is not below the length 4, so "-"
                ' shows that no further point is priced.
                lblPrimaryAttributeCost1.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblPrimaryAttributeCost1.Text = "-"
            End If

            ' The Tag links both boxes to this attribute. txtAttribute_TextChanged and
            ' txtItemAttribute_TextChanged store nothing for a box whose Tag is Nothing.
            txtPrimaryAttributeScore1.Tag = oPA
            txtItemAttributeScore1.Tag = oPA

            '############################################
            '#################    2   ###################
            '############################################
            oPA = Database.PlayerClass(Current.Player.PrimaryClass).PlayerAttributes(1)
            ' Rows 2 to 4 repeat the row 1 steps for entries 1 to 3. Their controls are never
            ' hidden by this code.
            lblPrimaryAttribute2.Text = oPA.Name
            oToolTip.SetToolTip(lblPrimaryAttribute2, oPA.Description)

            RemoveHandler txtPrimaryAttributeScore2.TextChanged, AddressOf txtAttribute_TextChanged
            txtPrimaryAttributeScore2.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtPrimaryAttributeScore2.TextChanged, AddressOf txtAttribute_TextChanged

            RemoveHandler txtItemAttributeScore2.TextChanged, AddressOf txtItemAttribute_TextChanged
            txtItemAttributeScore2.Text = Current.Player.ItemsAttribute(oPA.Type).ToString
            AddHandler txtItemAttributeScore2.TextChanged, AddressOf txtItemAttribute_TextChanged

            'Next cost
            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                lblPrimaryAttributeCost2.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblPrimaryAttributeCost2.Text = "-"
            End If

            txtPrimaryAttributeScore2.Tag = oPA
            txtItemAttributeScore2.Tag = oPA

            '############################################
            '#################    3   ###################
            '############################################
            oPA = Database.PlayerClass(Current.Player.PrimaryClass).PlayerAttributes(2)
            lblPrimaryAttribute3.Text = oPA.Name
            oToolTip.SetToolTip(lblPrimaryAttribute3, oPA.Description)

            RemoveHandler txtPrimaryAttributeScore3.TextChanged, AddressOf txtAttribute_TextChanged
            txtPrimaryAttributeScore3.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtPrimaryAttributeScore3.TextChanged, AddressOf txtAttribute_TextChanged

            RemoveHandler txtItemAttributeScore3.TextChanged, AddressOf txtItemAttribute_TextChanged
            txtItemAttributeScore3.Text = Current.Player.ItemsAttribute(oPA.Type).ToString
            AddHandler txtItemAttributeScore3.TextChanged, AddressOf txtItemAttribute_TextChanged

            'Next cost
            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                lblPrimaryAttributeCost3.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblPrimaryAttributeCost3.Text = "-"
            End If

            txtPrimaryAttributeScore3.Tag = oPA
            txtItemAttributeScore3.Tag = oPA

            '############################################
            '#################    4   ###################
            '############################################
            oPA = Database.PlayerClass(Current.Player.PrimaryClass).PlayerAttributes(3)
            lblPrimaryAttribute4.Text = oPA.Name
            oToolTip.SetToolTip(lblPrimaryAttribute4, oPA.Description)

            RemoveHandler txtPrimaryAttributeScore4.TextChanged, AddressOf txtAttribute_TextChanged
            txtPrimaryAttributeScore4.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtPrimaryAttributeScore4.TextChanged, AddressOf txtAttribute_TextChanged

            RemoveHandler txtItemAttributeScore4.TextChanged, AddressOf txtItemAttribute_TextChanged
            txtItemAttributeScore4.Text = Current.Player.ItemsAttribute(oPA.Type).ToString
            AddHandler txtItemAttributeScore4.TextChanged, AddressOf txtItemAttribute_TextChanged

            'Next cost
            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                lblPrimaryAttributeCost4.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblPrimaryAttributeCost4.Text = "-"
            End If

            txtPrimaryAttributeScore4.Tag = oPA
            txtItemAttributeScore4.Tag = oPA

            '############################################
            '#################    5   ###################
            '############################################
            oPA = Database.PlayerClass(Current.Player.PrimaryClass).PlayerAttributes(4)
            ' The fifth row is shown only when entry 4 is specable; otherwise its four controls
            ' are hidden. Entry 4 must still exist, since it is read before the check.
            If oPA.IsSpecable Then
                lblPrimaryAttribute5.Visible = True
                txtPrimaryAttributeScore5.Visible = True
                lblPrimaryAttributeCost5.Visible = True
                txtItemAttributeScore5.Visible = True

                lblPrimaryAttribute5.Text = oPA.Name
                oToolTip.SetToolTip(lblPrimaryAttribute5, oPA.Description)

                RemoveHandler txtPrimaryAttributeScore5.TextChanged, AddressOf txtAttribute_TextChanged
                txtPrimaryAttributeScore5.Text = Current.Player.Attribute(oPA.Type).ToString
                AddHandler txtPrimaryAttributeScore5.TextChanged, AddressOf txtAttribute_TextChanged

                RemoveHandler txtItemAttributeScore5.TextChanged, AddressOf txtItemAttribute_TextChanged
                txtItemAttributeScore5.Text = Current.Player.ItemsAttribute(oPA.Type).ToString
                AddHandler txtItemAttributeScore5.TextChanged, AddressOf txtItemAttribute_TextChanged

                'Next cost
                If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                    lblPrimaryAttributeCost5.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
                Else
                    lblPrimaryAttributeCost5.Text = "-"
                End If

                txtPrimaryAttributeScore5.Tag = oPA
                txtItemAttributeScore5.Tag = oPA
            Else
                lblPrimaryAttribute5.Visible = False
                txtPrimaryAttributeScore5.Visible = False
                lblPrimaryAttributeCost5.Visible = False
                txtItemAttributeScore5.Visible = False
                txtItemAttributeScore5.Tag = Nothing
                ' With its Tag cleared, the hidden score box cannot write to the player.
                txtPrimaryAttributeScore5.Tag = Nothing
                txtItemAttributeScore5.Tag = oPA
            End If
        Catch exc As Exception
            LogError("_BindRace", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as _BindPrimary for the secondary class, with two differences. Rows
    ''' show entries 1 to 4 of the secondary class's PlayerAttributes, so entry 0 is never
    ''' displayed. There are also no item boxes, so only txtAttribute_TextChanged is detached and
    ''' re-attached.
    ''' </summary>
    Private Sub _BindSecondary()
        Dim oPA As PlayerAttribute
        Try
            'Combo
            lstSecondary.Items.Clear()
            For Each oPC As PlayerClass In Database.PlayerClassListing.Values
                If oPC.PrimaryAttribute <> PlayerAttributeType.None Then lstSecondary.Items.Add(oPC)
            Next
            lstSecondary.DisplayMember = "Name"
            lstSecondary.SelectedItem = Database.PlayerClass(Current.Player.SecondaryClass)

            'Attribute
            '############################################
            '################   1   #####################
            '############################################
            oPA = Database.PlayerClass(Current.Player.SecondaryClass).PlayerAttributes(1)
            lblSecondaryAttribute1.Text = oPA.Name
            oToolTip.SetToolTip(lblSecondaryAttribute1, oPA.Description)

            RemoveHandler txtSecondaryAttributeScore1.TextChanged, AddressOf txtAttribute_TextChanged
            txtSecondaryAttributeScore1.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtSecondaryAttributeScore1.TextChanged, AddressOf txtAttribute_TextChanged

            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                lblSecondaryAttributeCost1.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblSecondaryAttributeCost1.Text = "-"
            End If

            txtSecondaryAttributeScore1.Tag = oPA

            '############################################
            '################   2   #####################
            '############################################
            oPA = Database.PlayerClass(Current.Player.SecondaryClass).PlayerAttributes(2)
            lblSecondaryAttribute2.Text = oPA.Name
            oToolTip.SetToolTip(lblSecondaryAttribute2, oPA.Description)

            RemoveHandler txtSecondaryAttributeScore2.TextChanged, AddressOf txtAttribute_TextChanged
            txtSecondaryAttributeScore2.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtSecondaryAttributeScore2.TextChanged, AddressOf txtAttribute_TextChanged

            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                lblSecondaryAttributeCost2.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblSecondaryAttributeCost2.Text = "-"
            End If

            txtSecondaryAttributeScore2.Tag = oPA

            '############################################
            '################   3   #####################
            '############################################
            oPA = Database.PlayerClass(Current.Player.SecondaryClass).PlayerAttributes(3)
            lblSecondaryAttribute3.Text = oPA.Name
            oToolTip.SetToolTip(lblSecondaryAttribute3, oPA.Description)

            RemoveHandler txtSecondaryAttributeScore3.TextChanged, AddressOf txtAttribute_TextChanged
            txtSecondaryAttributeScore3.Text = Current.Player.Attribute(oPA.Type).ToString
            AddHandler txtSecondaryAttributeScore3.TextChanged, AddressOf txtAttribute_TextChanged

            If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                lblSecondaryAttributeCost3.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
            Else
                lblSecondaryAttributeCost3.Text = "-"
            End If

            txtSecondaryAttributeScore3.Tag = oPA

            '############################################
            '################   4   #####################
            '############################################
            oPA = Database.PlayerClass(Current.Player.SecondaryClass).PlayerAttributes(4)
            ' The last secondary row follows the same specable rule as the fifth primary row. When
            ' it is hidden, its Tag is cleared so edits are not stored.
            If oPA.IsSpecable Then
                lblSecondaryAttribute4.Visible = True
                txtSecondaryAttributeScore4.Visible = True
                lblSecondaryAttributeCost4.Visible = True
                lblSecondaryAttribute4.Text = oPA.Name
                oToolTip.SetToolTip(lblSecondaryAttribute4, oPA.Description)

                RemoveHandler txtSecondaryAttributeScore4.TextChanged, AddressOf txtAttribute_TextChanged
                txtSecondaryAttributeScore4.Text = Current.Player.Attribute(oPA.Type).ToString
                AddHandler txtSecondaryAttributeScore4.TextChanged, AddressOf txtAttribute_TextChanged

                If Current.Player.Attribute(oPA.Type) + 1 < Common.AttributeCost.Length Then
                    lblSecondaryAttributeCost4.Text = (Common.AttributeCost(Current.Player.Attribute(oPA.Type) + 1) - Common.AttributeCost(Current.Player.Attribute(oPA.Type))).ToString
                Else
                    lblSecondaryAttributeCost4.Text = "-"
                End If

                txtSecondaryAttributeScore4.Tag = oPA
            Else
                lblSecondaryAttribute4.Visible = False
                txtSecondaryAttributeScore4.Visible = False
                lblSecondaryAttributeCost4.Visible = False
                txtSecondaryAttributeScore4.Tag = Nothing
            End If
        Catch exc As Exception
            LogError("_BindRace", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Clamps a score box to 0..viMax using Val on its text, so non-numeric text reads as 0 and
    ''' becomes 0. For example, with viMax 12, "15" becomes 12 and "-3" becomes 0, while values
    ''' already in range are left untouched. Nothing is done when there is no current player.
    ''' Setting Value rewrites the box text, so the calling TextChanged handler can run again on the
    ''' clamped value.
    ''' </summary>
    Private Sub _ValidateAttribute(ByVal voNumericUpDown As NumericUpDown, ByVal viMax As Integer)
        Try
            If Not Current.Player Is Nothing Then
                If Val(voNumericUpDown.Text) <= 0 Then
                    voNumericUpDown.Value = 0
                ElseIf Val(voNumericUpDown.Text) > viMax Then
                    voNumericUpDown.Value = viMax
                End If
            End If
        Catch exc As Exception
            LogError("_BindLevel", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the level into the NumericUpDown. Its Handles-bound TextChanged handler then
    ''' validates the value and writes it back to the player.
    ''' </summary>
    Private Sub _BindLevel()
        Try
            txtLevel.Value = Current.Player.Level
        Catch exc As Exception
            LogError("_BindLevel", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Clamps the level box to 1..20 with the same Val-based rule. For example, "0" becomes 1 and
    ''' "25" becomes 20.
    ''' </summary>
    Private Sub _ValidateLevel()
        Try
            If Not Current.Player Is Nothing Then
                If Val(txtLevel.Text) < 1 Then
                    txtLevel.Value = 1
                ElseIf Val(txtLevel.Text) > 20 Then
                    txtLevel.Value = 20
                End If
            End If
        Catch exc As Exception
            LogError("_ValidateLevel", exc)
        End Try
    End Sub

    ''' <summary>
    ''' The two quest checkboxes mirror two player flags. Setting Checked raises their
    ''' CheckedChanged handlers, which write the same flag back.
    ''' </summary>
    Private Sub _BindQuests()
        Try
            chkQuest1.Checked = Current.Player.QuestForgottenOneCompleted
            chkQuest2.Checked = Current.Player.QuestSecondaryJobChange
        Catch exc As Exception
            LogError("_BindQuests", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the remaining points and the total as two labels, for example "7" and "/20".
    ''' </summary>
    Private Sub _BindAttributePoints()
        Try
            lblAttributePointsCurrent.Text = Current.Player.AttributePoints.ToString
            lblAttributePointsTotal.Text = "/" & Current.Player.AttributePointsTotal.ToString
        Catch exc As Exception
            LogError("_BindAttributePoints", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches the handlers that are needed only while this tab is active. It must be paired with
    ''' _UnregisterEvents, because AddHandler does not skip duplicates and registering twice would
    ''' make each event rebind the page twice.
    ''' </summary>
    Private Sub _RegisterEvents()
        Try
            AddHandler Current.TabUnloading, AddressOf _TabUnloading
            ' These subscriptions bind to whichever object Current.Player is at this moment. When
            ' the player is replaced, _CurrentPlayerChanged has to move them.
            AddHandler Current.Player.ClassChanged, AddressOf _ClassChanged
            AddHandler Current.Player.PlayerChanged, AddressOf _PlayerChanged
            AddHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
        Catch exc As Exception
            LogError("_RegisterEvents", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors _RegisterEvents. In Visual Basic, RemoveHandler on a handler that is not attached
    ''' does nothing, so calling this before registering again is allowed.
    ''' </summary>
    Private Sub _UnregisterEvents()
        Try
            RemoveHandler Current.TabUnloading, AddressOf _TabUnloading
            RemoveHandler Current.Player.ClassChanged, AddressOf _ClassChanged
            RemoveHandler Current.Player.PlayerChanged, AddressOf _PlayerChanged
            RemoveHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
        Catch exc As Exception
            LogError("_RegisterEvents", exc)
        End Try
    End Sub

    ''' <summary>
    ''' _UnregisterEvents works on Current.Player, so the old player's handlers are removed through
    ''' voPlayerOld. Otherwise the replaced object would keep calling this control. voPlayerOld can
    ''' be Nothing, in which case only the handlers reached through Current are reset before the
    ''' page is refilled from the new player.
    ''' </summary>
    Private Sub _CurrentPlayerChanged(ByVal voPlayerOld As Player, ByVal voPlayerNew As Player)
        Try
            'rebind: the old player's handlers and the shared ones are detached before they are
            'attached again
            If Not voPlayerOld Is Nothing Then
                RemoveHandler voPlayerOld.ClassChanged, AddressOf _ClassChanged
                RemoveHandler voPlayerOld.PlayerChanged, AddressOf _PlayerChanged
            End If
            _UnregisterEvents()
            _RegisterEvents()
            _BindPlayer()
        Catch exc As Exception
            LogError("_PlayerChanged", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Any change the player reports refreshes the whole page, including both class panels.
    ''' </summary>
    Private Sub _PlayerChanged(ByVal source As Object, ByVal e As System.EventArgs)
        Try
            _BindPlayer()
        Catch exc As Exception
            LogError("_TabLoad", exc)
        End Try
    End Sub

    ''' <summary>
    ''' A class change rebuilds only the combos and attribute rows. Level, quests, notes and points
    ''' are not refreshed here.
    ''' </summary>
    Private Sub _ClassChanged(ByVal source As Object, ByVal e As System.EventArgs)
        Try
            _BindClasses()
        Catch exc As Exception
            LogError("_TabLoad", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every tab switch, because it is attached at Load. Only a switch to Tabs.Character
    ''' registers the player events, refreshes everything and shows the control. This order keeps
    ''' the page current before it appears.
    ''' </summary>
    Private Sub _TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabNew = Tabs.Character Then
                _RegisterEvents()
                _BindPlayer()
                Me.Visible = True
            End If
        Catch exc As Exception
            LogError("_TabLoad", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Attached only while this tab is active. Leaving Tabs.Character detaches the player and tab
    ''' events and hides the control, so the page is not updated until the next _TabLoading rebinds
    ''' it.
    ''' </summary>
    Private Sub _TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabOld = Tabs.Character Then
                _UnregisterEvents()
                Me.Visible = False
            End If
        Catch exc As Exception
            LogError("_TabLoad", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Characters that are invalid in file names are replaced. Assigning Text moves the caret, so
    ''' its position is saved before the assignment and restored after it.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Try
            Dim iSelectionStart As Integer

            iSelectionStart = txtName.SelectionStart
            txtName.Text = Common.FileNameReplaceInvalidChar(txtName.Text)
            txtName.SelectionStart = iSelectionStart
            ' The cleaned text, not the raw input, is stored as the player name.
            Current.Player.Name = txtName.Text
        Catch exc As Exception
            LogError("txtName_TextChanged", exc)
        End Try
    End Sub

    Private Sub lstPrimary_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPrimary.SelectedValueChanged
        Try
            ' Stores the Type of the chosen PlayerClass. With no selection, the cast yields
            ' Nothing, and the resulting exception is logged rather than raised.
            Current.Player.PrimaryClass = CType(lstPrimary.SelectedItem, PlayerClass).Type
        Catch exc As Exception
            LogError("lstPrimary_SelectedValueChanged", exc)
        End Try
    End Sub

    Private Sub lstSecondary_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSecondary.SelectedValueChanged
        Try
            ' Does the same for the secondary class. This runs on user choice only while
            ' _BindClasses has the handler attached.
            Current.Player.SecondaryClass = CType(lstSecondary.SelectedItem, PlayerClass).Type
        Catch exc As Exception
            LogError("lstSecondary_SelectedValueChanged", exc)
        End Try
    End Sub

    Private Sub txtLevel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLevel.TextChanged
        Try
            ' A box emptied with Backspace changes nothing; the next digit typed sets the level.
            If txtLevel.Text = "" Then Exit Sub
            ' Clamping happens before the write, so the player receives only levels from 1 to 20.
            ' CInt rounds any fraction Val returns; for example, "2.5" becomes 2 under banker's
            ' rounding.
            _ValidateLevel()
            If Not Current.Player Is Nothing Then
                Current.Player.Level = CInt(Val(txtLevel.Text))
            End If
        Catch exc As Exception
            LogError("chkQuest1_CheckedChanged", exc)
        End Try
    End Sub

    Private Sub chkQuest1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuest1.CheckedChanged
        Try
            ' Every toggle is written to the player, including those caused by _BindQuests.
            Current.Player.QuestForgottenOneCompleted = chkQuest1.Checked
        Catch exc As Exception
            LogError("chkQuest1_CheckedChanged", exc)
        End Try
    End Sub

    Private Sub chkQuest2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkQuest2.CheckedChanged
        Try
            Current.Player.QuestSecondaryJobChange = chkQuest2.Checked
        Catch exc As Exception
            LogError("chkQuest2_CheckedChanged", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all primary and secondary score boxes, and attached by the bind methods rather
    ''' than by Handles. Scores are clamped to 0..12 and stored under the attribute type from the
    ''' box's Tag, so typing 14 stores 12. A box without a Tag is clamped but not stored.
    ''' </summary>
    Private Sub txtAttribute_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oNumeric As NumericUpDown
            oNumeric = CType(sender, NumericUpDown)
            If oNumeric.Text = "" Then Exit Sub

            _ValidateAttribute(oNumeric, 12)
            If Not oNumeric.Tag Is Nothing Then
                Current.Player.Attribute(CType(oNumeric.Tag, PlayerAttribute).Type) = CInt(Val(oNumeric.Text))
            End If
        Catch exc As Exception
            LogError("txtPrimaryAttribute_ValueChanged", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the five item boxes. When the player uses custom equipment, the user is asked to
    ''' confirm first. On OK, the value is clamped to 0..4, stored, and the primary panel is
    ''' rebuilt. On Cancel, the box is reset to the stored value with this handler detached, so the
    ''' reset neither prompts again nor writes.
    ''' </summary>
    Private Sub txtItemAttribute_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oNumeric As NumericUpDown
            Dim bContinue As Boolean

            oNumeric = CType(sender, NumericUpDown)
            If oNumeric.Text = "" Then Exit Sub

            bContinue = False
            If Current.Player.UseCustomEquipment Then
                bContinue = MsgBox("By setting your rune here, this may cause your equipement to change. Want to continue?", MsgBoxStyle.OkCancel, "Delete equipment") = MsgBoxResult.Ok
            Else
                bContinue = True
            End If

            If bContinue Then
                _ValidateAttribute(oNumeric, 4)
                If Not oNumeric.Tag Is Nothing Then
                    Current.Player.ItemsAttribute(CType(oNumeric.Tag, PlayerAttribute).Type) = CInt(Val(oNumeric.Text))
                End If

                ' Rebuilding rewrites every primary box with its handlers detached, so it does not
                ' re-enter this method. It also refreshes the shown scores and next-point costs.
                _BindPrimary()
            Else
                RemoveHandler oNumeric.TextChanged, AddressOf txtItemAttribute_TextChanged
                ' Reads the Tag without a Nothing check, so this path relies on the box having
                ' been tagged during binding.
                oNumeric.Text = Current.Player.ItemsAttribute(CType(oNumeric.Tag, PlayerAttribute).Type).ToString
                AddHandler oNumeric.TextChanged, AddressOf txtItemAttribute_TextChanged
            End If
        Catch exc As Exception
            LogError("txtPrimaryAttribute_ValueChanged", exc)
        End Try
    End Sub

    Private Sub txtNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        Try
            ' The note is stored on every keystroke, so the player always holds the box's current
            ' text.
            Current.Player.Note = txtNotes.Text
        Catch exc As Exception
            LogError("txtNotes_TextChanged", exc)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            ' Saves the in-memory player as it has been edited on this page.
            Database.SaveCharacter(Current.Player)
        Catch exc As Exception
            LogError("Load", exc)
        End Try
    End Sub

    ''' <summary>
    ''' Runs even while the tab is hidden, because it is attached at Load. It redoes the captions
    ''' and both class panels.
    ''' </summary>
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _BindTranslatedRessource()
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        ' ShowDialog blocks until the export form closes. A form shown modally is not disposed
        ' when it closes, so Dispose releases it here.
        Dim frm As New frmExport
        frm.ShowDialog()
        frm.Dispose()

    End Sub
#End Region

End Class
