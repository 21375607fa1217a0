''' <summary>
''' Export for forums, options and language packs through the program's own forms (frmExport,
''' frmOption, frmSetup) and Current.
''' </summary>
Public Class Issue10Tests
    ''' <summary>
    ''' Path of config.xml beside the executable; the tests read it as raw text and search for
    ''' element text such as "&lt;ExportStyle&gt;PlainText&lt;/ExportStyle&gt;", which proves a
    ''' setting reached the disk and is not only held in memory.
    ''' </summary>
    Private Shared ReadOnly CONFIG_FILE As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "config.xml")

    ''' <summary>
    ''' A Warrior/Monk at level 19 with an item bonus, an elite skill on the first bar and one
    ''' skill on the second.
    ''' </summary>
    Private Shared Function _Build(ByVal vsName As String) As Player
        ' Data and language are loaded before the player is built, because the skill codes set
        ' below, such as "BladeTempest", are printed by the export as names such as "Blade
        ' Tempest".
        Database.PreLoadXml(False)
        Current.LoadLang()
        Dim loPlayer As New Player()
        loPlayer.Name = vsName
        loPlayer.Note = "My note"
        loPlayer.Level = 19
        ' Base Strength 12 plus an item bonus of 1: the gwBBCode expectation writes them apart as
        ' "str=12+1".
        loPlayer.Attribute(PlayerAttributeType.Strength) = 12
        loPlayer.ItemsAttribute(PlayerAttributeType.Strength) = 1
        ' No secondary class is set here, yet the gwBBCode expectation reads "prof=W/Mo" and
        ' "hea=8".
        loPlayer.Attribute(PlayerAttributeType.HealingPrayers) = 8
        ' The first index is the bar and the second the slot: the elite sits on bar 0 and Stunning
        ' Maul on bar 1, which the export shows only when the second toolbar option is on.
        loPlayer.ToolBarSkill(0, 0) = "BladeTempest"
        loPlayer.ToolBarSkill(1, 0) = "StunningMaul"
        Return loPlayer
    End Function

    ''' <summary>
    ''' Opens frmExport with a stored style that no format button shows and every option off but
    ''' the skill links (unless vbKeep), checks the named buttons and returns the text in the box.
    ''' </summary>
    Private Shared Function _Export(ByVal vbKeep As Boolean, ByVal ParamArray vaChecked() As String) As String
        ' With vbKeep False the stored export settings are reset, so the text depends only on the
        ' buttons checked; with vbKeep True the settings left by the last opening stay, which is
        ' how reopening is tested.
        If Not vbKeep Then
            ' Because the stored style is one that no format button shows, checking any tested
            ' format button is a real change from the stored value.
            Database.CurrentConfig.ExportStyle = ConfigExportStyle.vbCodeNoColorNoSize
            Database.CurrentConfig.IncludeSkillDescription = False
            Database.CurrentConfig.IncludeNotes = False
            Database.CurrentConfig.Export2ndToolbar = False
            ' Skill links stay on, because the HTML, PunBB, VNBoard and vBCode expectations all
            ' contain the skill's library URL.
            Database.CurrentConfig.ExportLinkSkillName = True
        End If
        Using loForm As New frmExport
            loForm.Show()
            For Each lsName As String In vaChecked
                ' Focus first, as a click does: Mono's TextBox fails when its text changes while
                ' it keeps the focus.
                Dim loControl As Object = loForm.Controls.Find(lsName, True)(0)
                loControl.Focus()
                loControl.Checked = True
            Next
            Return loForm.Controls.Find("txtOutput", True)(0).Text
        End Using
    End Function

    ''' <summary>
    ''' There is one run for each format button, and both vsPart1 and vsPart2 must appear in the
    ''' text. In the radVbNoColor case the expected part is framed by vbLf, so lines are joined with
    ''' LF alone.
    ''' </summary>
    <Theory>
    <InlineData("radPlainText", ConfigExportStyle.PlainText, "Level: 19", "- Blade Tempest [Elite] (Swordsmanship)")>
    <InlineData("radHtml", ConfigExportStyle.Html, "<h4><font color=""#800000"">Tester</font></h4>", "<font color=""#FC5531""><b><a href=""http://www.skilltool.example/Library/Warrior/Swordsmanship/Blade-Tempest.aspx"">Blade Tempest</a></b> [Elite] (Swordsmanship)</font><br>")>
    <InlineData("radPunBB", ConfigExportStyle.PunBB, "Level: [color=red]19[/color]", "[color=#FC5531][b][URL=http://www.skilltool.example/Library/Warrior/Swordsmanship/Blade-Tempest.aspx]Blade Tempest[/url][/b] [Elite] (Swordsmanship)[/color]")>
    <InlineData("radVNBoard", ConfigExportStyle.VNBoard, "Level: 19", "[color=#FC5531][b][link=http://www.skilltool.example/Library/Warrior/Swordsmanship/Blade-Tempest.aspx]Blade Tempest[/link][/b]")>
    <InlineData("radPhpbb", ConfigExportStyle.phpBB, "[quote=""Powered by [url=http://www.skilltool.example]The tool for Guild War Freaks![/url]""][color=#800000]Tester[/color]", "Level: [color=red]19[/color]")>
    <InlineData("radvBcode", ConfigExportStyle.vBCode, "Level: 19", "[color=#FC5531][b][URL=http://www.skilltool.example/Library/Warrior/Swordsmanship/Blade-Tempest.aspx]Blade Tempest")>
    <InlineData("radVbNoColor", ConfigExportStyle.vBCodeNoColor, "Level: 19", vbLf & "[b]Blade Tempest[/b] [Elite] (Swordsmanship)" & vbLf)>
    <InlineData("radgwBBCode", ConfigExportStyle.gwBBCode, "[build prof=W/Mo name=""Tester"" str=12+1 hea=8][Blade Tempest][/build]", "My note")>
    Public Sub EachExportFormatWritesTheBuildAndIsSaved(ByVal vsFormat As String, ByVal viStyle As ConfigExportStyle, ByVal vsPart1 As String, ByVal vsPart2 As String)
        Current.Player = _Build("Tester")
        Dim lsText As String = _Export(False, vsFormat)
        Assert.Contains(vsPart1, lsText)
        Assert.Contains(vsPart2, lsText)
        Assert.Contains("<ExportStyle>" & viStyle.ToString() & "</ExportStyle>", File.ReadAllText(CONFIG_FILE))
    End Sub

    <Fact>
    Public Sub ExportOptionsAddToTheTextAndTheNextOpeningKeepsThem()
        Current.Player = _Build("Tester")
        Dim lsText As String = _Export(False, "radPlainText", "chkIncludeNotes", "chk2ndToolbar", "chkIncludeDescription")
        ' The notes follow the name on the next line, and both lines end in LF.
        Assert.Contains("Tester" & vbLf & "My note" & vbLf, lsText)
        ' The second bar comes under its own heading followed by an empty line. Stunning Maul
        ' carries no [Elite] mark, unlike Blade Tempest.
        Assert.Contains("Alternative configuration" & vbLf & vbLf & "- Stunning Maul (Hammer Mastery)", lsText)
        ' The expected description comes from DescriptionWithValue for the same player, so any
        ' values it takes from the player's attributes match.
        Assert.Contains(Database.Skill("BladeTempest").DescriptionWithValue(Current.Player), lsText)
        Assert.Contains("<IncludeNotes>True</IncludeNotes>", File.ReadAllText(CONFIG_FILE))
        ' Reopening without a reset or any checked button must give exactly the same text. This
        ' holds only because the options checked above were saved, as the IncludeNotes check
        ' shows.
        Assert.Equal(lsText, _Export(True))
    End Sub

    <Fact>
    Public Sub AccountAndTeamScopesWriteTheirCharacters()
        Dim loAccount As New Account()
        loAccount.Players(0) = _Build("AccountOne")
        loAccount.Players(2) = _Build("AccountTwo")
        ' Slots 0 and 2 hold characters and slot 1 stays empty; the account export must still list
        ' both names.
        Current.Account(True) = loAccount
        Dim loTeam As New Team()
        ' The team's only member sits in slot 1, so the team export must start with it even though
        ' slot 0 is empty.
        loTeam.Players(1) = _Build("TeamOne")
        Current.Team(True) = loTeam
        Current.Player = _Build("Tester")

        Dim lsText As String = _Export(False, "radPlainText", "radScopeAccount")
        Assert.Contains("AccountOne" & vbLf, lsText)
        Assert.Contains("AccountTwo" & vbLf, lsText)
        Assert.DoesNotContain("Tester", lsText)
        Assert.StartsWith("TeamOne" & vbLf, _Export(False, "radPlainText", "radScopeTeam"))
    End Sub

    <Fact>
    Public Sub OptionsOkWritesConfigAndTheNextStartReadsItBack()
        ' Each setting first gets the opposite of what the form will check, so the values read
        ' back after the reload can only come from what OK wrote.
        Dim loConfig As Config = Database.CurrentConfig
        loConfig.CheckForUpdate = UpdateType.Never
        loConfig.DisplayInfoMouseOver = False
        loConfig.MapKeepLoaded = False
        loConfig.SaveTemplateInGuildWars = False
        Using loForm As New frmOption
            loForm.Show()
            ' The radio button named "oRadMontly" is the one read back as UpdateType.OnceMonth.
            For Each lsName As String In New String() {"oRadMontly", "chkDisplayInfoMouseOver", "chkKeepLoaded", "chkTemplateArenaNetFolder"}
                Dim loControl As Object = loForm.Controls.Find(lsName, True)(0)
                loControl.Checked = True
            Next
            CType(loForm.Controls.Find("cmdOk", True)(0), System.Windows.Forms.Button).PerformClick()
        End Using

        ' The next start reads config.xml again.
        GetType(Database).GetField("oConfig", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        loConfig = Database.CurrentConfig
        Assert.Equal(UpdateType.OnceMonth, loConfig.CheckForUpdate)
        Assert.True(loConfig.DisplayInfoMouseOver AndAlso loConfig.MapKeepLoaded AndAlso loConfig.SaveTemplateInGuildWars)
        ' CheckForUpdate is set back to Never and saved, so the monthly check does not stay in
        ' config.xml for later runs.
        loConfig.CheckForUpdate = UpdateType.Never
        Database.SaveConfig()
    End Sub

    ''' <summary>
    ''' A pack named "Testpack (Test)" in Lang\Testpack: the stored language keeps the text before
    ''' the space, which is the folder the pack is read from.
    ''' </summary>
    <Fact>
    Public Sub LanguagePackIsListedLoadedAndItsTextsUsed()
        Dim lsFolder As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "Lang", "Testpack")
        Directory.CreateDirectory(lsFolder)
        ' A minimal pack holds one dictionary entry, keyed by its c attribute, that translates the
        ' account name label.
        File.WriteAllText(Path.Combine(lsFolder, "main.xml"), "<LanguagePack><LangName>Testpack (Test)</LangName><TranslatedBy>Hans</TranslatedBy><Dictionnary><Text c=""sectionSetupAccoutName"">Kontoname</Text></Dictionnary></LanguagePack>")
        Try
            Assert.Contains("Testpack (Test)", Database.LanguagePackListing())
            ' Left undisposed, as the program leaves its setup dialog.
            Dim loSetup As New frmSetup
            loSetup.Show()
            ' Selecting the pack in the list applies it at once, with no OK pressed: the label,
            ' the current pack and config.xml are all checked right after the selection.
            CType(loSetup.Controls.Find("lstLanguage", True)(0), System.Windows.Forms.ComboBox).SelectedItem = "Testpack (Test)"
            Assert.Equal("Kontoname:", loSetup.Controls.Find("lblAccountName", True)(0).Text)
            Assert.Equal("Hans", Current.CurrentLanguagePack.TranslatedBy)
            Assert.Contains("<Language>Testpack</Language>", File.ReadAllText(CONFIG_FILE))
            loSetup.Hide()
        Finally
            ' English is restored before the folder is deleted, and the check after the block
            ' shows that the same key gives the English text again.
            Current.ChangeLang("English")
            Directory.Delete(lsFolder, True)
        End Try
        Assert.Equal("Account name", PriraFen.Language.GetText("sectionSetupAccoutName"))
    End Sub
End Class
