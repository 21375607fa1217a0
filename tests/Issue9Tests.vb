Public Class Issue9Tests
    ' One Map tab for the class: its handlers stay on the shared events after a test.
    Private Shared _oTabMap As LorbeNor.ucTabMap

    Private Shared Function _Find(ByVal vsName As String) As Object
        If _oTabMap Is Nothing Then
            Database.PreLoadXml()
            _oTabMap = New LorbeNor.ucTabMap
            Dim loForm As New System.Windows.Forms.Form
            loForm.Controls.Add(_oTabMap)
            loForm.Show()
        End If
        Return _oTabMap.Controls.Find(vsName, True)(0)
    End Function

    <Fact>
    Public Sub SearchListsPlacesThenSkills()
        _Find("txtSearchMap").Text = "ember"
        Dim loItems As System.Windows.Forms.ListBox.ObjectCollection = _Find("lstPlace").Items
        Assert.Equal(2, loItems.Count)
        Assert.Equal("FlightFromEmberDunes", loItems(0).Place.Code)
        Assert.Equal("EmberLance", loItems(1).Skill.Code)
    End Sub

    <Fact>
    Public Sub SelectingAPlaceCentresItOnItsContinent()
        ' A single match is selected at once.
        _Find("txtSearchMap").Text = "dunewatch"
        Assert.Equal(MapName.Elona, _Find("oGpsControl").MapName)
        Assert.Equal(New System.Drawing.Point(3000, 1500), _Find("oGpsControl").CenteredPosition)
    End Sub

    <Fact>
    Public Sub SelectingASkillMarksItsTrainerPlaceOnItsContinent()
        Current.Tab = Tabs.Map
        _Find("lstMap").SelectedIndex = 0
        ' Serpent Fang's trainer has no coordinates of his own: his place is marked.
        _Find("txtSearchMap").Text = "fang"
        Assert.Equal(MapName.Cantha, _Find("oGpsControl").MapName)
        Assert.Equal(New System.Drawing.Point(2300, 1800), _Find("oGpsControl").CenteredPosition)
    End Sub

    <Fact>
    Public Sub InformationPlaceLinkMarksTheNpcThere()
        _Find("lstMap").SelectedIndex = 2
        Current.Skill = Database.Skill("SerpentFang")
        Current.Place = Database.Place("SilkwindMarsh")
        Assert.Equal(Tabs.Map, Current.Tab)
        Assert.Equal(MapName.Cantha, _Find("oGpsControl").MapName)
        ' The boss's own spot, not the place's (1400, 1100).
        Assert.Equal(New System.Drawing.Point(1330, 1050), _Find("oGpsControl").CenteredPosition)
    End Sub
End Class
