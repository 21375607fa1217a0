''' <summary>
''' Start: the shipped data set and language pack load, and first-run setup writes an account and
''' character that load back.
''' </summary>
Public Class Issue4Tests

   <Fact>
   Public Sub ShippedDataLoads()
      ' The data and the language pack are loaded before any listing or name below is read.
      Database.PreLoadXml()
      Current.LoadLang()
      Assert.True(Database.PlayerClassListing.Count > 1)
      Assert.True(Database.PlayerAttributeListing.Count > 1)
      Assert.Equal(PlayerAttributeType.Strength, Database.PlayerClass(PlayerClassType.Warrior).PrimaryAttribute)
      Assert.True(Database.SkillListing.Count > 1)
      Assert.True(Database.PlaceListing.Count > 1)
      Assert.True(Database.NpcListing.Count > 1)
      Assert.True(Database.ConditionListing.Count > 1)
      ' Each equipment slot type must have a display name, so a slot left out of the data fails
      ' here.
      For Each liType As EquipmentType In [Enum].GetValues(GetType(EquipmentType))
         Assert.False(String.IsNullOrEmpty(Database.EquipmentTypeInfo(liType).Name))
      Next
      Assert.Contains("English", Database.LanguagePackListing)
      ' A new Player defaults to Warrior primary and Monk secondary, shown as "W/Mo".
      Assert.Equal("W/Mo", New Player().ClassAbbreviated)
   End Sub

   <Fact>
   Public Sub FirstRunSetupWritesAccountAndCharacter()
      Dim loSetup As New frmSetup
      Dim loAccount As Account
      Database.PreLoadXml()
      loSetup.Show()
      loSetup.Controls.Find("txtAccountName", True)(0).Text = "Issue4 Account"
      ' Clicking OK must close and dispose the form, write config.xml in the startup folder, and
      ' save the account with a default character named "MyCharacter".
      CType(loSetup.Controls.Find("cmdOk", True)(0), Windows.Forms.Button).PerformClick()

      Assert.True(loSetup.IsDisposed)
      Assert.True(File.Exists(Windows.Forms.Application.StartupPath & "\config.xml"))
      loAccount = Database.LoadAccount("Issue4 Account")
      Assert.Equal("MyCharacter", loAccount.Player(0).Name)
      Assert.True(loAccount.Player(0).QuestSecondaryJobChange)
      Database.DeleteAccount(loAccount)
   End Sub
End Class
