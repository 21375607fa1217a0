' Setup form that lists the installed language packs, applies skin images and colours, shows the
' stored update-check interval as radio buttons, and writes everything back when the form closes.
' Picking a language calls Current.ChangeLang, and the handler subscribed on load to
' Current.LanguageChanged then re-applies the translated captions. Load never calls
' _BindTranslatedRessource directly, so captions are set only through that event. Closing runs
' _SaveConfig, which saves a default character and an account before storing the update interval.
' Errors in loading, binding and saving are logged and not rethrown.
Option Strict On
Option Explicit On 
Imports PriraFen
Public Class frmSetup

    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim sLang As String
            Dim aLang As String()
            aLang = Global.PriraFen.Database.LanguagePackListing
            For Each sLang In aLang
                ' An empty entry in the pack listing is shown as "English", so picking it passes
                ' "English", not the empty string, to ChangeLang.
                If sLang <> String.Empty Then
                    lstLanguage.Items.Add(sLang)
                Else
                    lstLanguage.Items.Add("English")
                End If
            Next
            _BindResources()
            _BindOption()
            ' Subscribed after the initial binding, so later language changes re-caption the
            ' controls.
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
        Catch ex As Exception
            [Global].LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub _BindResources()
        Try
            SetFormBaseColor(Me.Controls)
            SetFormBaseColor(oGroupUpdate.Controls)
            imgTopLeft.Image = ImageManager.GetImage("box_information_title")
            imgTopCenter.BackgroundImage = ImageManager.GetImage("box_information_title_top")
            imgTopRight.Image = ImageManager.GetImage("box_information_title_right")
            imgLeft.BackgroundImage = ImageManager.GetImage("box_main_left")
            imgRight.BackgroundImage = ImageManager.GetImage("box_information_right")
            imgButtomLeft.Image = ImageManager.GetImage("box_main_c_bLeft")
            imgBottom.BackgroundImage = ImageManager.GetImage("box_main_bot")
            imgButtonRight.Image = ImageManager.GetImage("box_main_c_bRight")
            imgTitle.Image = ImageManager.GetImage("title_options")
            ' The title box takes the image's own size, so the title picture is shown at its
            ' natural size.
            imgTitle.Width = imgTitle.Image.Width
            imgTitle.Height = imgTitle.Image.Height
            lblWarning.ForeColor = Color.Yellow
            Me.BackColor = BackColorBox
            Me.AutoScale = False
        Catch ex As Exception
            [Global].LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub _BindTranslatedRessource()
        lblAccountName.Text = Language.GetText("sectionSetupAccoutName") & ":"
        lblWarning.Text = Language.GetText("sectionSetupWarning")
        lblInstruction.Text = Language.GetText("sectionSetupWelcome")
        oGroupUpdate.Text = Language.GetText("sectionSetupAskForUpdate")
        oRadDay.Text = Language.GetText("globalDaily")
        oRadWeekly.Text = Language.GetText("globalWeekly")
        oRadMontly.Text = Language.GetText("globalMontly")
        oRadNever.Text = Language.GetText("globalNever")
    End Sub

    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _BindTranslatedRessource()
    End Sub

    Private Sub _BindOption()
        Try
            Dim oConfig As Config
            oConfig = PriraFen.Database.CurrentConfig


            ' Always is shown as Daily, so saving afterwards stores OnceDay and
            ' Always is not kept. Any other value, Never included, checks Never.
            Select Case oConfig.CheckForUpdate

                Case UpdateType.OnceDay, UpdateType.Always
                    oRadDay.Checked = True
                Case UpdateType.OnceWeek
                    oRadWeekly.Checked = True
                Case UpdateType.OnceMonth
                    oRadMontly.Checked = True
                Case Else
                    oRadNever.Checked = True
            End Select

        Catch ex As Exception
            [Global].LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Closing saves, so OK only closes.
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs for OK and for any other way the form closes, so the character, account and
    ''' interval are saved every time, even if nothing was edited.
    ''' </summary>
    Private Sub frmSetup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        _SaveConfig()
    End Sub

    Private Sub _SaveConfig()
        Try
            ' The character is always named "MyCharacter" and has its quests set up by
            ' InitPlayerQuests. It is saved before the account that holds it in slot 0.
            Dim oPlayer As New Player
            [Global].InitPlayerQuests(oPlayer)
            oPlayer.Name = "MyCharacter"
            PriraFen.Database.SaveCharacter(oPlayer)
            Dim oAccount As New PriraFen.Account()
            ' Only length is tested, so a whitespace-only name is kept, while an empty box falls
            ' back to "MyAccount".
            If txtAccountName.Text.Length > 0 Then
                oAccount.Name = txtAccountName.Text
            Else
                oAccount.Name = "MyAccount"
            End If

            oAccount.Player(0) = oPlayer
            PriraFen.Database.SaveAccount(oAccount)

            Dim oConfig As Config
            oConfig = PriraFen.Database.CurrentConfig

            ' Buttons are tested in the order Day, Weekly, Monthly. If none is checked, the value
            ' falls through to Never.
            If oRadDay.Checked Then
                oConfig.CheckForUpdate = UpdateType.OnceDay
            ElseIf oRadWeekly.Checked Then
                oConfig.CheckForUpdate = UpdateType.OnceWeek
            ElseIf oRadMontly.Checked Then
                oConfig.CheckForUpdate = UpdateType.OnceMonth
            Else
                oConfig.CheckForUpdate = UpdateType.Never
            End If

            ' SaveConfig takes no argument and is called after the interval is set on the object
            ' returned by CurrentConfig.
            PriraFen.Database.SaveConfig()
        Catch ex As Exception
            [Global].LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub lstLanguage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLanguage.SelectedIndexChanged
        ' The displayed text is what gets passed. The captions then update through LanguageChanged
        ' and _CurrentLanguageChanged, not here.
        Current.ChangeLang(lstLanguage.SelectedItem.ToString)
    End Sub
End Class
