''' <summary>
''' Edits a single equipment object in place. The Equipment setter loads the item into the controls,
''' and the list and text handlers write each change straight back to it. The item's
''' EquipmentChanged event rebuilds the description label. While the setter selects list entries
''' itself, it detaches the selection handlers, so the code's own selections are not written back to
''' the item. Save persists the custom equipment listing, while Cancel reloads equipment from the
''' database to discard the edits that were already applied to the item.
''' </summary>
Public Class frmEquipmentBuilder
    Private _oEquipment As PriraFen.Equipment
    ''' <summary>
    ''' One-time guard. Both Load and the Equipment setter call _Bind, so without this flag the
    ''' weapon type and rarity lists would be filled twice.
    ''' </summary>
    Private _bBind As Boolean = False

    Private Sub _Bind()
        If _bBind = False Then
            _BindResources()
            ' Each WeaponType enum value becomes one list item, in enum order. The setter later
            ' matches these items against the item's WeaponType.
            For Each iWeaponType As PriraFen.WeaponType In System.Enum.GetValues(GetType(PriraFen.WeaponType))
                lstWeaponType.Items.Add(iWeaponType)
            Next

            For Each oRarety As PriraFen.Rarety In PriraFen.Database.RaretyListing()
                lstRarety.Items.Add(oRarety)
            Next
            ' Rarity objects are stored as the items themselves, and each is shown by its Name
            ' property.
            lstRarety.DisplayMember = "Name"

            _bBind = True
        End If
    End Sub

    Private Sub _BindResources()
        Try
            ' Any exception while applying colours or images is logged and not rethrown, so the
            ' form still opens, but the remaining steps in this block are skipped.
            [Global].SetFormBaseColor(Me.Controls)
            imgTopLeft.Image = PriraFen.ImageManager.GetImage("box_information_title")
            imgTopCenter.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_title_top")
            imgTopRight.Image = PriraFen.ImageManager.GetImage("box_information_title_right")
            imgLeft.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_left")
            imgRight.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_right")
            imgButtomLeft.Image = PriraFen.ImageManager.GetImage("box_main_c_bLeft")
            imgBottom.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_bot")
            imgButtonRight.Image = PriraFen.ImageManager.GetImage("box_main_c_bRight")
            imgTitle.Image = PriraFen.ImageManager.GetImage("title_equipmentbuilder")
            ' Sizes the title picture to match its image exactly.
            imgTitle.Width = imgTitle.Image.Width
            imgTitle.Height = imgTitle.Image.Height
            Me.BackColor = [Global].BackColorBox
            Me.AutoScale = False
        Catch ex As Exception
            [Global].LogError("frmMain", ex)
        End Try
    End Sub

    Private Sub lstRarety_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRarety.SelectedIndexChanged
        ' Copies only the rarity's Type onto the item. This relies on Equipment having been set
        ' before the user can pick an entry.
        _oEquipment.RaretyType = CType(lstRarety.SelectedItem, PriraFen.Rarety).Type
    End Sub

    Private Sub frmEquipmentBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Bind()
    End Sub

    Private Sub frmEquipmentBuilder_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The item outlives this form, so it stops refreshing the closed form.
        If Not _oEquipment Is Nothing Then
            RemoveHandler _oEquipment.EquipmentChanged, AddressOf _EquipmentChanged
        End If
    End Sub

    Public Property Equipment() As PriraFen.Equipment
        Get
            Return _oEquipment
        End Get
        Set(ByVal Value As PriraFen.Equipment)
            ' Fills the lists first, so the matching entries below can be found and selected.
            _Bind()
            If Not _oEquipment Is Nothing Then
                ' Detaches from the previous item so it stops refreshing this form.
                RemoveHandler _oEquipment.EquipmentChanged, AddressOf _EquipmentChanged
            End If
            _oEquipment = Value
            ' Value is used right away, so the setter needs a non-null item.
            txtName.Text = _oEquipment.Name
            ' The six modifier slots, indices 0 to 5, each go to their own editor control.
            ucMod0.Modifier = _oEquipment.Modifier(0)
            ucMod1.Modifier = _oEquipment.Modifier(1)
            ucMod2.Modifier = _oEquipment.Modifier(2)
            ucMod3.Modifier = _oEquipment.Modifier(3)
            ucMod4.Modifier = _oEquipment.Modifier(4)
            ucMod5.Modifier = _oEquipment.Modifier(5)

            If _oEquipment.IsWeapon Then
                ' Detached so the selection made here does not run the write-back handler.
                RemoveHandler lstWeaponType.SelectedIndexChanged, AddressOf lstWeaponType_SelectedIndexChanged
                Dim iIndex As Integer = 0
                For Each iWeaponType As PriraFen.WeaponType In lstWeaponType.Items
                    If iWeaponType = _oEquipment.WeaponType Then
                        ' The counter tracks the item's position in the list. If no entry matches,
                        ' the previous selection stays.
                        lstWeaponType.SelectedIndex = iIndex
                        Exit For
                    End If
                    iIndex += 1
                Next
                AddHandler lstWeaponType.SelectedIndexChanged, AddressOf lstWeaponType_SelectedIndexChanged
                lstWeaponType.Visible = True
            Else
                ' Weapon type applies only to weapons, so the list is hidden for everything else.
                lstWeaponType.Visible = False
            End If

            _BindDescription()

            ' Detached for the same reason as the weapon type list, while the matching rarity is
            ' selected.
            RemoveHandler lstRarety.SelectedIndexChanged, AddressOf lstRarety_SelectedIndexChanged
            For Each oRarety As PriraFen.Rarety In lstRarety.Items
                If oRarety.Type = _oEquipment.RaretyType Then
                    lstRarety.SelectedItem = oRarety
                    Exit For
                End If
            Next
            AddHandler lstRarety.SelectedIndexChanged, AddressOf lstRarety_SelectedIndexChanged
            ' Attached last, after every control holds the new item's values.
            AddHandler _oEquipment.EquipmentChanged, AddressOf _EquipmentChanged
        End Set
    End Property

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _oEquipment.Name = txtName.Text
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Edits already changed the shared object, so Cancel undoes them by reloading equipment
        ' from the database.
        PriraFen.Database.ReloadEquipment()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        PriraFen.Database.EquipmentsCustomListingSave()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Updates the description as the user types, not only when the item raises
        ' EquipmentChanged.
        _oEquipment.Name = txtName.Text
        _BindDescription()
    End Sub

    Private Sub lstWeaponType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstWeaponType.SelectedIndexChanged
        _oEquipment.WeaponType = CType(lstWeaponType.SelectedItem, PriraFen.WeaponType)
    End Sub

    Private Sub _EquipmentChanged(ByVal sender As Object, ByVal e As EventArgs)
        _BindDescription()
    End Sub

    Private Sub _BindDescription()
        ' Rebuilt from scratch each time: the name, then one line for each modifier whose IsDefine
        ' is true. For example, an item named "Sword" with two defined modifiers produces three
        ' lines.
        lblOutput.Text = _oEquipment.Name & vbCrLf
        For Each oMod As PriraFen.Modifier In _oEquipment.Modifiers
            If oMod.IsDefine Then lblOutput.Text &= oMod.ToString & vbCrLf
        Next
    End Sub
End Class
