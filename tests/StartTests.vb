Public Class StartTests
    <Fact>
    Public Sub ShippedDataLoads()
        Database.PreLoadXml(False)
        Assert.True(Database.PlayerClassListing.Count > 1)
        Assert.True(Database.SkillListing.Count > 1)
    End Sub
End Class
