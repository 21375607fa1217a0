' An options dialog that draws its skinned frame and translated captions, then shows and edits the
' shared configuration held in PriraFen.Database.CurrentConfig. On load, _BindResources runs
' before _BindOption, so the images and captions are in place before the saved choices are applied
' to the controls. cmdOk_Click reads the controls back in the same mapping, writes them onto the
' same configuration object, persists it with SaveConfig and closes the form. Each handler and
' helper catches its own exceptions and logs them under the "frmMain" label instead of raising
' them.
Partial Public Class frmOption

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' _BindResources traps its own errors, so a missing image or text still lets
            ' _BindOption run and show the saved values.
            _BindResources()
            _BindOption()
        Catch ex As Exception
            LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub _BindResources()
        Try
            'Set Image
            SetFormBaseColor(Controls)
            ' The group box's radio buttons sit in its own Controls collection, so that collection
            ' is passed separately from the form's top-level one.
            SetFormBaseColor(Me.oGroupUpdate.Controls)

            ' The corner, edge and bottom pieces form the dialog's skinned frame, each taken from
            ' the shared image manager by key.
            Me.imgTopLeft.Image = PriraFen.ImageManager.GetImage("box_information_title")
            Me.imgTopCenter.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_title_top")
            Me.imgTopRight.Image = PriraFen.ImageManager.GetImage("box_information_title_right")

            Me.imgLeft.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_left")
            Me.imgRight.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_right")
            Me.imgButtomLeft.Image = PriraFen.ImageManager.GetImage("box_main_c_bLeft")
            Me.imgBottom.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_bot")
            Me.imgButtonRight.Image = PriraFen.ImageManager.GetImage("box_main_c_bRight")

            Me.imgTitle.Image = PriraFen.ImageManager.GetImage("title_options")
            ' The title box is resized to the loaded image, replacing its Designer size.
            Me.imgTitle.Width = Me.imgTitle.Image.Width
            Me.imgTitle.Height = Me.imgTitle.Image.Height

            'Set translation
            oGroupUpdate.Text = PriraFen.Language.GetText("sectionSetupAskForUpdate")
            oRadAlways.Text = PriraFen.Language.GetText("globalAlways")
            oRadDay.Text = PriraFen.Language.GetText("globalDaily")
            oRadWeekly.Text = PriraFen.Language.GetText("globalWeekly")
            oRadMontly.Text = PriraFen.Language.GetText("globalMontly")
            oRadNever.Text = PriraFen.Language.GetText("globalNever")
            cmdOk.Text = PriraFen.Language.GetText("globalOk")

            oGroupTab.Text = PriraFen.Language.GetText("globalSkill")
            chkDisplayInfoMouseOver.Text = PriraFen.Language.GetText("sectionOptionDisplayInfoMouseOver")


            oTabMap.Text = PriraFen.Language.GetText("globalMap")
            chkKeepLoaded.Text = PriraFen.Language.GetText("sectionOptionKeepMapLoaded")
            lblMapInfo.Text = PriraFen.Language.GetText("sectionOtpionKeepMapLoadedInfo")

            Me.BackColor = BackColorBox
            ' This runs after the frame and title are sized, and it turns off automatic scaling
            ' for the form.
            Me.AutoScale = False
        Catch ex As Exception
            LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub _BindOption()
        Try
            Dim oConfig As PriraFen.Config = PriraFen.Database.CurrentConfig
            ' Case Else catches UpdateType.Never and also any stored value not listed here, so an
            ' unrecognised setting is shown as Never rather than leaving every button clear.
            Select Case oConfig.CheckForUpdate
                Case PriraFen.UpdateType.Always
                    oRadAlways.Checked = True
                Case PriraFen.UpdateType.OnceDay
                    oRadDay.Checked = True
                Case PriraFen.UpdateType.OnceWeek
                    oRadWeekly.Checked = True
                Case PriraFen.UpdateType.OnceMonth
                    oRadMontly.Checked = True
                Case Else
                    oRadNever.Checked = True
            End Select

            ' The checkboxes map one-to-one onto Boolean settings and are written back the same
            ' way in cmdOk_Click.
            chkDisplayInfoMouseOver.Checked = oConfig.DisplayInfoMouseOver
            chkKeepLoaded.Checked = oConfig.MapKeepLoaded
            chkTemplateArenaNetFolder.Checked = oConfig.SaveTemplateInGuildWars


        Catch ex As Exception
            LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Dim oConfig As PriraFen.Config = PriraFen.Database.CurrentConfig

            ' The first checked button in this order decides the value, so the test order matches
            ' the Select Case mapping in _BindOption.
            If oRadAlways.Checked Then
                oConfig.CheckForUpdate = PriraFen.UpdateType.Always
            ElseIf oRadDay.Checked Then
                oConfig.CheckForUpdate = PriraFen.UpdateType.OnceDay
            ElseIf oRadWeekly.Checked Then
                oConfig.CheckForUpdate = PriraFen.UpdateType.OnceWeek
            ElseIf oRadMontly.Checked Then
                oConfig.CheckForUpdate = PriraFen.UpdateType.OnceMonth
            Else
                ' An empty selection is saved as Never.
                oConfig.CheckForUpdate = PriraFen.UpdateType.Never
            End If

            oConfig.DisplayInfoMouseOver = chkDisplayInfoMouseOver.Checked
            oConfig.MapKeepLoaded = chkKeepLoaded.Checked

            oConfig.SaveTemplateInGuildWars = chkTemplateArenaNetFolder.Checked

            ' The changes above are made on the shared CurrentConfig object, and this call
            ' persists them.
            PriraFen.Database.SaveConfig()

            ' The form closes only when the save succeeds. If any step throws, the error is logged
            ' and the dialog stays open.
            Me.Close()
        Catch ex As Exception
            LogError("frmMain", ex)
        End Try
    End Sub

End Class
