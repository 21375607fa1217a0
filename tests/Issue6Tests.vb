Public Class Issue6Tests
    ' One Skills tab for the class: its handlers stay on the shared events after a test.
    Private Shared _oTabSkills As LorbeNor.ucTabSkills

    Private Shared Function _Find(ByVal voParent As System.Windows.Forms.Control, ByVal vsName As String) As Object
        Return voParent.Controls.Find(vsName, True)(0)
    End Function

    Private Shared Function _Show(ByVal voControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
        Dim loForm As New System.Windows.Forms.Form
        loForm.Controls.Add(voControl)
        loForm.Show()
        Return voControl
    End Function

    ''' <summary>
    ''' The Skills tab in "all classes" mode with both lock boxes checked, as the tab load leaves them.
    ''' </summary>
    Private Shared Function _SkillsTabCodes(ByVal voChange As Action) As String()
        If _oTabSkills Is Nothing Then
            Database.PreLoadXml()
            LorbeNor.Current.Player = New Player
            _oTabSkills = CType(_Show(New LorbeNor.ucTabSkills), LorbeNor.ucTabSkills)
            _Find(_oTabSkills, "chkSkillsLocked").Checked = True
            _Find(_oTabSkills, "chkSkillsUnlocked").Checked = True
            _Find(_oTabSkills, "radAllClasses").Checked = True
        End If
        voChange()
        Dim loCodes As New ArrayList
        For Each loSkill As Skill In _Find(_oTabSkills, "oSkillDatagrid").DataSource
            loCodes.Add(loSkill.Code)
        Next
        Return CType(loCodes.ToArray(GetType(String)), String())
    End Function

    <Fact>
    Public Sub KeywordsFindSkillsByNpcOrPlaceName()
        Database.PreLoadXml()
        Assert.Equal(8, Search.FilterEx(Database.SkillListing.Values, "orin vale").Count)
        Assert.Contains(Database.Skill("MendingLight"), Search.FilterEx(Database.SkillListing.Values, "Brightwater").ToArray)
        ' All tokens must fit the skill, one NPC or one place: an NPC word and a place word find nothing.
        Assert.Empty(Search.FilterEx(Database.SkillListing.Values, "orin harbor"))
    End Sub

    <Fact>
    Public Sub AllClassesKeepsSkillsWithoutAttribute()
        Dim lsCodes As String() = _SkillsTabCodes(Sub() _Find(_oTabSkills, "chkMonk").Checked = False)
        _SkillsTabCodes(Sub() _Find(_oTabSkills, "chkMonk").Checked = True)
        Assert.Contains("FieldRecovery", lsCodes)
        Assert.DoesNotContain("MendingLight", lsCodes)
        Assert.Equal(Database.SkillListing.Count - 4, lsCodes.Length)
    End Sub

    <Fact>
    Public Sub CampaignMenuRefiltersSkillsTab()
        Dim lsCodes As String() = _SkillsTabCodes(Sub() CurrentCampaign.Selected(Campaign.Prophecies) = False)
        Dim lsAll As String() = _SkillsTabCodes(Sub() CurrentCampaign.Selected(Campaign.Prophecies) = True)
        Assert.DoesNotContain("EmberLance", lsCodes)
        Assert.Contains("StaticVeil", lsCodes)
        Assert.Equal(Database.SkillListing.Count - 9, lsCodes.Length)
        Assert.Equal(Database.SkillListing.Count, lsAll.Length)
    End Sub

    <Fact>
    Public Sub GridSortsByColumnAndDescribesAtLevelZero()
        Database.PreLoadXml()
        Dim loGrid As New LorbeNor.SkillDatagrid
        loGrid.DataSource = New ArrayList(Database.SkillListing.Values)
        loGrid.SortedColumn = LorbeNor.ColumnSelected.Campaign
        Assert.Equal(Campaign.Core, CType(loGrid.DataSource(0), Skill).Campaign)
        loGrid.SortingAscending = False
        Assert.Equal(Campaign.Nightfall, CType(loGrid.DataSource(0), Skill).Campaign)
        loGrid.SortedColumn = LorbeNor.ColumnSelected.Name
        Assert.Equal("Withering Curse", CType(loGrid.DataSource(0), Skill).Name)
        ' A fresh character has 0 in every attribute: the row shows the range of values.
        Assert.StartsWith("Send a lance of embers at target foe. It strikes for 15..", Database.Skill("EmberLance").DescriptionWithValue(New Player))
    End Sub

    <Fact>
    Public Sub BarDropAndSwapChangeThePlayerAndAreSaved()
        Database.PreLoadXml()
        Dim loPlayer As New Player
        Dim liChanged As Integer
        AddHandler loPlayer.PlayerChanged, Sub(s, e) liChanged += 1
        loPlayer.ToolBarSkill(0, 2) = "EmberLance"
        loPlayer.ToolBarSkill(1, 7) = "StaticVeil"
        loPlayer.ToolBarSkill(0, 2) = "StaticVeil"
        loPlayer.ToolBarSkill(1, 7) = "EmberLance"
        loPlayer.ToolBarSkill(1, 7) = "EmberLance"
        Assert.Equal(4, liChanged)
        Database.SaveCharacter(loPlayer)
        Dim loLoaded As Player = Database.LoadCharacter(loPlayer.Name)
        Assert.Equal("StaticVeil", loLoaded.ToolBarSkill(0, 2))
        Assert.Equal("EmberLance", loLoaded.ToolBarSkill(1, 7))
        ' The drag cursor is made from the skill's picture.
        Assert.False(ImageManager.GetCursor("EmberLance").Size.IsEmpty)
    End Sub

    <Fact>
    Public Sub LockAndUnlockAreSavedInTheAccount()
        Database.PreLoadXml()
        Dim loAccount As New Account
        loAccount.Name = "Issue6Locks"
        loAccount("VeilStep") = False
        Assert.False(Database.LoadAccount("Issue6Locks")("VeilStep"))
        Assert.NotEqual(CType(ImageManager.GetImage("VeilStep", loAccount), System.Drawing.Bitmap).GetPixel(5, 5), CType(ImageManager.GetImage("StaticVeil", loAccount), System.Drawing.Bitmap).GetPixel(5, 5))
        loAccount.SetSkillUnlock(Database.SkillListing.Keys)
        Database.SaveAccount(loAccount)
        Assert.Equal(Database.SkillListing.Count, Database.LoadAccount("Issue6Locks").SkillUnlockCount)
        loAccount.SkillLockAll()
        Assert.True(Database.LoadAccount("Issue6Locks")("VeilStep"))
    End Sub

    <Fact>
    Public Sub InformationPanelAdjustsEnergyForExpertise()
        Database.PreLoadXml()
        ' A name of its own: a character strip of an earlier test, still on the shared events, selects
        ' the character of that name in the current account.
        Dim loPlayer As New Player With {.Name = "Issue6 Panel"}
        loPlayer.PrimaryClass = PlayerClassType.Ranger
        loPlayer.Attribute(PlayerAttributeType.Expertise) = 10
        LorbeNor.Current.Player = loPlayer
        Dim loPanel As System.Windows.Forms.Control = _Show(New LorbeNor.ucInformations)
        LorbeNor.Current.Skill = Database.Skill("PiercingVolley")
        Assert.Equal("3 (5)", _Find(loPanel, "lblEnergyValue").Text)
        Assert.Equal(Database.Skill("PiercingVolley").PlaceNpc.Length, _Find(loPanel, "lstPlace").Items.Count)
    End Sub

    <Fact>
    Public Sub InformationPanelFollowsExpertiseAndFastCastingOfAnotherAttribute()
        Database.PreLoadXml()
        ' A name of its own: a character strip of an earlier test, still on the shared events, selects
        ' the character of that name in the current account.
        Dim loPlayer As New Player With {.Name = "Issue6 Panel"}
        loPlayer.PrimaryClass = PlayerClassType.Ranger
        loPlayer.SecondaryClass = PlayerClassType.Mesmer
        LorbeNor.Current.Player = loPlayer
        Dim loPanel As System.Windows.Forms.Control = _Show(New LorbeNor.ucInformations)
        ' Piercing Volley is a Marksmanship skill: Expertise leaves its spinner as it is.
        LorbeNor.Current.Skill = Database.Skill("PiercingVolley")
        Assert.Equal("5", _Find(loPanel, "lblEnergyValue").Text)
        loPlayer.Attribute(PlayerAttributeType.Expertise) = 10
        Assert.Equal("3 (5)", _Find(loPanel, "lblEnergyValue").Text)
        ' Ember Lance is a Fire Magic skill: Fast Casting leaves its spinner as it is.
        LorbeNor.Current.Skill = Database.Skill("EmberLance")
        Assert.Equal("2", _Find(loPanel, "lblCastValue").Text)
        loPlayer.Attribute(PlayerAttributeType.FastCasting) = 10
        Assert.Equal(Database.Skill("EmberLance").CastTimeAdjusted(10).ToString & " (2)", _Find(loPanel, "lblCastValue").Text)
    End Sub

    <Fact>
    Public Sub EmptyAttributeListWithFocusIsDrawnWithoutError()
        Database.PreLoadXml()
        Dim loTab As System.Windows.Forms.Control = _Show(New LorbeNor.ucTabSkills)
        Dim loList As System.Windows.Forms.ListBox = _Find(loTab, "lstPrimary")
        loList.Items.Clear()
        ' What the list box does when it is empty and takes the focus: it draws index -1.
        Using loBitmap As New System.Drawing.Bitmap(100, 20), loGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(loBitmap)
            Dim loArgs As New System.Windows.Forms.DrawItemEventArgs(loGraphics, loList.Font, New System.Drawing.Rectangle(0, 0, 100, 13), -1, System.Windows.Forms.DrawItemState.Focus)
            GetType(System.Windows.Forms.ListBox).GetMethod("OnDrawItem", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(loList, New Object() {loArgs})
        End Using
    End Sub

    <Fact>
    Public Sub TypedKeywordSearchesOnTheSearchThreadWithoutTouchingControls()
        Database.PreLoadXml()
        LorbeNor.Current.Player = New Player
        Dim loTab As LorbeNor.ucTabSkills = CType(_Show(New LorbeNor.ucTabSkills), LorbeNor.ucTabSkills)
        Dim loGrid As LorbeNor.SkillDatagrid = _Find(loTab, "oSkillDatagrid")
        Dim lbCheck As Boolean = System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls
        ' The framework's own check: a control touched off its thread throws.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = True
        Try
            LorbeNor.Current.Tab = LorbeNor.Tabs.Skills
            _WaitForSearch(loTab)
            _Find(loTab, "txtKeywords").Text = "orin vale"
            _WaitForSearch(loTab)
            Dim loExpected As ArrayList = Search.FilterEx(Database.SkillListing.Values, "orin vale")
            Assert.NotNull(loGrid.DataSource)
            Assert.NotEmpty(loGrid.DataSource)
            Assert.True(loGrid.DataSource.Count < Database.SkillListing.Count)
            For Each loSkill As Skill In loGrid.DataSource
                Assert.Contains(loSkill, loExpected.ToArray)
            Next
        Finally
            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = lbCheck
            LorbeNor.Current.Tab = LorbeNor.Tabs.None
        End Try
    End Sub

    ''' <summary>
    ''' Lets the tab's thread take the calls of the search thread until that thread ends.
    ''' </summary>
    Private Shared Sub _WaitForSearch(ByVal voTab As LorbeNor.ucTabSkills)
        Dim loField As Reflection.FieldInfo = GetType(LorbeNor.ucTabSkills).GetField("_oSearchThread", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim ldEnd As Date = Date.Now.AddSeconds(20)
        Do
            System.Windows.Forms.Application.DoEvents()
            Dim loThread As System.Threading.Thread = CType(loField.GetValue(voTab), System.Threading.Thread)
            If loThread Is Nothing OrElse Not loThread.IsAlive Then Exit Do
            System.Threading.Thread.Sleep(10)
        Loop While Date.Now < ldEnd
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
