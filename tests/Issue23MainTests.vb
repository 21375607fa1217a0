Imports System.Reflection

''' <summary>
''' The main window's start with empty recent lists, first-run setup OK, gwBBCode export of a
''' secondary profession, the save prompt when the save fails and the character tab's handlers
''' when the player changes.
''' </summary>
Public Class Issue23MainTests
    ''' <summary>
    ''' Template subfolders that feed the recent lists; they are moved aside and back as a group.
    ''' </summary>
    Private Shared ReadOnly FOLDERS() As String = {"Accounts", "Characters", "Teams"}

    ''' <summary>
    ''' Moves the template folders aside (or deletes what the test left and brings them back), so
    ''' the recent lists are empty as on a first run or after the history was cleared.
    ''' </summary>
    Private Shared Sub _MoveTemplates(ByVal vbBack As Boolean)
        For Each lsName As String In FOLDERS
            Dim lsPath As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "Templates", lsName)
            If vbBack Then
                ' On the way back, whatever the test wrote is deleted before the saved folder
                ' returns.
                If Directory.Exists(lsPath) Then Directory.Delete(lsPath, True)
                If Directory.Exists(lsPath & ".issue23") Then Directory.Move(lsPath & ".issue23", lsPath)
            Else
                ' A leftover from an interrupted run is removed first, because Directory.Move
                ' fails when the destination already exists.
                If Directory.Exists(lsPath & ".issue23") Then Directory.Delete(lsPath & ".issue23", True)
                If Directory.Exists(lsPath) Then Directory.Move(lsPath, lsPath & ".issue23")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Forgets the current player, as a new start of the program does, then builds the main
    ''' window in the given mode and returns the player it starts on.
    ''' </summary>
    Private Shared Function _Start(ByVal viMode As AppMode) As Player
        Database.PreLoadXml(False)
        Current.LoadLang()
        Current.Mode = viMode
        ' The private _oPlayer is cleared by reflection, so Current.Player is not the previous
        ' test's player. The player that frmMain starts on is read before the Using block disposes
        ' the form.
        GetType(Current).GetField("_oPlayer", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Using loMain As New frmMain
            Return Current.Player
        End Using
    End Function

    ''' <summary>
    ''' Counts how many of an event's handlers belong to voTarget. Visual Basic keeps a field-like
    ''' event's delegate in a private field named after the event with "Event" appended, so that
    ''' field is read by reflection; voOwner is Nothing for a Shared event. For example, three
    ''' handlers of which two come from voTarget give 2.
    ''' </summary>
    Private Shared Function _HandlerCount(ByVal voOwner As Object, ByVal voType As Type, ByVal vsEvent As String, ByVal voTarget As Object) As Integer
        Dim loDelegate As [Delegate] = voType.GetField(vsEvent & "Event", BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance).GetValue(voOwner)
        Dim liCount As Integer
        ' The field is Nothing while the event has no handler at all.
        If loDelegate Is Nothing Then Return 0
        For Each loHandler As [Delegate] In loDelegate.GetInvocationList()
            If loHandler.Target Is voTarget Then liCount += 1
        Next
        Return liCount
    End Function

    <Fact>
    Public Sub StartWithEmptyRecentListsGivesAPlayer()
        _MoveTemplates(False)
        Try
            ' No account, no character: a blank player.
            Dim loPlayer As Player = _Start(AppMode.Account)
            Assert.NotNull(loPlayer)

            ' An account without characters while the character list is empty.
            _MoveTemplates(True)
            _MoveTemplates(False)
            ' An account with no characters, so the account list has an entry while the character
            ' list stays empty.
            Database.SaveAccount(New Account)
            loPlayer = _Start(AppMode.Account)
            Assert.NotNull(loPlayer)

            ' Team mode: the team's first member when the character list is empty.
            Dim loTeam As New Team
            Dim loMember As New Player
            loMember.Name = "Issue23 Member"
            loTeam.Player(0) = loMember
            Database.SaveTeam(loTeam)
            ' The character list is confirmed empty, so the player can only come from the team.
            Assert.Equal(0, Database.LastCharacter().Count)
            loPlayer = _Start(AppMode.Teams)
            Assert.NotNull(loPlayer)
            Assert.Equal("Issue23 Member", loPlayer.Name)
        Finally
            ' Mode is shared state, so it is set back before the folders return.
            Current.Mode = AppMode.Account
            _MoveTemplates(True)
        End Try
    End Sub

    <Fact>
    Public Sub SetupOkSavesAndClosesOnce()
        Dim loSetup As New frmSetup
        Dim liDisposed As Integer
        Dim lbDisposedWhileClosing As Boolean
        Database.PreLoadXml()
        ' The Closing handler records whether the form was already disposed when Closing fired.
        ' The Disposed counter must end at 1, so OK closes the form first and then disposes it
        ' exactly once.
        AddHandler loSetup.Closing, Sub(sender, e) lbDisposedWhileClosing = loSetup.IsDisposed
        AddHandler loSetup.Disposed, Sub(sender, e) liDisposed += 1
        loSetup.Show()
        loSetup.Controls.Find("txtAccountName", True)(0).Text = "Issue23 Account"
        ' OK both saves the new account and closes the form; the loaded account's first character
        ' then carries the default name "MyCharacter".
        CType(loSetup.Controls.Find("cmdOk", True)(0), Windows.Forms.Button).PerformClick()

        Assert.False(lbDisposedWhileClosing)
        Assert.Equal(1, liDisposed)
        Dim loAccount As Account = Database.LoadAccount("Issue23 Account")
        Assert.Equal("MyCharacter", loAccount.Player(0).Name)
        Database.DeleteAccount(loAccount)
    End Sub

    <Fact>
    Public Sub GwBBCodeWritesSecondaryAttributeKeys()
        Database.PreLoadXml(False)
        Current.LoadLang()
        Dim loPlayer As New Player()
        loPlayer.Name = "Issue23 Export"
        ' Only the secondary class is set, and the expected "prof=W/A" starts with Warrior.
        ' Attributes are written with three-letter keys, "str" and "dly" here, and with no item
        ' bonus Strength shows as "str=10" with no "+" part.
        loPlayer.SecondaryClass = PlayerClassType.Assassin
        loPlayer.Attribute(PlayerAttributeType.Strength) = 10
        loPlayer.Attribute(PlayerAttributeType.DeadlyArts) = 6
        Current.Player = loPlayer
        Using loForm As New frmExport
            loForm.Show()
            Dim loRadio As Object = loForm.Controls.Find("radgwBBCode", True)(0)
            ' Focus comes before Checked, in the same order as a real click.
            loRadio.Focus()
            loRadio.Checked = True
            Dim lsText As String = loForm.Controls.Find("txtOutput", True)(0).Text
            Assert.Contains("[build prof=W/A name=""Issue23 Export"" str=10 dly=6]", lsText)
        End Using
    End Sub

    <Fact>
    Public Sub FailedSaveOnYesKeepsThePlayer()
        Database.PreLoadXml(False)
        Current.LoadLang()
        Dim loPlayer As New Player()
        Dim lbAnswered As Boolean
        loPlayer.Name = "Issue23 Locked"
        Dim lsBlock As String = Database.FolderCharacter() & "\" & loPlayer.FileName
        ' Answers Yes in the save prompt.
        Dim loTimer As New System.Windows.Forms.Timer()
        ' A Windows Forms timer ticks through the message loop, which the modal save prompt keeps
        ' running, so the handler fires while the prompt waits.
        loTimer.Interval = 200
        AddHandler loTimer.Tick, Sub(sender, e)
                                      For Each loForm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                          For Each loButton As System.Windows.Forms.Control In loForm.Controls
                                              ' Buttons are matched by their text with the "&"
                                              ' mnemonic marker removed. Only the top-level
                                              ' controls of each open form are searched.
                                              If TypeOf loButton Is System.Windows.Forms.Button AndAlso loButton.Text.Replace("&", "") = "Yes" Then
                                                  ' The timer stops before the click so the prompt is
                                                  ' answered once, and Return then ends the search.
                                                  loTimer.Stop()
                                                  lbAnswered = True
                                                  CType(loButton, System.Windows.Forms.Button).PerformClick()
                                                  Return
                                              End If
                                          Next
                                      Next
                                  End Sub
        Using loMain As New frmMain
            Current.Player = loPlayer
            ' Setting Dirty makes SaveAndContinue ask whether to save before going on.
            loPlayer.Dirty = True
            ' A folder where the character file goes makes the save throw.
            If File.Exists(lsBlock) Then File.Delete(lsBlock)
            Directory.CreateDirectory(lsBlock)
            Try
                loTimer.Start()
                ' After Yes the save throws, and SaveAndContinue must return False so the caller
                ' does not go on and the player is kept. lbAnswered shows the prompt really
                ' appeared.
                Assert.False(loMain.SaveAndContinue())
                Assert.True(lbAnswered)
            Finally
                loTimer.Stop()
                ' The blocking folder is empty, so a non-recursive delete is enough.
                Directory.Delete(lsBlock)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CharacterTabKeepsOneSetOfHandlers()
        Database.PreLoadXml(False)
        Current.LoadLang()
        Dim laPlayer(2) As Player
        For liIndex As Integer = 0 To 2
            laPlayer(liIndex) = New Player()
            laPlayer(liIndex).Name = "Issue23 Switch" & liIndex
        Next
        Current.Player = laPlayer(0)
        Using loForm As New System.Windows.Forms.Form
            Dim loTab As New LorbeNor.ucTabCharacter
            loForm.Controls.Add(loTab)
            loForm.Show()
            ' Leaving the Character tab and coming back attaches the tab's handlers; the current
            ' player then changes twice.
            Current.Tab = Tabs.Account
            Current.Tab = Tabs.Character
            Current.Player = laPlayer(1)
            Current.Player = laPlayer(2)
            ' After two player changes, each shared event of Current holds exactly one handler of
            ' the tab. The earlier players hold none and the last one holds one, so the handlers
            ' follow the current player instead of piling up.
            Assert.Equal(1, _HandlerCount(Nothing, GetType(Current), "CurrentPlayerChanged", loTab))
            Assert.Equal(1, _HandlerCount(Nothing, GetType(Current), "TabUnloading", loTab))
            Assert.Equal(0, _HandlerCount(laPlayer(0), GetType(Player), "PlayerChanged", loTab))
            Assert.Equal(0, _HandlerCount(laPlayer(1), GetType(Player), "ClassChanged", loTab))
            Assert.Equal(1, _HandlerCount(laPlayer(2), GetType(Player), "PlayerChanged", loTab))

            ' Leaving the tab detaches everything; coming back attaches one set again.
            Current.Tab = Tabs.Account
            Assert.Equal(0, _HandlerCount(Nothing, GetType(Current), "CurrentPlayerChanged", loTab))
            Assert.Equal(0, _HandlerCount(laPlayer(2), GetType(Player), "PlayerChanged", loTab))
            Current.Tab = Tabs.Character
            ' Coming back attaches the handlers to the current player, laPlayer(2), once more.
            Assert.Equal(1, _HandlerCount(laPlayer(2), GetType(Player), "ClassChanged", loTab))
            ' The tab is left before the form is disposed, which detaches its handlers from
            ' Current's shared events.
            Current.Tab = Tabs.Account
        End Using
        For Each loPlayer As Player In laPlayer
            Database.DeleteCharacter(loPlayer)
        Next
    End Sub
End Class
