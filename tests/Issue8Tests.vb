''' <summary>
''' Covers saving and loading of accounts and teams, the numbering of new account and team names,
''' the saved application mode, and creating characters from two mini player cards. _NewPlayer gives
''' each character a name and a toolbar skill at (1, 3), which the load checks use to tell
''' characters apart. Each test deletes the files it made, and the name test writes empty files into
''' the account folder to steer the numbering.
''' </summary>
Public Class Issue8Tests
    Private Shared Function _NewPlayer(ByVal vsName As String, ByVal vsSkill As String) As Player
        Dim loPlayer As New Player
        loPlayer.Name = vsName
        loPlayer.ToolBarSkill(1, 3) = vsSkill
        Return loPlayer
    End Function

    <Fact>
    Public Sub AccountWithCharactersIsSavedAndLoaded()
        Dim loAccount As New Account
        Dim loFirst As Player = _NewPlayer("Issue8 Ranger", "PackHowl")
        Dim loSecond As Player = _NewPlayer("Issue8 Monk", "IronRally")
        Database.SaveCharacter(loFirst)
        Database.SaveCharacter(loSecond)
        loAccount.Player(0) = loFirst
        loAccount.Player(1) = loSecond
        loAccount.Fame = 600
        loAccount.Faction = 77
        ' No save call comes between these setters and LoadAccount, so the asserts hold only if
        ' the account writes itself as it is changed.
        loAccount.IsSkillLock("IronRally") = False

        Dim loLoaded As Account = Database.LoadAccount(loAccount.Name)
        Assert.Equal("Issue8 Ranger", loLoaded.Player(0).Name)
        Assert.Equal("IronRally", loLoaded.Player(1).ToolBarSkill(1, 3))
        Assert.Null(loLoaded.Player(2))
        ' Fame 600 must load back as rank 5.
        Assert.Equal(5, loLoaded.Rank)
        Assert.Equal(77, loLoaded.Faction)
        Assert.False(loLoaded.IsSkillLock("IronRally"))
        ' PackHowl was never unlocked, so it loads as locked.
        Assert.True(loLoaded.IsSkillLock("PackHowl"))
        Database.DeleteAccount(loAccount)
        Database.DeleteCharacter(loFirst)
        Database.DeleteCharacter(loSecond)
    End Sub

    <Fact>
    Public Sub TeamIsSavedUnderTeamsWithItsCharactersEmbedded()
        Dim loTeam As New Team
        loTeam.Player(0) = _NewPlayer("Issue8 Healer", "IronRally")
        loTeam.Player(1) = _NewPlayer("Issue8 Caller", "PackHowl")
        ' The same character in a second slot shares the first one's object.
        loTeam.Player(2) = _NewPlayer("Issue8 Healer", "")
        ' The third slot gets back the first slot's object, so the new player's empty skill is not
        ' kept, and the loaded healer still has IronRally.
        Assert.Same(loTeam.Player(0), loTeam.Player(2))

        ' The team file exists without an explicit save, and its characters are embedded in it
        ' rather than written to the character folder.
        Assert.True(File.Exists(Database.FolderTeam() & "\" & loTeam.Name & ".xml"))
        Assert.False(File.Exists(Database.FolderCharacter() & "\Issue8 Caller.xml"))
        Dim loLoaded As Team = Database.LoadTeam(loTeam.Name)
        Assert.Equal("Issue8 Caller", loLoaded.Player(1).Name)
        Assert.Equal("PackHowl", loLoaded.Player(1).ToolBarSkill(1, 3))
        Assert.Equal("IronRally", loLoaded("Issue8 Healer").ToolBarSkill(1, 3))
        Database.DeleteTeam(loTeam)
    End Sub

    <Fact>
    Public Sub NextNamesCountExistingFiles()
        Dim loFirst As New Team
        loFirst.Player(0) = _NewPlayer("Issue8 Member", "")
        ' A second new team takes a different name, because the first team's file already exists.
        Assert.NotEqual(loFirst.Name, New Team().Name)
        Database.DeleteTeam(loFirst)

        ' Case is ignored and names without a number after the prefix are skipped.
        Dim lsFiles() As String = {"My Account9041.xml", "my account9042.xml", "My Accountx.xml"}
        For Each lsFile As String In lsFiles
            File.WriteAllText(Database.FolderAccount() & "\" & lsFile, "")
        Next
        ' The highest number found is 9042 and "x" is skipped, so the next name is 9043, and a new
        ' Account takes that same name.
        Assert.Equal("My Account9043", Database.NextAccountName())
        Assert.Equal("My Account9043", New Account().Name)
        For Each lsFile As String In lsFiles
            File.Delete(Database.FolderAccount() & "\" & lsFile)
        Next
    End Sub

    <Fact>
    Public Sub ModeIsSavedAndRestored()
        Current.Mode = AppMode.Account
        Current.Mode = AppMode.Teams
        ' Forget the loaded config, as a new start of the program does.
        GetType(Database).GetField("oConfig", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        ' CurrentConfig reloads from disk once the field is cleared, so the Mode setter must
        ' already have saved Teams.
        Assert.Equal(AppMode.Teams, Database.CurrentConfig.Mode)
        ' Account mode is set back for the tests that follow.
        Current.Mode = AppMode.Account
    End Sub

    <Fact>
    Public Sub NewOnTwoCardsGivesTwoSavedCharacters()
        Dim loForm As New System.Windows.Forms.Form
        Current.Mode = AppMode.Account
        Current.Account = New Account
        For liIndex As Integer = 0 To 1
            Dim loCard As New LorbeNor.ucMiniPlayer
            loForm.Controls.Add(loCard)
            loCard.PlayerIndex = liIndex
        Next
        loForm.Show()
        ' Clicking New on each card must create and save one character per slot, with different
        ' names.
        For Each loCard As System.Windows.Forms.Control In loForm.Controls
            CType(loCard.Controls.Find("cmdNew", True)(0), System.Windows.Forms.Button).PerformClick()
        Next
        For liIndex As Integer = 0 To 1
            Assert.True(File.Exists(Database.FolderCharacter() & "\" & Current.Account.Player(liIndex).FileName))
        Next
        Dim loLoaded As Account = Database.LoadAccount(Current.Account.Name)
        Assert.NotEqual(loLoaded.Player(0).Name, loLoaded.Player(1).Name)
        Database.DeleteCharacter(loLoaded.Player(0))
        Database.DeleteCharacter(loLoaded.Player(1))
        Database.DeleteAccount(Current.Account)
        loForm.Close()
    End Sub
End Class
