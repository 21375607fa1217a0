' Shows one account or team slot as a compact card: the player's name, abbreviated class with
' level, and two rows of eight skill icons, or an empty panel with New and Open buttons when the
' slot holds no player. Setting PlayerIndex looks up the slot's player in the account or the team,
' depending on Current.Mode, and BindPlayer then paints the card from that cached player.
' RegisterEvents hooks the shared Current, Account and parent frmMain events plus click handlers
' on the child controls, and UnregisterEvents removes the shared ones, so callers pair the two.
' Clicking a card makes its player the current player, and only the current player's card gets a
' white frame and the skill highlight.
Imports PriraFen

Public Class ucMiniPlayer

#Region "Member Variables"
    ''' <summary>
    ''' Cached player for this slot, set by the PlayerIndex setter and refreshed in
    ''' _CurrentPlayerChanged. Nothing means an empty slot, and BindPlayer uses that to choose which
    ''' panel to show.
    ''' </summary>
    Private WithEvents _oPlayer As PriraFen.Player
    ''' <summary>
    ''' Slot index used to read and write Current.Account.Player or Current.Team.Player, so clicks
    ''' and buttons always address the collection entry rather than the cached object.
    ''' </summary>
    Private _iPlayerIndex As Integer
#End Region

#Region "Form Event"

    ''' <summary>
    ''' The language handler is added here rather than in RegisterEvents, so translated texts follow
    ''' language changes whether or not the other events are registered.
    ''' </summary>
    Private Sub ucMiniPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' bind translated ressource
            _BindResources()

            ' bind language changed event
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged

        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindResources()
        Try
            ' Child controls get the base colours first, and then the panels themselves are
            ' recoloured. The control's own BorderColorApp background shows as a frame around the
            ' panels, which BindPlayer turns white for the current player.
            SetFormBaseColor(oBackGround.Controls)
            SetFormBaseColor(oEmpty.Controls)
            Me.BackColor = BorderColorApp
            oBackGround.BackColor = BackColorBox
            oEmpty.BackColor = BackColorBox

            ' At load _oPlayer may still be Nothing, and then only the button texts are set.
            _BindTranslatedRessource()
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' The setter only resolves the player and does not repaint, so BindPlayer must be called
    ''' afterwards. If the account or team is Nothing, the slot becomes empty; in team mode with
    ''' Value 2, for example, _oPlayer becomes Current.Team.Player(2).
    ''' </summary>
    Public Property PlayerIndex() As Integer
        Get
            Return _iPlayerIndex
        End Get
        Set(ByVal Value As Integer)
            _iPlayerIndex = Value

            ' Any mode other than Account is treated as team mode.
            If Current.Mode = PriraFen.AppMode.Account Then
                If Not IsNothing(Current.Account) Then
                    _oPlayer = Current.Account.Player(Value)
                Else
                    _oPlayer = Nothing
                End If
            Else
                ' team mode
                If Not IsNothing(Current.Team) Then
                    _oPlayer = Current.Team.Player(Value)
                Else
                    _oPlayer = Nothing
                End If
            End If
        End Set
    End Property

#End Region

#Region "Behaviour"

    ''' <summary>
    ''' Rebuilds the card from _oPlayer. Current.Player must not be Nothing here, because its Name
    ''' is read; otherwise the exception is logged and the card is left partly bound.
    ''' </summary>
    Public Sub BindPlayer()
        Try
            If Not _oPlayer Is Nothing Then

                ' show player information
                oBackGround.Visible = True
                ' Clears the highlight before the toolbar images are replaced, since the
                ' highlighted icon may no longer hold a skill.
                _SelectToolbarSkill(Nothing)

                ' hide open character region
                oEmpty.Visible = False

                ' display player name
                lblName.Text = _oPlayer.Name

                ' display player class
                lblClasses.Text = _oPlayer.ClassAbbreviated & " " & _oPlayer.Level.ToString

                ' display toolbar1
                _BindSkillToolBar1()

                ' display toolbar2
                _BindSkillToolBar2()

                ' Compares names instead of references, because the current player can be a
                ' different object from the one held in the slot (see the note in
                ' _CurrentPlayerChanged).
                If _oPlayer.Name = Current.Player.Name Then
                    Me.BackColor = Color.White
                Else
                    Me.BackColor = BorderColorApp
                End If

            Else
                ' show open character region
                oEmpty.Visible = True

                ' hide player information
                oBackGround.Visible = False

                Me.BackColor = BorderColorApp
            End If

        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps row 0 of ToolBarSkill, columns 0 to 7, onto imgToolbar1Skill1 to 8 at 32 pixels. The
    ''' Tag keeps the raw skill value so that _SelectToolbarSkill can tell empty icons apart. In
    ''' team mode oAccount stays Nothing, so GetImage receives Nothing.
    ''' </summary>
    Private Sub _BindSkillToolBar1()
        Dim oAccount As Account

        If Current.Mode = AppMode.Account Then
            oAccount = Current.Account
        End If

        imgToolbar1Skill1.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 0), oAccount, 32)
        imgToolbar1Skill1.Tag = _oPlayer.ToolBarSkill(0, 0)

        imgToolbar1Skill2.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 1), oAccount, 32)
        imgToolbar1Skill2.Tag = _oPlayer.ToolBarSkill(0, 1)

        imgToolbar1Skill3.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 2), oAccount, 32)
        imgToolbar1Skill3.Tag = _oPlayer.ToolBarSkill(0, 2)

        imgToolbar1Skill4.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 3), oAccount, 32)
        imgToolbar1Skill4.Tag = _oPlayer.ToolBarSkill(0, 3)

        imgToolbar1Skill5.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 4), oAccount, 32)
        imgToolbar1Skill5.Tag = _oPlayer.ToolBarSkill(0, 4)

        imgToolbar1Skill6.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 5), oAccount, 32)
        imgToolbar1Skill6.Tag = _oPlayer.ToolBarSkill(0, 5)

        imgToolbar1Skill7.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 6), oAccount, 32)
        imgToolbar1Skill7.Tag = _oPlayer.ToolBarSkill(0, 6)

        imgToolbar1Skill8.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(0, 7), oAccount, 32)
        imgToolbar1Skill8.Tag = _oPlayer.ToolBarSkill(0, 7)
    End Sub

    ''' <summary>
    ''' Same mapping for row 1: column n goes to imgToolbar2Skill(n+1), so ToolBarSkill(1, 4) fills
    ''' imgToolbar2Skill5.
    ''' </summary>
    Private Sub _BindSkillToolBar2()
        Dim oAccount As Account

        If Current.Mode = AppMode.Account Then
            oAccount = Current.Account
        End If

        imgToolbar2Skill1.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 0), oAccount, 32)
        imgToolbar2Skill1.Tag = _oPlayer.ToolBarSkill(1, 0)

        imgToolbar2Skill2.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 1), oAccount, 32)
        imgToolbar2Skill2.Tag = _oPlayer.ToolBarSkill(1, 1)

        imgToolbar2Skill3.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 2), oAccount, 32)
        imgToolbar2Skill3.Tag = _oPlayer.ToolBarSkill(1, 2)

        imgToolbar2Skill4.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 3), oAccount, 32)
        imgToolbar2Skill4.Tag = _oPlayer.ToolBarSkill(1, 3)

        imgToolbar2Skill5.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 4), oAccount, 32)
        imgToolbar2Skill5.Tag = _oPlayer.ToolBarSkill(1, 4)

        imgToolbar2Skill6.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 5), oAccount, 32)
        imgToolbar2Skill6.Tag = _oPlayer.ToolBarSkill(1, 5)

        imgToolbar2Skill7.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 6), oAccount, 32)
        imgToolbar2Skill7.Tag = _oPlayer.ToolBarSkill(1, 6)

        imgToolbar2Skill8.Image = ImageManager.GetImage(_oPlayer.ToolBarSkill(1, 7), oAccount, 32)
        imgToolbar2Skill8.Tag = _oPlayer.ToolBarSkill(1, 7)
    End Sub

    ''' <summary>
    ''' Runs at load and on each language change. The class label is rebuilt in the same format
    ''' BindPlayer uses.
    ''' </summary>
    Private Sub _BindTranslatedRessource()
        cmdNew.Text = Language.GetText("globalNew")
        cmdOpen.Text = Language.GetText("globalOpen")

        ' display player class
        If Not _oPlayer Is Nothing Then
            lblClasses.Text = _oPlayer.ClassAbbreviated & " " & _oPlayer.Level.ToString
        End If
    End Sub
#End Region

#Region "Event"

    ''' <summary>
    ''' Expects ParentForm to be set, otherwise the frmMain skill event is not hooked, and expects
    ''' Current.Player to be non-null. If Current.Player is Nothing, the two handlers before it are
    ''' already attached, but the player handler, the frmMain handler and the click binding are
    ''' skipped.
    ''' </summary>
    Public Sub RegisterEvents()
        Try
            ' UnregisterEvents must remove the same handler, or the control stays subscribed.
            AddHandler Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged
            AddHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
            AddHandler Current.Player.PlayerChanged, AddressOf Me._PlayerChanged
            ' CType throws if the parent form is not a frmMain, and the exception is then logged.
            If Not ParentForm Is Nothing Then
                AddHandler CType(ParentForm, frmMain).ImgSkillChanged, AddressOf _SelectToolBarSkillWithControlName
            End If

            ' browsing all control and put a clickevent
            _BindClickEvents(Me.Controls)

        Catch ex As Exception
            LogError("_RegisterEvents", ex)

            ' Logs again when Current.Player is Nothing, because dereferencing it is the likely
            ' cause of the failure above.
            If Current.Player Is Nothing Then
                LogError("Current.Player Is Nothing", ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes the same handlers RegisterEvents adds. RemoveHandler for a delegate that was never
    ''' added does nothing, so this can run after a partial registration. Click handlers from
    ''' _BindClickEvents stay attached.
    ''' </summary>
    Public Sub UnregisterEvents()
        Try
            RemoveHandler Account.SkillLockChanged, AddressOf _CurrentSkillLockChanged
            RemoveHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
            RemoveHandler Current.Player.PlayerChanged, AddressOf Me._PlayerChanged
            If Not ParentForm Is Nothing Then
                RemoveHandler CType(ParentForm, frmMain).ImgSkillChanged, AddressOf _SelectToolBarSkillWithControlName
            End If


        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    ''' <summary>
    ''' In the event the skill lock changes, rebind the skill toolbars
    ''' </summary>
    Private Sub _CurrentSkillLockChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' An empty slot has no toolbars to redraw.
            If Not _oPlayer Is Nothing Then
                _BindSkillToolBar1()
                _BindSkillToolBar2()
            End If
        Catch ex As Exception
            LogError("_CurrentSkillLockChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' In the event we change of current player, rebind the player
    ''' </summary>
    Private Sub _CurrentPlayerChanged(ByVal voPlayerOld As Player, ByVal voPlayerNew As Player)
        ' The current player object has changed, so our handler moves from the old player to it.
        Try
            ' reregistered new player event
            If Not voPlayerOld Is Nothing Then RemoveHandler voPlayerOld.PlayerChanged, AddressOf Me._PlayerChanged
            ' Removing before adding leaves exactly one subscription on the new current player,
            ' even if the handler was already attached; a second one would run BindPlayer twice
            ' for each change.
            RemoveHandler Current.Player.PlayerChanged, AddressOf Me._PlayerChanged
            AddHandler Current.Player.PlayerChanged, AddressOf Me._PlayerChanged

            ' if control is current player
            If Not _oPlayer Is Nothing AndAlso _oPlayer.Name = Current.Player.Name Then
                ' current player in minimode is copy of account or team, resource are duplicate
                ' and directly modify in the account, no updating is necessary in this control
                ' but for image selection, we take the current player directly in the accoun.
                If Current.Mode = PriraFen.AppMode.Account Then
                    ' Re-reads the slot by index, so the card shows the object now held in the
                    ' account or team.
                    _oPlayer = Current.Account.Player(_iPlayerIndex)
                Else
                    ' team mode
                    _oPlayer = Current.Team.Player(_iPlayerIndex)
                End If

                ' BindPlayer also applies the white frame, because the names now match.
                BindPlayer()
            Else
                ' Cards that no longer show the current player drop the highlight and the white
                ' frame.
                _SelectToolbarSkill(Nothing)
                Me.BackColor = BorderColorApp
            End If

        Catch ex As Exception
            LogError("_PlayerChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every registered card receives this when the current player changes, not only the card that
    ''' shows it. Each one rebinds its own _oPlayer and recomputes its frame.
    ''' </summary>
    Private Sub _PlayerChanged(ByVal source As Object, ByVal e As System.EventArgs)
        Try
            BindPlayer()
        Catch ex As Exception
            LogError("_PlayerChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so any exception here reaches whatever raised LanguageChanged.
    ''' </summary>
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        _BindTranslatedRessource()
    End Sub

    ''' <summary>
    ''' Get all control in the form
    ''' </summary>
    Private Sub _BindClickEvents(ByVal voControls As Control.ControlCollection)
        Try
            For Each oControl As Control In voControls
                ' if isn't PictureBox
                If oControl.GetType.Equals(GetType(PictureBox)) = False Then
                    ' if control have sub control, recurse
                    _BindClickEvents(oControl.Controls)

                    ' add event click
                    AddHandler oControl.Click, AddressOf ucMiniPlayer_Click
                Else
                    AddHandler oControl.Click, AddressOf ucMiniPlayerSkill_Click
                End If
            Next
        Catch ex As Exception
            LogError("_BindClickEvents", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes this slot's player current first, which highlights this card, and then asks frmMain to
    ''' select by control name. Every card has the same control names, so only the current player's
    ''' card reacts in _SelectToolBarSkillWithControlName.
    ''' </summary>
    Private Sub ucMiniPlayerSkill_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ucMiniPlayer_Click(sender, e)
            CType(ParentForm, frmMain).SelectToolBarSkillWithControlName(CType(sender, PictureBox).Name)
        Catch ex As Exception
            LogError("ucMiniPlayerSkill_Click", ex)
        End Try
    End Sub

    Private Sub ucMiniPlayer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Clicking an empty slot does nothing.
            If Not _oPlayer Is Nothing Then
                If Current.Mode = PriraFen.AppMode.Account Then
                    Current.Player = Current.Account.Player(_iPlayerIndex)
                Else
                    ' team mode
                    Current.Player = Current.Team.Player(_iPlayerIndex)
                End If
            End If
        Catch ex As Exception
            LogError("ucMiniPlayer_Click", ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Moves the overlay so its centre matches the base image. A 40x40 highlight over a 32x32 icon
    ''' at (100, 50) lands at (96, 46). CInt rounds half to even, so a difference of 3 gives an
    ''' offset of CInt(1.5) = 2.
    ''' </summary>
    Private Sub _CenterImage(ByVal voImageBase As PictureBox, ByVal voImageToCenter As PictureBox)
        Try

            ' Centres the larger highlight behind the skill image.
            voImageToCenter.Location = New Point(voImageBase.Location.X - CInt((voImageToCenter.Width - voImageBase.Width) / 2), voImageBase.Location.Y - CInt((voImageToCenter.Height - voImageBase.Height) / 2))

        Catch ex As Exception
            LogError("_CenterImage", ex)
        End Try
    End Sub


    Private Sub _SelectToolbarSkill(ByVal voSkillImage As PictureBox)
        ' The highlight appears only for an icon whose Tag holds a non-empty skill value. Nothing
        ' or an empty toolbar slot hides it.
        If Not voSkillImage Is Nothing AndAlso Not voSkillImage.Tag Is Nothing AndAlso voSkillImage.Tag.ToString.Length > 0 Then
            _CenterImage(voSkillImage, imgSkillSelected)
            imgSkillSelected.Visible = True
        Else
            imgSkillSelected.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Only the card of the current player reacts; other cards keep the state set in
    ''' _CurrentPlayerChanged. An unknown name hides the highlight. There is no Try block, and
    ''' Current.Player must be non-null.
    ''' </summary>
    Private Sub _SelectToolBarSkillWithControlName(ByVal vsImgName As String)
        Dim bIsCurrentPlayer As Boolean = False
        If _oPlayer IsNot Nothing Then
            If _oPlayer.Name = Current.Player.Name Then
                bIsCurrentPlayer = True
            End If
        End If
        If bIsCurrentPlayer Then
            Select Case vsImgName
                Case imgToolbar1Skill1.Name
                    _SelectToolbarSkill(imgToolbar1Skill1)
                Case imgToolbar1Skill2.Name
                    _SelectToolbarSkill(imgToolbar1Skill2)
                Case imgToolbar1Skill3.Name
                    _SelectToolbarSkill(imgToolbar1Skill3)
                Case imgToolbar1Skill4.Name
                    _SelectToolbarSkill(imgToolbar1Skill4)
                Case imgToolbar1Skill5.Name
                    _SelectToolbarSkill(imgToolbar1Skill5)
                Case imgToolbar1Skill6.Name
                    _SelectToolbarSkill(imgToolbar1Skill6)
                Case imgToolbar1Skill7.Name
                    _SelectToolbarSkill(imgToolbar1Skill7)
                Case imgToolbar1Skill8.Name
                    _SelectToolbarSkill(imgToolbar1Skill8)

                Case imgToolbar2Skill1.Name
                    _SelectToolbarSkill(imgToolbar2Skill1)
                Case imgToolbar2Skill2.Name
                    _SelectToolbarSkill(imgToolbar2Skill2)
                Case imgToolbar2Skill3.Name
                    _SelectToolbarSkill(imgToolbar2Skill3)
                Case imgToolbar2Skill4.Name
                    _SelectToolbarSkill(imgToolbar2Skill4)
                Case imgToolbar2Skill5.Name
                    _SelectToolbarSkill(imgToolbar2Skill5)
                Case imgToolbar2Skill6.Name
                    _SelectToolbarSkill(imgToolbar2Skill6)
                Case imgToolbar2Skill7.Name
                    _SelectToolbarSkill(imgToolbar2Skill7)
                Case imgToolbar2Skill8.Name
                    _SelectToolbarSkill(imgToolbar2Skill8)
                Case Else
                    _SelectToolbarSkill(Nothing)
            End Select
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        ' If SaveAndContinue returns False, the removal is cancelled and the slot keeps its
        ' player.
        If CType(ParentForm, frmMain).SaveAndContinue Then
            If Current.Mode = PriraFen.AppMode.Account Then
                Current.Account.Player(_iPlayerIndex) = Nothing
            Else
                ' team mode
                Current.Team.Player(_iPlayerIndex) = Nothing
            End If
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Try
            ' OpenCharacter returning Nothing leaves the slot unchanged.
            Dim oPlayer As Player = CType(ParentForm, frmMain).OpenCharacter

            If Not oPlayer Is Nothing Then
                If Current.Mode = PriraFen.AppMode.Account Then
                    ' The player is stored first and then read back by index, so Current.Player is
                    ' whatever the collection returns for the slot.
                    Current.Account.Player(_iPlayerIndex) = oPlayer
                    Current.Player = Current.Account.Player(_iPlayerIndex)
                Else
                    ' team mode
                    Current.Team.Player(_iPlayerIndex) = oPlayer
                    Current.Player = Current.Team.Player(_iPlayerIndex)
                End If
            End If
        Catch ex As Exception
            LogError("ucMiniPlayer_Click", ex)
        End Try
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Dim oPlayer As New Player
        ' Unlike Open, a new character is stored in the slot but not made the current player. It is
        ' saved first, so its file exists and the next New takes the next name.
        [Global].InitPlayerQuests(oPlayer)
        ' Quests are initialised before the save, so the saved character already includes them.
        Database.SaveCharacter(oPlayer)

        If Current.Mode = PriraFen.AppMode.Account Then
            Current.Account.Player(_iPlayerIndex) = oPlayer
        Else
            ' team mode
            Current.Team.Player(_iPlayerIndex) = oPlayer
        End If
    End Sub

End Class
