''' <summary>
''' Checks that the character strip and the mini player card keep a single set of event handlers
''' while the current character changes and is edited, and that the strip keeps updating after Enter
''' is pressed in its name box. Each test builds an account of two saved characters with
''' _NewAccount, which makes it current in account mode, and deletes the files again with
''' _DeleteAccount. _HandlerCount reads an event's backing field by reflection and counts the
''' delegates whose target is a given control. The strip is created once and kept in _oStrip for the
''' whole class, so handler counts on the shared Current events are compared before and after, not
''' against a fixed number.
''' </summary>
Public Class Issue8CardsTests
    ' One strip for the class: its handlers stay on the shared events after a test.
    Private Shared _oStrip As LorbeNor.ucCurrent

    ''' <summary>
    ''' Returns Object so callers can read Text directly or cast; it throws when no control has that
    ''' name.
    ''' </summary>
    Private Shared Function _Find(ByVal voParent As System.Windows.Forms.Control, ByVal vsName As String) As Object
        Return voParent.Controls.Find(vsName, True)(0)
    End Function

    ''' <summary>
    ''' How many handlers of voTarget the event vsEvent of voSource (or of the shared events of voType) holds.
    ''' </summary>
    Private Shared Function _HandlerCount(ByVal voType As Type, ByVal voSource As Object, ByVal vsEvent As String, ByVal voTarget As Object) As Integer
        ' A Visual Basic event keeps its delegates in a private field named after the event plus
        ' "Event"; both Static and Instance are given, so one helper reads the shared events of
        ' Current (voSource Nothing) and the instance events of Account or Player.
        Dim loField As Reflection.FieldInfo = voType.GetField(vsEvent & "Event", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static)
        Dim loHandlers As [Delegate] = CType(loField.GetValue(voSource), [Delegate])
        Dim liCount As Integer = 0
        ' A field holding Nothing means the event has no handlers, which gives 0.
        If Not loHandlers Is Nothing Then
            For Each loHandler As [Delegate] In loHandlers.GetInvocationList()
                ' Targets are compared by reference, so only handlers bound to this control
                ' instance count, and other controls on the same event are ignored.
                If loHandler.Target Is voTarget Then liCount += 1
            Next
        End If
        Return liCount
    End Function

    ''' <summary>
    ''' An account of two saved characters, made current in account mode with its first character.
    ''' </summary>
    Private Shared Function _NewAccount(ByVal vsFirst As String, ByVal vsSecond As String) As Account
        Database.PreLoadXml()
        LorbeNor.Current.Mode = AppMode.Account
        Dim loAccount As New Account
        For Each lsName As String In New String() {vsFirst, vsSecond}
            Dim loPlayer As New Player
            loPlayer.Name = lsName
            Database.SaveCharacter(loPlayer)
            ' The first name goes to slot 0 and the second to slot 1, each saved before it enters
            ' the account.
            loAccount.Player(If(lsName = vsFirst, 0, 1)) = loPlayer
        Next
        ' The strip's level label is checked against this 7 on the second character.
        loAccount.Player(1).Level = 7
        LorbeNor.Current.Account = loAccount
        LorbeNor.Current.Player = loAccount.Player(0)
        Return loAccount
    End Function

    Private Shared Sub _DeleteAccount(ByVal voAccount As Account)
        Database.DeleteCharacter(voAccount.Player(0))
        Database.DeleteCharacter(voAccount.Player(1))
        Database.DeleteAccount(voAccount)
    End Sub

    Private Shared Function _Strip() As LorbeNor.ucCurrent
        ' The strip is created lazily, once; its form is never closed, so the same strip serves
        ' every test of the class.
        If _oStrip Is Nothing Then
            Dim loForm As New System.Windows.Forms.Form
            _oStrip = New LorbeNor.ucCurrent
            loForm.Controls.Add(_oStrip)
            loForm.Show()
        End If
        Return _oStrip
    End Function

    <Fact>
    Public Sub StripSelectsTheCurrentCharacterAndKeepsOneAccountHandler()
        Dim loAccount As Account = _NewAccount("Issue8Cards Strip A", "Issue8Cards Strip B")
        Dim loStrip As LorbeNor.ucCurrent = _Strip()
        Dim loNames As System.Windows.Forms.ComboBox = CType(_Find(loStrip, "txtNameValue"), System.Windows.Forms.ComboBox)

        LorbeNor.Current.Player = loAccount.Player(1)
        Assert.Equal(1, loNames.SelectedIndex)
        Assert.Equal("Issue8Cards Strip B", loNames.SelectedItem)
        Assert.Equal("7", _Find(loStrip, "lblLevelValue").Text)

        ' Each edit of the character rebinds the strip; the account keeps one handler of it, and the
        ' strip's handlers on the shared account events do not grow.
        loAccount.Player(1).Dirty = True
        ' One edit comes before the baseline is read, so handlers added by the first rebind are
        ' already counted and the three later edits must add none.
        Dim liShared As Integer = _HandlerCount(GetType(LorbeNor.Current), Nothing, "CurrentAccountChanged", loStrip)
        For liEdit As Integer = 1 To 3
            loAccount.Player(1).Dirty = True
        Next
        Assert.Equal(1, _HandlerCount(GetType(Account), loAccount, "AccountChanged", loStrip))
        Assert.Equal(liShared, _HandlerCount(GetType(LorbeNor.Current), Nothing, "CurrentAccountChanged", loStrip))
        _DeleteAccount(loAccount)
    End Sub

    <Fact>
    Public Sub EnterInTheNameBoxLeavesTheStripUpdating()
        Dim loAccount As Account = _NewAccount("Issue8Cards Enter A", "Issue8Cards Enter B")
        Dim loStrip As LorbeNor.ucCurrent = _Strip()
        Dim loNames As System.Windows.Forms.ComboBox = CType(_Find(loStrip, "txtNameValue"), System.Windows.Forms.ComboBox)
        LorbeNor.Current.Player.Dirty = True
        Assert.Equal("Issue8Cards Enter A", loNames.Text)

        ' Enter changes no text, so no TextChanged follows its KeyPress.
        Dim liFlags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The protected key handlers are invoked by reflection in KeyDown, KeyPress, KeyUp order,
        ' as one real key press runs them.
        GetType(System.Windows.Forms.Control).GetMethod("OnKeyDown", liFlags).Invoke(loNames, New Object() {New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Enter)})
        GetType(System.Windows.Forms.Control).GetMethod("OnKeyPress", liFlags).Invoke(loNames, New Object() {New System.Windows.Forms.KeyPressEventArgs(ChrW(13))})
        GetType(System.Windows.Forms.Control).GetMethod("OnKeyUp", liFlags).Invoke(loNames, New Object() {New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Enter)})
        Assert.Equal("Issue8Cards Enter A", LorbeNor.Current.Player.Name)

        ' After Enter, switching the current character must still update the name and level in the
        ' strip.
        LorbeNor.Current.Player = loAccount.Player(1)
        Assert.Equal("Issue8Cards Enter B", loNames.Text)
        Assert.Equal("7", _Find(loStrip, "lblLevelValue").Text)
        _DeleteAccount(loAccount)
    End Sub

    <Fact>
    Public Sub CardListensOnlyToTheCurrentCharacter()
        Dim loAccount As Account = _NewAccount("Issue8Cards Card A", "Issue8Cards Card B")
        Dim loForm As New System.Windows.Forms.Form
        Dim loCard As New LorbeNor.ucMiniPlayer
        loForm.Controls.Add(loCard)
        loForm.Show()
        loCard.PlayerIndex = 1
        loCard.BindPlayer()
        ' The card is bound to slot 1 and registers its handlers explicitly before the switching
        ' starts.
        loCard.RegisterEvents()

        ' Three round trips that end on slot 1: the card must then hold exactly one PlayerChanged
        ' handler on that player and none on slot 0.
        For liSwitch As Integer = 1 To 3
            LorbeNor.Current.Player = loAccount.Player(1)
            LorbeNor.Current.Player = loAccount.Player(0)
        Next
        LorbeNor.Current.Player = loAccount.Player(1)
        Assert.Equal(0, _HandlerCount(GetType(Player), loAccount.Player(0), "PlayerChanged", loCard))
        Assert.Equal(1, _HandlerCount(GetType(Player), loAccount.Player(1), "PlayerChanged", loCard))
        Assert.Equal(System.Drawing.Color.White, loCard.BackColor)

        ' The card's handlers are removed from the players before the form closes, so none stay
        ' behind after the test.
        loCard.UnregisterEvents()
        loForm.Close()
        _DeleteAccount(loAccount)
    End Sub
End Class
