' Shows the player's skill toolbar as two rows of eight picture slots and lets the user select
' slots and drag skills onto, between and off them. Slots are identified by control name, and each
' slot's Tag mirrors the skill code stored in Current.Player.ToolBarSkill(row, column). _MouseDown
' records the source slot and the dragged skill. _MouseUp hit-tests the cursor, rewrites the grid
' through _SetToolBarSkillCode, marks the player dirty, and rebinds both rows so the images catch
' up. The character, account and team commands at the end call SaveAndContinue before discarding a
' dirty player.
Imports System.Windows.Forms.Cursor

Imports PriraFen

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Toolbar "

    ''' <summary>
    ''' Maps a control name to its slot and selects it. Any unknown name, including an empty one,
    ''' falls to Case Else, which only hides the highlight.
    ''' </summary>
    Public Sub SelectToolBarSkillWithControlName(ByVal vsImgName As String)
        Select Case vsImgName
            Case imgToolbar1Skill1.Name
                SelectToolbarSkill(imgToolbar1Skill1)
            Case imgToolbar1Skill2.Name
                SelectToolbarSkill(imgToolbar1Skill2)
            Case imgToolbar1Skill3.Name
                SelectToolbarSkill(imgToolbar1Skill3)
            Case imgToolbar1Skill4.Name
                SelectToolbarSkill(imgToolbar1Skill4)
            Case imgToolbar1Skill5.Name
                SelectToolbarSkill(imgToolbar1Skill5)
            Case imgToolbar1Skill6.Name
                SelectToolbarSkill(imgToolbar1Skill6)
            Case imgToolbar1Skill7.Name
                SelectToolbarSkill(imgToolbar1Skill7)
            Case imgToolbar1Skill8.Name
                SelectToolbarSkill(imgToolbar1Skill8)
            Case imgToolbar2Skill1.Name
                SelectToolbarSkill(imgToolbar2Skill1)
            Case imgToolbar2Skill2.Name
                SelectToolbarSkill(imgToolbar2Skill2)
            Case imgToolbar2Skill3.Name
                SelectToolbarSkill(imgToolbar2Skill3)
            Case imgToolbar2Skill4.Name
                SelectToolbarSkill(imgToolbar2Skill4)
            Case imgToolbar2Skill5.Name
                SelectToolbarSkill(imgToolbar2Skill5)
            Case imgToolbar2Skill6.Name
                SelectToolbarSkill(imgToolbar2Skill6)
            Case imgToolbar2Skill7.Name
                SelectToolbarSkill(imgToolbar2Skill7)
            Case imgToolbar2Skill8.Name
                SelectToolbarSkill(imgToolbar2Skill8)
            Case Else
                SelectToolbarSkill(Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' A slot is selectable only when its Tag holds a non-empty code. That code is looked up
    ''' through Database.Skill into Current.Skill, the highlight is centred on the slot, and
    ''' ImgSkillChanged reports the slot's name. Otherwise only the highlight is hidden, and
    ''' Current.Skill keeps its previous value.
    ''' </summary>
    Public Sub SelectToolbarSkill(ByVal voSkillImage As PictureBox)
        If Not voSkillImage Is Nothing AndAlso Not voSkillImage.Tag Is Nothing AndAlso voSkillImage.Tag.ToString.Length > 0 Then
            Current.Skill = Database.Skill(voSkillImage.Tag.ToString)
            _CenterImage(voSkillImage, imgSkillSelected)
            imgSkillSelected.Visible = True
            RaiseEvent ImgSkillChanged(voSkillImage.Name)
        Else
            imgSkillSelected.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Location is relative to each control's parent, so the centring is correct only when the slot
    ''' and the highlight share the same container.
    ''' </summary>
    Private Sub _CenterImage(ByVal voImageBase As PictureBox, ByVal voImageToCenter As PictureBox)
        Try
            ' The highlight is shifted by half the size difference so it sits centred over the
            ' slot. For example, a 38x38 highlight over a 32x32 slot at (100,50) goes to (97,47).
            voImageToCenter.Location = New Point(voImageBase.Location.X - CInt((voImageToCenter.Width - voImageBase.Width) / 2), voImageBase.Location.Y - CInt((voImageToCenter.Height - voImageBase.Height) / 2))
        Catch ex As Exception
            ' On failure the error is logged and the highlight stays where it was.
            [Global].LogError("_CenterImage", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a slot to its cell in the grid: toolbar 1 is row 0 and toolbar 2 is row 1, and the
    ''' column is the skill number minus one. For example, imgToolbar2Skill3 reads ToolBarSkill(1,
    ''' 2).
    ''' </summary>
    Private Function _GetToolBarSkillCode(ByVal voImgSkill As PictureBox) As String
        Select Case voImgSkill.Name
            Case imgToolbar1Skill1.Name
                Return Current.Player.ToolBarSkill(0, 0)
            Case imgToolbar1Skill2.Name
                Return Current.Player.ToolBarSkill(0, 1)
            Case imgToolbar1Skill3.Name
                Return Current.Player.ToolBarSkill(0, 2)
            Case imgToolbar1Skill4.Name
                Return Current.Player.ToolBarSkill(0, 3)
            Case imgToolbar1Skill5.Name
                Return Current.Player.ToolBarSkill(0, 4)
            Case imgToolbar1Skill6.Name
                Return Current.Player.ToolBarSkill(0, 5)
            Case imgToolbar1Skill7.Name
                Return Current.Player.ToolBarSkill(0, 6)
            Case imgToolbar1Skill8.Name
                Return Current.Player.ToolBarSkill(0, 7)
            Case imgToolbar2Skill1.Name
                Return Current.Player.ToolBarSkill(1, 0)
            Case imgToolbar2Skill2.Name
                Return Current.Player.ToolBarSkill(1, 1)
            Case imgToolbar2Skill3.Name
                Return Current.Player.ToolBarSkill(1, 2)
            Case imgToolbar2Skill4.Name
                Return Current.Player.ToolBarSkill(1, 3)
            Case imgToolbar2Skill5.Name
                Return Current.Player.ToolBarSkill(1, 4)
            Case imgToolbar2Skill6.Name
                Return Current.Player.ToolBarSkill(1, 5)
            Case imgToolbar2Skill7.Name
                Return Current.Player.ToolBarSkill(1, 6)
            Case imgToolbar2Skill8.Name
                Return Current.Player.ToolBarSkill(1, 7)
        End Select
        ' A control that is not one of the sixteen slots yields an empty string, which _MouseUp
        ' treats as an empty target.
        Return ""
    End Function

    ''' <summary>
    ''' Writes the code into the same grid cell that _GetToolBarSkillCode reads, then copies it into
    ''' the Tag. The Tag is written even when the name matches no slot. The image is not refreshed
    ''' here, so callers rebind afterwards.
    ''' </summary>
    Private Sub _SetToolBarSkillCode(ByVal voImgSkill As PictureBox, ByVal vsSkillCode As String)
        Select Case voImgSkill.Name
            Case imgToolbar1Skill1.Name
                Current.Player.ToolBarSkill(0, 0) = vsSkillCode
            Case imgToolbar1Skill2.Name
                Current.Player.ToolBarSkill(0, 1) = vsSkillCode
            Case imgToolbar1Skill3.Name
                Current.Player.ToolBarSkill(0, 2) = vsSkillCode
            Case imgToolbar1Skill4.Name
                Current.Player.ToolBarSkill(0, 3) = vsSkillCode
            Case imgToolbar1Skill5.Name
                Current.Player.ToolBarSkill(0, 4) = vsSkillCode
            Case imgToolbar1Skill6.Name
                Current.Player.ToolBarSkill(0, 5) = vsSkillCode
            Case imgToolbar1Skill7.Name
                Current.Player.ToolBarSkill(0, 6) = vsSkillCode
            Case imgToolbar1Skill8.Name
                Current.Player.ToolBarSkill(0, 7) = vsSkillCode
            Case imgToolbar2Skill1.Name
                Current.Player.ToolBarSkill(1, 0) = vsSkillCode
            Case imgToolbar2Skill2.Name
                Current.Player.ToolBarSkill(1, 1) = vsSkillCode
            Case imgToolbar2Skill3.Name
                Current.Player.ToolBarSkill(1, 2) = vsSkillCode
            Case imgToolbar2Skill4.Name
                Current.Player.ToolBarSkill(1, 3) = vsSkillCode
            Case imgToolbar2Skill5.Name
                Current.Player.ToolBarSkill(1, 4) = vsSkillCode
            Case imgToolbar2Skill6.Name
                Current.Player.ToolBarSkill(1, 5) = vsSkillCode
            Case imgToolbar2Skill7.Name
                Current.Player.ToolBarSkill(1, 6) = vsSkillCode
            Case imgToolbar2Skill8.Name
                Current.Player.ToolBarSkill(1, 7) = vsSkillCode
        End Select
        voImgSkill.Tag = vsSkillCode
    End Sub

    ''' <summary>
    ''' Finds the control under the mouse by comparing the cursor's screen position with each
    ''' control's screen bounds. It returns Nothing when the cursor is over none of them.
    ''' </summary>
    Private Function _GetControl() As PictureBox
        Dim oScreen As System.Windows.Forms.Screen = System.Windows.Forms.Screen.FromControl(Me)
        Dim ctl As PictureBox
        ' Position is Cursor.Position, made available unqualified by the Imports at the top. It is
        ' in screen coordinates, and the 1x1 rectangle turns it into a point test for
        ' IntersectsWith.
        Dim oCursorRect As Rectangle = New Rectangle(Position, New System.Drawing.Size(1, 1)), oWorkingRect As Rectangle

        ' The first control in list order that contains the cursor wins.
        For Each ctl In _oSkillToolbarObjects
            oWorkingRect = ctl.RectangleToClient(oScreen.WorkingArea)
            ' RectangleToClient of the working area yields the working-area origin minus the
            ' control's screen origin, so Abs plus the working-area offset gives back the
            ' control's screen position. This holds only while the control's top-left lies at or
            ' beyond the working area's top-left. For example, a working area at (0,0) and a
            ' control at screen (300,200) give oWorkingRect at (-300,-200), which becomes (300,200).
            If New Rectangle(Math.Abs(oWorkingRect.Location.X) + oScreen.WorkingArea.Left, Math.Abs(oWorkingRect.Location.Y) + oScreen.WorkingArea.Top, ctl.Size.Width, ctl.Size.Height).IntersectsWith(oCursorRect) Then
                Return ctl
            End If
        Next

        Return Nothing
    End Function

    Private Sub _BindToolBarSkill1()
        ' This stays Nothing outside account mode and is passed to GetImage as such.
        Dim oAccount As Account

        ' The account only in account mode
        If Current.Mode = AppMode.Account Then
            oAccount = Current.Account
        End If

        ' Each slot gets its image from its grid code plus the account, and its Tag gets the same
        ' code. Selection and dragging read the code back from the Tag, not from the grid.
        imgToolbar1Skill1.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 0), oAccount)
        imgToolbar1Skill1.Tag = Current.Player.ToolBarSkill(0, 0)
        imgToolbar1Skill2.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 1), oAccount)
        imgToolbar1Skill2.Tag = Current.Player.ToolBarSkill(0, 1)
        imgToolbar1Skill3.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 2), oAccount)
        imgToolbar1Skill3.Tag = Current.Player.ToolBarSkill(0, 2)
        imgToolbar1Skill4.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 3), oAccount)
        imgToolbar1Skill4.Tag = Current.Player.ToolBarSkill(0, 3)
        imgToolbar1Skill5.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 4), oAccount)
        imgToolbar1Skill5.Tag = Current.Player.ToolBarSkill(0, 4)
        imgToolbar1Skill6.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 5), oAccount)
        imgToolbar1Skill6.Tag = Current.Player.ToolBarSkill(0, 5)
        imgToolbar1Skill7.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 6), oAccount)
        imgToolbar1Skill7.Tag = Current.Player.ToolBarSkill(0, 6)
        imgToolbar1Skill8.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(0, 7), oAccount)
        imgToolbar1Skill8.Tag = Current.Player.ToolBarSkill(0, 7)
    End Sub

    ''' <summary>
    ''' Repeats the binding for row 1. Unlike row 0, it is Friend, so code elsewhere in the assembly
    ''' can refresh the second bar on its own.
    ''' </summary>
    Friend Sub _BindToolBarSkill2()
        Dim oAccount As Account

        ' The account only in account mode
        If Current.Mode = AppMode.Account Then
            oAccount = Current.Account
        End If

        imgToolbar2Skill1.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 0), oAccount)
        imgToolbar2Skill1.Tag = Current.Player.ToolBarSkill(1, 0)
        imgToolbar2Skill2.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 1), oAccount)
        imgToolbar2Skill2.Tag = Current.Player.ToolBarSkill(1, 1)
        imgToolbar2Skill3.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 2), oAccount)
        imgToolbar2Skill3.Tag = Current.Player.ToolBarSkill(1, 2)
        imgToolbar2Skill4.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 3), oAccount)
        imgToolbar2Skill4.Tag = Current.Player.ToolBarSkill(1, 3)
        imgToolbar2Skill5.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 4), oAccount)
        imgToolbar2Skill5.Tag = Current.Player.ToolBarSkill(1, 4)
        imgToolbar2Skill6.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 5), oAccount)
        imgToolbar2Skill6.Tag = Current.Player.ToolBarSkill(1, 5)
        imgToolbar2Skill7.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 6), oAccount)
        imgToolbar2Skill7.Tag = Current.Player.ToolBarSkill(1, 6)
        imgToolbar2Skill8.Image = ImageManager.GetImage(Current.Player.ToolBarSkill(1, 7), oAccount)
        imgToolbar2Skill8.Tag = Current.Player.ToolBarSkill(1, 7)
    End Sub

    ''' <summary>
    ''' Starts a drag by remembering which slot was pressed and which skill it holds.
    ''' </summary>
    Private Sub _MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Clicks that arrive while another form is active, such as a dialog, are ignored.
            If Me.Equals(Form.ActiveForm) Then

                Dim oSkillImage As PictureBox = _GetControl()

                ' A Tag that is empty but not Nothing still starts a drag. SelectToolbarSkill then
                ' only hides the highlight, because the code is empty.
                If Not IsNothing(oSkillImage) AndAlso Not oSkillImage.Tag Is Nothing Then
                    Current.SkillDrag = Database.Skill(oSkillImage.Tag.ToString)
                    ' A non-Nothing _imgSkillFrom tells _MouseUp that the drag began on a bar
                    ' rather than elsewhere. _MouseUp clears it in every case.
                    _imgSkillFrom = oSkillImage
                    ' The dragged code is handed to SetCursor here, and _MouseUp passes Nothing to
                    ' undo it.
                    SetCursor(oSkillImage.Tag.ToString)
                    SelectToolbarSkill(oSkillImage)
                End If

            End If
        Catch ex As Exception
            [Global].LogError("_MouseDown", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Completes a drag in one of three ways: moving between bar slots, dropping off the bar, or
    ''' placing a skill that did not come from a bar.
    ''' </summary>
    Private Sub _MouseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The reset after this block runs even when the form is inactive or no drag is in
            ' progress.
            If Me.Equals(Form.ActiveForm) AndAlso Not Current.SkillDrag Is Nothing Then
                Dim oSkillImage As PictureBox

                ' Bar to Bar with replace
                If Not _imgSkillFrom Is Nothing Then
                    Dim sFrom As String
                    Dim sTo As String

                    oSkillImage = _GetControl()

                    ' The target counts as a bar slot only if its name starts with "imgToolbar".
                    ' Any other drop goes to the Else branch below.
                    If Not IsNothing(oSkillImage) AndAlso Mid(oSkillImage.Name, 1, "imgToolbar".Length) = "imgToolbar" Then

                        ' Dropping a slot onto itself changes no codes; the slot is only
                        ' reselected and both rows rebound.
                        If Not _imgSkillFrom Is oSkillImage Then

                            ' From and To
                            sFrom = _imgSkillFrom.Tag.ToString
                            sTo = _GetToolBarSkillCode(oSkillImage)

                            If Not _imgSkillFrom.Name.StartsWith(oSkillImage.Name.Substring(11)) AndAlso Not sTo Is Nothing Then
                                ' Set and Bind
                                ' Erase
                                _SetToolBarSkillCode(_imgSkillFrom, "")
                                _SetToolBarSkillCode(oSkillImage, "")

                                ' And Set again
                                If sTo.Length > 0 Then
                                    ' An empty target leaves the source erased, so the skill moves
                                    ' instead of swapping.
                                    _SetToolBarSkillCode(_imgSkillFrom, sTo)
                                Else
                                    ' The source's picture is blanked at once, although the rebind
                                    ' below also redraws it from the empty code.
                                    _imgSkillFrom.Image = ImageManager.GetImage("")
                                End If
                            End If

                            ' The target always receives the dragged code, whether or not the swap
                            ' branch ran.
                            _SetToolBarSkillCode(oSkillImage, sFrom)
                            Current.Player.Dirty = True
                        End If
                    Else
                        ' Releasing a bar skill anywhere off the bar removes it from its slot and
                        ' clears the selection.
                        If Not IsNothing(_imgSkillFrom) Then
                            _SetToolBarSkillCode(_imgSkillFrom, "")
                            Current.Player.Dirty = True
                            SelectToolbarSkill(Nothing)
                        End If
                    End If

                Else
                    ' New Skill
                    oSkillImage = _GetControl()

                    If Not oSkillImage Is Nothing Then
                        _SetToolBarSkillCode(oSkillImage, Current.SkillDrag.Code)
                        Current.Player.Dirty = True
                    End If

                End If

                ' Both rows must be rebound because _SetToolBarSkillCode updates only the grid and
                ' the Tags, not the images.
                SelectToolbarSkill(oSkillImage)
                _BindToolBarSkill1()
                _BindToolBarSkill2()
            End If

            ' The drag state is always reset, so a stale source or skill cannot carry over into
            ' the next click.
            Current.SkillDrag = Nothing
            _imgSkillFrom = Nothing
            SetCursor(Nothing)
        Catch ex As Exception
            [Global].LogError("_MouseUp", ex)
        End Try
    End Sub

#End Region

#Region " Character "

    ''' <summary>
    ''' A new player replaces the current one only after SaveAndContinue allows discarding it. Its
    ''' quests are then initialised through InitPlayerQuests.
    ''' </summary>
    Public Sub _NewCharacter()
        Try
            If SaveAndContinue() Then
                Current.Player = New Player
                InitPlayerQuests(Current.Player)
            End If
        Catch ex As Exception
            [Global].LogError("_SaveCharacter", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to account mode if needed, then replaces Current.Account with an empty one. The
    ''' previous account is not saved here.
    ''' </summary>
    Public Sub _NewAccount()
        Try
            If Current.Mode <> AppMode.Account Then
                Current.Mode = AppMode.Account
            End If

            Current.Account = New Account
            Current.Tab = Tabs.Account
        Catch ex As Exception
            [Global].LogError("_SaveCharacter", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same for teams: it enters team mode, replaces Current.Team, and selects
    ''' Tabs.Account as the current tab.
    ''' </summary>
    Public Sub _NewTeam()
        Try
            If Current.Mode <> AppMode.Teams Then
                Current.Mode = AppMode.Teams
            End If

            Current.Team = New Team
            Current.Tab = Tabs.Account
        Catch ex As Exception
            [Global].LogError("_SaveCharacter", ex)
        End Try
    End Sub

    Public Sub SaveCharacter()
        Try
            ' Exceptions are logged and not rethrown, so the caller cannot tell whether the save
            ' succeeded.
            Database.SaveCharacter(Current.Player)
        Catch ex As Exception
            [Global].LogError("_SaveCharacter", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the caller may discard the current player: when there is none, when it is
    ''' not dirty, or when the user answers No or answers Yes and the save succeeds. It returns False
    ''' on Cancel or if the prompt or the save throws.
    ''' </summary>
    Public Function SaveAndContinue() As Boolean
        ' With no current player there is nothing to lose, so the caller may proceed.
        If IsNothing(Current.Player) Then Return True

        If Current.Player.Dirty Then
            Try
                ' The prompt names the player so the user knows which character is being closed.
                Select Case MsgBox("You are about to close the character " & Current.Player.Name & "." & vbCrLf & vbCrLf & "Do you want to save?", MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.Cancel
                        Return False
                    Case MsgBoxResult.Yes
                        ' A save that throws is logged below and returns False, so the caller keeps
                        ' the player.
                        Database.SaveCharacter(Current.Player)
                        Return True
                    Case MsgBoxResult.No
                        Return True
                End Select
            Catch ex As Exception
                [Global].LogError("_SaveAndContinue", ex)
                Return False
            End Try
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Saves only the account and the team, not the player. If the account save throws, the team
    ''' save is skipped.
    ''' </summary>
    Public Sub SaveAll()
        Try
            If Not Current.Account Is Nothing Then Database.SaveAccount(Current.Account)
            If Not Current.Team Is Nothing Then Database.SaveTeam(Current.Team)
        Catch ex As Exception
            [Global].LogError("SaveAll", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the loaded player without assigning it to Current.Player. It returns Nothing if the
    ''' user keeps the current player, cancels the dialog, or an error is logged.
    ''' </summary>
    Public Function OpenCharacter() As Player
        Try
            If SaveAndContinue() Then
                ' A new dialog is created on every call and stored in the shared oOpenFileDialog
                ' field.
                oOpenFileDialog = New OpenFileDialog()
                oOpenFileDialog.InitialDirectory = Database.FolderCharacter()
                oOpenFileDialog.Filter = "LorbeNor XML Template (*.xml)|*.xml"
                If oOpenFileDialog.ShowDialog() = DialogResult.OK Then
                    Return Database.LoadCharacterFromFile(oOpenFileDialog.FileName)
                End If
            End If
        Catch ex As Exception
            [Global].LogError("_OpenCharacter", ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike OpenCharacter, it asks nothing about unsaved work before loading. It returns Nothing
    ''' on cancel or on a logged error.
    ''' </summary>
    Public Function OpenAccount() As Account
        Try
            oOpenFileDialog = New OpenFileDialog()
            oOpenFileDialog.InitialDirectory = Database.FolderAccount()
            oOpenFileDialog.Filter = "LorbeNor XML Template (*.xml)|*.xml"
            If oOpenFileDialog.ShowDialog() = DialogResult.OK Then
                Return Database.LoadAccountFromFile(oOpenFileDialog.FileName)
            End If
        Catch ex As Exception
            [Global].LogError("OpenAccount", ex)
        End Try
    End Function

#End Region

End Class
