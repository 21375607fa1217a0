Public Class Issue6SkillTests
    Private Shared Function _Find(ByVal voParent As System.Windows.Forms.Control, ByVal vsName As String) As Object
        Return voParent.Controls.Find(vsName, True)(0)
    End Function

    Private Shared Function _Show(ByVal voControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
        Dim loForm As New System.Windows.Forms.Form
        loForm.Controls.Add(voControl)
        loForm.Show()
        Return voControl
    End Function

    <Fact>
    Public Sub InformationPanelFollowsExpertiseAndFastCastingOfAnotherAttribute()
        Database.PreLoadXml()
        Dim loPlayer As New Player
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
