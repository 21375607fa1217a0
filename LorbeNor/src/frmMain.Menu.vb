Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.Text

Imports PriraFen

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows an open dialog in the team folder, filtered to XML files, and returns the loaded team.
    ''' It returns Nothing when the dialog is dismissed or when loading throws; the exception is
    ''' logged. Unlike OpenCharacter, it does not ask about unsaved changes first.
    ''' </summary>
    Public Function OpenTeam() As Team
        Try
            ' A new dialog is created on each call and stored in the form's oOpenFileDialog field,
            ' which OpenCharacter and OpenAccount also overwrite.
            oOpenFileDialog = New OpenFileDialog()
            oOpenFileDialog.InitialDirectory = Database.FolderTeam
            oOpenFileDialog.Filter = "LorbeNor XML Template (*.xml)|*.xml"
            If oOpenFileDialog.ShowDialog = DialogResult.OK Then
                Return Database.LoadTeamFromFile(oOpenFileDialog.FileName)
            End If
        Catch ex As Exception
            LogError("OpenAccount", ex)
        End Try
        ' This is reached on Cancel and after a logged exception.
        Return Nothing
    End Function

#Region " Change Mode "

    ''' <summary>
    ''' SaveAll writes only the account and the team, so the player needs its own SaveCharacter
    ''' call. The player is written first, and each call logs its own failures, so one failure does
    ''' not stop the other.
    ''' </summary>
    Private Sub oMenuFileSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileSave.Click
        SaveCharacter()
        SaveAll()
    End Sub

    Private Sub oMenuFileNewCharacter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileNewCharacter.Click
        _NewCharacter()
    End Sub

    Private Sub oMenuFileNewAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileNewAccount.Click
        _NewAccount()
    End Sub

    Private Sub oMenuFileNewTeam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileNewTeam.Click
        _NewTeam()
    End Sub

    ''' <summary>
    ''' OpenCharacter has already asked about unsaved changes. Nothing means the user cancelled or
    ''' loading failed, and the current player is then kept.
    ''' </summary>
    Private Sub oMenuFileOpenCharacter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileOpenCharacter.Click
        Try
            Dim oPlayer As Player = OpenCharacter()
            If Not oPlayer Is Nothing Then
                Current.Player = oPlayer
            End If
        Catch ex As Exception
            LogError("oMenuFileOpenCharacter_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The order is: switch to account mode if needed, or otherwise save the account and team still
    ''' open, then assign the loaded account and show the account tab. A cancelled dialog changes
    ''' nothing.
    ''' </summary>
    Private Sub oMenuFileOpenAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileOpenAccount.Click
        Try
            Dim oAccount As Account = OpenAccount()
            If Not oAccount Is Nothing Then
                ' The save runs only when already in account mode. Switching mode skips it.
                If Current.Mode <> AppMode.Account Then
                    Current.Mode = AppMode.Account

                Else
                    ' save current account
                    SaveAll()
                End If
                ' set the account
                Current.Account(False) = oAccount
                Current.Tab = Tabs.Account
            End If
        Catch ex As Exception
            LogError("oMenuFileOpenAccount_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' This mirrors the account handler for teams. Team mode also shows Tabs.Account, as
    ''' oMenuModeTeam_Click and _NewTeam do.
    ''' </summary>
    Private Sub oMenuFileOpenTeam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileOpenTeam.Click
        Try
            Dim oTeam As Team = OpenTeam()
            If Not oTeam Is Nothing Then
                If Current.Mode <> AppMode.Teams Then
                    Current.Mode = AppMode.Teams
                Else
                    ' save current team if needed
                    SaveAll()
                End If
                ' update team collection
                Current.Team(False) = oTeam
                Current.Tab = Tabs.Account
            End If
        Catch ex As Exception
            LogError("oMenuFileOpenTeam_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The update dialog is modal and is disposed once it closes.
    ''' </summary>
    Private Sub oMenuToolsUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuToolsUpdates.Click
        Dim frm As New frmUpdate
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub oMenuToolsOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuToolsOptions.Click
        Dim frm As New frmOption
        frm.ShowDialog()
    End Sub

    Private Sub oMenuHelpReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuHelpReport.Click
        Dim frm As New frmReport
        frm.ShowDialog()
    End Sub

    Private Sub oMenuFileExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileExport.Click
        Dim frm As New frmExport
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub oMenuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuFileExit.Click
        ' Exit program
        Me.Close()
    End Sub

    Private Sub oMenuHelpAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuHelpAbout.Click
        Dim oLink As New Link("http://www.lorbenor.example/team.aspx")
    End Sub

    Private Sub oMenuHelpFAQ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuHelpFAQ.Click
        Dim oLink As New Link("http://www.lorbenor.example/FAQ.aspx")
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only if attached with AddHandler.
    ''' </summary>
    Private Sub oMenuTranslate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oLink As New Link("http://forum.lorbenor.example/Forum10-1.aspx")
    End Sub

#End Region

#Region " ContextMenu Skill "

    ''' <summary>
    ''' The menu is cleared and rebuilt on each popup, so outside account mode it opens empty.
    ''' SelectToolbarSkill first makes the right-clicked slot the current skill. For an empty slot
    ''' it leaves Current.Skill unchanged, so the item then names the skill selected before. The
    ''' DirectCast throws if the source control is not a PictureBox, and the exception is logged.
    ''' </summary>
    Private Sub oContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles oContextMenu.Popup
        Try
            oContextMenu.MenuItems.Clear()
            If Current.Mode = AppMode.Account Then
                SelectToolbarSkill(DirectCast(DirectCast(sender, ContextMenu).SourceControl, PictureBox))

                Dim oMenuItem As MenuItem
                ' One item toggles the state: a locked skill offers Unlock, and any other skill
                ' offers Lock. The click goes straight to the matching method on Current.
                If Current.Account.IsSkillLock(Current.Skill.Code) Then
                    oMenuItem = New MenuItem("Unlock " & Current.Skill.Name, New EventHandler(AddressOf Current.UnlockSkill))
                Else
                    oMenuItem = New MenuItem("Lock " & Current.Skill.Name, New EventHandler(AddressOf Current.LockSkill))
                End If
                oContextMenu.MenuItems.Add(oMenuItem)
            End If
        Catch ex As Exception
            LogError("oContextMenu_Popup", ex)
        End Try
    End Sub

#End Region

#Region " Change Resize & Resx "

    ''' <summary>
    ''' The logo is centred in the width left after the toolbar strip and the bottom information
    ''' panel, and the bug-report image is centred under it. For example, a form 1000 wide, a panel
    ''' 300, toolbars 150 and a logo 200 give (1000-300-150-10)/2 - 100 + 150 = 320. A bug image 100
    ''' wide then gets 320 + 50 = 370.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Set a good Location, the translator change the Width of Label
        Dim iXLogo As Integer = CInt((imgLogo.Width - imgBugReport.Width) / 2)
        Dim iX As Integer = CInt((Me.Width - imgInformationsBottom.Width - imgToolbars.Width - 10) / 2 - imgLogo.Width / 2) + imgToolbars.Width
        imgLogo.Location = New Point(iX, imgLogo.Location.Y)
        imgBugReport.Location = New Point(iX + iXLogo, imgBugReport.Location.Y)
    End Sub

    Public Sub PerformSearch(ByVal vsString As String)
        Current.Tab = Tabs.Skills
    End Sub

#End Region

    ''' <summary>
    ''' Window bounds are recorded only when the window is not maximised, so a maximised close keeps
    ''' the last normal position and size. The config is saved before the prompt, so it is written
    ''' even if the user cancels the close.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' set current config
        If Me.WindowState = FormWindowState.Maximized Then
            Database.CurrentConfig.IsMaximised = True
        Else
            Database.CurrentConfig.IsMaximised = False
            Database.CurrentConfig.StartPositionX = Me.Location.X
            Database.CurrentConfig.StartPositionY = Me.Location.Y
            Database.CurrentConfig.StartSizeX = Me.Size.Width
            Database.CurrentConfig.StartSizeY = Me.Size.Height
        End If
        ' Save config file
        Database.SaveConfig()
        ' Cancel in the prompt sets e.Cancel and keeps the form open. Otherwise the player,
        ' account and team are saved before empty players are removed.
        If SaveAndContinue() Then
            SaveCharacter()
            SaveAll()
            ' Each player of the current team is passed to DeleteIfEmpty after the saves.
            For Each oPlayer As Player In Current.Team.Players
                Database.DeleteIfEmpty(oPlayer)
            Next
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub imgBugReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgBugReport.Click
        ' Passing Nothing works because the report handler reads neither argument.
        oMenuHelpReport_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' There is no Handles clause. The sender must be a MenuItem, and its caption is passed as the
    ''' language to load.
    ''' </summary>
    Private Sub oMenuLanguage_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Change Language
        Current.ChangeLang(CType(sender, MenuItem).Text)
    End Sub

#Region " oMenuMode "

    ''' <summary>
    ''' The mode and tab change only when the mode differs, so choosing the active mode leaves the
    ''' current tab alone.
    ''' </summary>
    Private Sub oMenuModeAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuModeAccount.Click
        If Current.Mode <> AppMode.Account Then
            Current.Mode = AppMode.Account
            Current.Tab = Tabs.Account
        End If
    End Sub

    Private Sub oMenuModeTeam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuModeTeam.Click
        If Current.Mode <> AppMode.Teams Then
            Current.Mode = AppMode.Teams
            Current.Tab = Tabs.Account
        End If
    End Sub

    Private Sub oMenuItemEnglish_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles oMenuItemEnglish.Click
        ' English is selected by passing an empty language name, unlike the other language items,
        ' which pass their caption.
        Current.ChangeLang(String.Empty)
    End Sub

#End Region


#Region " Language "

    ''' <summary>
    ''' This runs when the language changes and rebinds every translated string on the form.
    ''' </summary>
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Reload ressources strings
        _BindTranslatedRessource()
    End Sub

#End Region

#Region " Redirection "

    Private Sub cmdAuthor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuthor.Click
        ' The link opens only when the current language pack supplies a website.
        If Current.CurrentLanguagePack.WebSite <> String.Empty Then
            Dim oLink As New Link(Current.CurrentLanguagePack.WebSite)
        End If
    End Sub

    Private Sub cmdAuthor_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuthor.MouseEnter
        ' Change mouse to link cursor
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub cmdAuthor_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuthor.MouseLeave
        ' Change mouse to normal cursor
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub imgLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLogo.Click
        Dim oLink As New Link("http://www.lorbenor.example")
    End Sub

    Private Sub imgLogo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLogo.MouseEnter
        ' Change mouse to link cursor
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgLogo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgLogo.MouseLeave
        ' Change mouse to normal cursor
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region " Form "

    ''' <summary>
    ''' The translation credit line is added only when the pack code is not "English". The other
    ''' lines are fixed text.
    ''' </summary>
    Private Sub oMenuHelpAbout2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles oMenuHelpAbout2.Click
        Dim oText As New StringBuilder
        oText.Append("LorbeNor " & Current.Version & " © LorbeNor.example 2005" & vbNewLine)
        If Current.CurrentLanguagePack.Code <> "English" Then
            oText.AppendFormat("Translation in {0} by {1} {2}" & vbNewLine, Current.CurrentLanguagePack.LangNameInEnglish, Current.CurrentLanguagePack.TranslatedBy, Current.CurrentLanguagePack.Authors)
        End If
        oText.Append("This program is not associated with Arena.Net but used by thousands of Guild Wars fans." & vbNewLine)
        oText.Append("Guild Wars ® is a registered trademark of NCsoft Corporation. Copyright © NCsoft Corporation. All right reserved." & vbNewLine)
        oText.Append(vbNewLine & "Important Contributor: Ardent, Bristle, Corvin, Dunmore, Elwen, Faro, Gessa")
        MessageBox.Show(oText.ToString, "About LorbeNor", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
    End Sub

    ''' <summary>
    ''' After the form has closed, the file named by Updater.APP_COPY_NAME in the startup folder is
    ''' deleted if it exists. A failure is logged and does not stop the exit.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            Dim sFilename As String = Application.StartupPath & "\" & Updater.APP_COPY_NAME
            If File.Exists(sFilename) Then
                File.Delete(sFilename)
            End If
        Catch ex As Exception
            LogError("_CheckForUpdates", ex)
        End Try
    End Sub


#End Region

#Region " Menu "

    ''' <summary>
    ''' Each campaign item flips its own flag in CurrentCampaign. It then calls _AssignMenu, so all
    ''' four check marks are re-read from the model, not toggled on the menu items.
    ''' </summary>
    Private Sub menuCore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuCore.Click
        CurrentCampaign.Selected(Campaign.Core) = Not CurrentCampaign.Selected(Campaign.Core)
        _AssignMenu()
    End Sub

    Private Sub menuProphecies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuProphecies.Click
        CurrentCampaign.Selected(Campaign.Prophecies) = Not CurrentCampaign.Selected(Campaign.Prophecies)
        _AssignMenu()
    End Sub

    Private Sub menuFactions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFactions.Click
        CurrentCampaign.Selected(Campaign.Factions) = Not CurrentCampaign.Selected(Campaign.Factions)
        _AssignMenu()
    End Sub

    Private Sub menuNightfall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuNightfall.Click
        CurrentCampaign.Selected(Campaign.Nightfall) = Not CurrentCampaign.Selected(Campaign.Nightfall)
        _AssignMenu()
    End Sub

    ''' <summary>
    ''' The check marks mirror CurrentCampaign.Selected, which is the only source of truth. Any code
    ''' that changes a campaign flag must call this for the menu to show it.
    ''' </summary>
    Private Sub _AssignMenu()
        menuCore.Checked = CurrentCampaign.Selected(Campaign.Core)
        menuProphecies.Checked = CurrentCampaign.Selected(Campaign.Prophecies)
        menuFactions.Checked = CurrentCampaign.Selected(Campaign.Factions)
        menuNightfall.Checked = CurrentCampaign.Selected(Campaign.Nightfall)
    End Sub

#End Region

    ''' <summary>
    ''' The handler receives the control name of the selected slot, the same value
    ''' SelectToolbarSkill passes when it raises ImgSkillChanged.
    ''' </summary>
    Public Delegate Sub ImgSkillChangedEventHandler(ByVal vsImgName As String)

End Class
