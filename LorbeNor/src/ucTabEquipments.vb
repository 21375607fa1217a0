' Lets the user choose the current player's equipment for each slot (head, chest, legs, hands,
' feet, weapon, shield), pick a rune for armor slots, manage custom equipment and, in account
' mode, lock or unlock runes. Load subscribes only to tab loading and language changes. Entering
' the tab registers the remaining handlers and binds the head slot. Each slot button sets
' _iEquipmentType and calls _BindEquipments, which builds the candidate list in _oEquipementList;
' _PerformSearch then filters, sorts and shows it. Picking a row writes that item into
' Current.Player.Equipment, while _oEquipment and _oRune hold the item and rune the other handlers
' act on.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports PriraFen

Public Class ucTabEquipments

#Region " Variables "
    ''' <summary>
    ''' The item treated as current for the slot. _BindEquipments sets it from the player's
    ''' equipment, a list selection replaces it, and _PerformSearch selects the row whose Code
    ''' matches it.
    ''' </summary>
    Private _oEquipment As Equipment
    ''' <summary>
    ''' The slot being edited. Head is both the default and where _Bind always returns the view.
    ''' </summary>
    Private _iEquipmentType As EquipmentType = EquipmentType.Head
    ''' <summary>
    ''' Unfiltered candidates for the slot: a blank item of the slot type first, then every custom
    ''' item of that type, then the system items valid for the player's primary class.
    ''' _BindEquipments rebuilds it and _PerformSearch reads it on every keyword or filter change.
    ''' </summary>
    Private _oEquipementList As New ArrayList
    ''' <summary>
    ''' The rune under the last right-click, set in lstUpgrade1_MouseDown and read later by the
    ''' _Lock and _Unlock menu handlers.
    ''' </summary>
    Private _oRune As Equipment
#End Region

#Region " Constructors "
	Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub
#End Region

#Region " Form Manipulation "
	''' <summary>
	''' Only tab loading and language changes are subscribed here; the other handlers are attached
	''' only while the equipment tab is active.
	''' </summary>
	Private Sub ucTabEquipments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AddHandler Current.TabLoading, AddressOf _TabLoading
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
            _BindResources()
            _BindTranslatedRessource()
        Catch ex As Exception
            LogError("Load", ex)
        End Try
    End Sub

#Region " Style and design "
    ''' <summary>
    ''' The control is hidden after styling and stays hidden until _TabLoading shows it for the
    ''' equipment tab.
    ''' </summary>
    Private Sub _BindResources()
        Try
            SetFormBaseColor(Me.Controls)
            Me.BackColor = BackColorBox
            Me.Visible = False
        Catch ex As Exception
            LogError("_BindResources", ex)
        End Try
    End Sub
#End Region
#End Region

#Region " Event "
    ''' <summary>
    ''' Paired with _UnregisterEvents, so player changes and rune-lock changes only rebind or
    ''' repaint while this tab is active. Both radio buttons share one handler, so one switch raises
    ''' it for the button being checked and the one being cleared, and the search runs twice.
    ''' </summary>
    Private Sub _RegisterEvents()
        Try
            AddHandler Current.TabUnloading, AddressOf _TabUnloading
            AddHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
            AddHandler Account.RuneLockChanged, AddressOf _EquipmentLockChanged
            AddHandler radCharacterReq.CheckedChanged, AddressOf radCharacterReq_CheckedChanged
            AddHandler radAllItems.CheckedChanged, AddressOf radCharacterReq_CheckedChanged
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes exactly the delegates _RegisterEvents added; a handler that was never added is
    ''' ignored by RemoveHandler.
    ''' </summary>
    Private Sub _UnregisterEvents()
        Try
            RemoveHandler Current.TabUnloading, AddressOf _TabUnloading
            RemoveHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
            RemoveHandler Account.RuneLockChanged, AddressOf _EquipmentLockChanged
            RemoveHandler radCharacterReq.CheckedChanged, AddressOf radCharacterReq_CheckedChanged
            RemoveHandler radAllItems.CheckedChanged, AddressOf radCharacterReq_CheckedChanged
        Catch ex As Exception
            LogError("_UnregisterEvents", ex)
        End Try
    End Sub
#End Region

#Region " Tab changed "
    ''' <summary>
    ''' Order matters: handlers first, then the head slot is bound, then the control is shown fully
    ''' populated.
    ''' </summary>
    Private Sub _TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabNew = Tabs.Equipments Then
                _RegisterEvents()
                _Bind()
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError("_TabLoading", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the tab detaches the handlers before hiding, so later player or lock changes do no
    ''' work here.
    ''' </summary>
    Private Sub _TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabOld = Tabs.Equipments Then
                _UnregisterEvents()
                Me.Visible = False
            End If
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub
#End Region

#Region " Current player changed "
    ''' <summary>
    ''' Because _Bind simulates a head click, a player change always returns the view to the head
    ''' slot.
    ''' </summary>
    Private Sub _CurrentPlayerChanged(ByVal voPlayerOld As Player, ByVal voPlayerNew As Player)
        _Bind()
    End Sub
#End Region

#Region " Bindind "
    Private Sub _Bind()
        cmdHead_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Slot button captions come from the equipment type names in Database, the other captions from
    ''' Language. This runs again on every LanguageChanged.
    ''' </summary>
    Private Sub _BindTranslatedRessource()
        Me.lblKeywords.Text = Language.GetText("globalKeywords") & ":"
        Me.cmdHead.Text = Database.EquipmentTypeInfo(EquipmentType.Head).Name
        Me.cmdChest.Text = Database.EquipmentTypeInfo(EquipmentType.Chest).Name
        Me.cmdLegs.Text = Database.EquipmentTypeInfo(EquipmentType.Legs).Name
        Me.cmdHands.Text = Database.EquipmentTypeInfo(EquipmentType.Hands).Name
        Me.cmdFeet.Text = Database.EquipmentTypeInfo(EquipmentType.Feet).Name
        Me.cmdWeapon1.Text = Database.EquipmentTypeInfo(EquipmentType.Weapon).Name
        Me.cmdShield1.Text = Database.EquipmentTypeInfo(EquipmentType.Shield).Name

        Me.cmdAdd.Text = Language.GetText("globalAdd")
        Me.cmdModify.Text = Language.GetText("globalModify")
        Me.cmdRemove.Text = Language.GetText("globalDelete")

        Me.radAllItems.Text = Language.GetText("sectionEquipmentAllItems")
        Me.radCharacterReq.Text = Language.GetText("sectionEquipmentCharacterRequirement")
    End Sub
#End Region

#Region " Equipments "
    '-------------
    ' HEAD
    '-------------
    Private Sub cmdHead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHead.Click
        ' Every slot button follows this pattern: set the slot, then rebuild the candidates, the
        ' selection and the rune list for it.
        _iEquipmentType = EquipmentType.Head
        _BindEquipments()
    End Sub

    '-------------
    ' CHEST
    '-------------
    Private Sub cmdChest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChest.Click
        _iEquipmentType = EquipmentType.Chest
        _BindEquipments()
    End Sub

    '-------------
    ' LEGS
    '-------------
    Private Sub cmdLegs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLegs.Click
        _iEquipmentType = EquipmentType.Legs
        _BindEquipments()
    End Sub

    '-------------
    ' HANDS
    '-------------
    Private Sub cmdHands_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHands.Click
        _iEquipmentType = EquipmentType.Hands
        _BindEquipments()
    End Sub

    '-------------
    ' FEETS
    '-------------
    Private Sub cmdFeet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFeet.Click
        _iEquipmentType = EquipmentType.Feet
        _BindEquipments()
    End Sub

    '-------------
    ' WEAPON 1
    '-------------
    Private Sub cmdWeapon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWeapon1.Click
        _iEquipmentType = EquipmentType.Weapon
        _BindEquipments()
    End Sub

    '-------------
    ' SHIELD 1
    '-------------
    Private Sub cmdShield1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShield1.Click
        _iEquipmentType = EquipmentType.Shield
        _BindEquipments()
    End Sub

#Region " Bind equipments "
    '-------------------
    ' Bind equipments
    '-------------------
    Private Sub _BindEquipments()
        ' Detached during the rebuild because _PerformSearch sets SelectedIndex, which would
        ' otherwise run the selection handler and write into the player's equipment while the list
        ' is only half filled.
        RemoveHandler lstEquipment.SelectedIndexChanged, AddressOf lstEquipment_SelectedIndexChanged
        ' The player's equipped item becomes the current item, and _PerformSearch selects it.
        _oEquipment = Current.Player.Equipment(_iEquipmentType)
        _oEquipementList.Clear()
        ' The blank entry lets the user clear the slot. It has an empty name, which
        ' lstEquipment_DrawItem replaces with None.
        _oEquipementList.Add(New Equipment(_iEquipmentType))
        For Each oEquipment As Equipment In Database.EquipmentsCustomListing
            If oEquipment.Type = _iEquipmentType Then
                ' ReadOnly is set on the Database objects themselves on every bind. Custom items
                ' are editable and system items are not, and this flag enables or disables Modify
                ' and Remove.
                oEquipment.ReadOnly = False
                _oEquipementList.Add(oEquipment)
            End If
        Next
        For Each oEquipmentSystem As Equipment In Database.EquipmentsListing
            ' Only system items are filtered by the player's primary class; custom items of the
            ' slot type are all kept.
            If oEquipmentSystem.Type = _iEquipmentType AndAlso oEquipmentSystem.IsValidForClass(Current.Player.PrimaryClass) Then
                oEquipmentSystem.ReadOnly = True
                _oEquipementList.Add(oEquipmentSystem)
            End If
        Next

        ' The list is filled and selected while the selection handler is detached, so nothing is
        ' re-equipped here.
        _PerformSearch()

        ' Weapons and shields get no upgrade list. Any other slot has its rune list rebuilt from
        ' the current item.
        If _oEquipment.IsWeapon OrElse _oEquipment.IsShield Then
            Me.lstUpgrade1.Visible = False
        Else
            _BindUpgrade1()
            Me.lstUpgrade1.Visible = True
        End If

        ' The second upgrade list is hidden for every slot.
        Me.lstUpgrade2.Visible = False
        AddHandler lstEquipment.SelectedIndexChanged, AddressOf lstEquipment_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' For armor slots this fills lstUpgrade1 with a blank rune at index 0, followed by the runes
    ''' of the player's primary class, and selects the one the current item carries. For other slots
    ''' the list is only cleared. The handler is detached so these selections do not reassign the
    ''' rune.
    ''' </summary>
    Private Sub _BindUpgrade1()
        RemoveHandler lstUpgrade1.SelectedIndexChanged, AddressOf lstUpgrade1_SelectedIndexChanged
        ' Used only in the armor branch, where it is replaced by the current rune before any
        ' comparison.
        Dim oCurrentUpgrade As Equipment = _oEquipment.Upgrade1
        Me.lstUpgrade1.Items.Clear()
        If EquipmentTypeInfo.IsArmor(_iEquipmentType) Then
            oCurrentUpgrade = _oEquipment.Rune
            Me.lstUpgrade1.Items.Add(New Equipment(EquipmentType.Rune))

            ' With no rune defined, index 0 is selected before the loop, and the SelectedIndex =
            ' -1 test below then keeps any rune from being selected.
            If Not oCurrentUpgrade.IsDefine Then
                Me.lstUpgrade1.SelectedIndex = 0
            End If

            Dim oRune As Equipment
            For Each oRune In Database.Runes(Current.Player.PrimaryClass)
                Me.lstUpgrade1.Items.Add(oRune)
                ' First match wins. Example: the player's rune matches the third rune, so items
                ' are blank, r1, r2, r3, and SelectedIndex becomes Count - 1 = 3. Later runes are
                ' skipped because the index is no longer -1.
                If Me.lstUpgrade1.SelectedIndex = -1 AndAlso oCurrentUpgrade.Code = oRune.Code Then
                    Me.lstUpgrade1.SelectedIndex = Me.lstUpgrade1.Items.Count - 1
                End If
            Next
        End If
        AddHandler lstUpgrade1.SelectedIndexChanged, AddressOf lstUpgrade1_SelectedIndexChanged
    End Sub
#End Region

#Region " Equipment "
    '---------------------------------
    ' Equipement - selected index changed
    '---------------------------------
    Private Sub lstEquipment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEquipment.SelectedIndexChanged
        ' A list emptied by the search selects nothing, and the current equipment stays.
        If Me.lstEquipment.SelectedItem Is Nothing Then Exit Sub
        ' From here on the chosen row is the current item, and it is equipped at the end of this
        ' handler.
        _oEquipment = DirectCast(Me.lstEquipment.SelectedItem, Equipment)
        ' Only custom items, the ones not marked ReadOnly by _BindEquipments, can be modified or
        ' removed.
        If _oEquipment.ReadOnly Then
            Me.cmdModify.Enabled = False
            Me.cmdRemove.Enabled = False
        Else
            Me.cmdModify.Enabled = True
            Me.cmdRemove.Enabled = True
        End If

        ' Row 0 hides the rune list, whichever item the sort put there.
        If Me.lstEquipment.SelectedIndex = 0 Then
            Me.lstUpgrade1.Visible = False
        ElseIf _oEquipment.IsWeapon OrElse _oEquipment.IsShield Then
            Me.lstUpgrade1.Visible = False
        Else
            Me.lstUpgrade1.Visible = True
            ' The rune list's current selection is copied onto the newly chosen item, so a rune
            ' carries over when switching between armor pieces. If nothing is selected in that
            ' list, the rune becomes Nothing.
            _oEquipment.Rune = DirectCast(Me.lstUpgrade1.SelectedItem, Equipment)
        End If

        ' A two-handed weapon empties the off-hand slot and disables its button. Any other choice,
        ' the blank "None" entry too (its weapon type is the enum's first, Hammer), re-enables the
        ' button but does not restore the previous off-hand item.
        If _oEquipment.IsWeapon AndAlso _oEquipment.IsDefine AndAlso _oEquipment.IsTwoHand Then
            Me.cmdShield1.Enabled = False
            ' A blank shield is written straight into the player, replacing whatever was in the
            ' off-hand slot.
            Current.Player.Equipment(EquipmentType.Shield) = New Equipment(EquipmentType.Shield)
        Else
            Me.cmdShield1.Enabled = True
        End If

        ' The item is linked to the player before it goes into the slot. Invalidate repaints so
        ' the highlight follows the new selection.
        _oEquipment.Player = Current.Player
        Current.Player.Equipment(_iEquipmentType) = _oEquipment
        Me.lstEquipment.Invalidate()
    End Sub

    '---------------------------------
    ' Equipment - Draw item
    '---------------------------------
    Private Sub lstEquipment_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstEquipment.DrawItem
        ' Zero means this list has no icon column, so the highlight fills the whole row width.
        Dim iWidthImage As Integer = 0
        If e.Index >= 0 Then
            Dim oHightlightBrush As Brush
            If Me.lstEquipment.SelectedIndex = e.Index Then
                oHightlightBrush = New SolidBrush(ListBoxSelectItemColor)
            Else
                oHightlightBrush = New SolidBrush(TextBoxColor)
            End If
            e.Graphics.FillRectangle(oHightlightBrush, e.Bounds.X + iWidthImage, e.Bounds.Y, e.Bounds.Width - iWidthImage, e.Bounds.Height)
            ' A new brush is created and disposed for every row drawn.
            oHightlightBrush.Dispose()

            Dim oEquipment As Equipment = DirectCast(Me.lstEquipment.Items(e.Index), Equipment)

            ' The name is written into the item itself, so it keeps None after this first draw.
            If oEquipment.Name = String.Empty Then
                oEquipment.Name = "None"
            End If

            ' A customized item has no rarity brush of its own and is drawn in white.
            e.Graphics.DrawString(oEquipment.Name, LabelTitleFont, If(EquipmentColor(oEquipment.RaretyType), Brushes.White), CSng(e.Bounds.X), CSng(e.Bounds.Y))

            Dim oModifier As Modifier
            Dim iModifierLine As Integer = 1
            For Each oModifier In oEquipment.Modifiers
                ' Modifier n is drawn 13 pixels times n below the title.
                e.Graphics.DrawString(oModifier.ToString, FontSmall, Brushes.White, e.Bounds.X + 10, e.Bounds.Y + iModifierLine * 13)
                iModifierLine += 1
            Next
        End If
    End Sub
#End Region

#Region " Upgrade 1 "
    ''' <summary>
    ''' Writes the choice back to the current item: armor gets a Rune, a weapon gets Upgrade1. Index
    ''' 0, the blank entry, clears the value to Nothing. Refresh repaints the highlight.
    ''' </summary>
    Private Sub lstUpgrade1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUpgrade1.SelectedIndexChanged
        If _oEquipment IsNot Nothing Then
            If _oEquipment.IsArmor Then
                If Me.lstUpgrade1.SelectedIndex > 0 Then
                    _oEquipment.Rune = DirectCast(Me.lstUpgrade1.SelectedItem, Equipment)
                Else
                    _oEquipment.Rune = Nothing
                End If
            ElseIf _oEquipment.IsWeapon Then
                If Me.lstUpgrade1.SelectedIndex > 0 Then
                    _oEquipment.Upgrade1 = DirectCast(Me.lstUpgrade1.SelectedItem, Equipment)
                Else
                    _oEquipment.Upgrade1 = Nothing
                End If
            End If
            Me.lstUpgrade1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each row has an icon square at the left as wide as ItemHeight, with the highlight, name and
    ''' modifiers to its right.
    ''' </summary>
    Private Sub lstUpgrade1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstUpgrade1.DrawItem
        If e.Index >= 0 Then
            ' The icon is a square as wide as the row is high.
            Dim iImageSize As Integer = Me.lstUpgrade1.ItemHeight
            Dim iWidthImage As Integer = iImageSize
            Dim oHightlightBrush As Brush
            If Me.lstUpgrade1.SelectedIndex = e.Index Then
                oHightlightBrush = New SolidBrush(ListBoxSelectItemColor)
            Else
                oHightlightBrush = New SolidBrush(TextBoxColor)
            End If
            e.Graphics.FillRectangle(oHightlightBrush, e.Bounds.X + iWidthImage, e.Bounds.Y, e.Bounds.Width - iWidthImage, e.Bounds.Height)
            oHightlightBrush.Dispose()

            ' Index 0 is the blank rune added by _BindUpgrade1 and is drawn as text only.
            If e.Index = 0 Then
                e.Graphics.DrawString("None", LabelTitleFont, Brushes.White, e.Bounds.X + iWidthImage, e.Bounds.Y)
            Else
                Dim oEquipment As Equipment = DirectCast(Me.lstUpgrade1.Items(e.Index), Equipment)
                Dim sKey As String = oEquipment.ImageCode
                ' No icon is drawn without an image code, but the name and modifiers are still
                ' drawn.
                If sKey IsNot Nothing AndAlso sKey.Length > 0 Then
                    Dim bLock As Boolean
                    ' Lock state is looked up only in account mode. Otherwise bLock stays False
                    ' and the normal icon is drawn.
                    If Current.Mode = AppMode.Account Then
                        If _oEquipment.IsArmor Then
                            bLock = Current.Account.IsRuneLock(oEquipment.Code)
                        Else
                            ' Non-armor items are checked against the upgrade lock instead of the
                            ' rune lock.
                            bLock = Current.Account.IsUpgradeLock(oEquipment.Code)
                        End If
                    End If
                    e.Graphics.DrawImage(ImageManager.GetImage(sKey, bLock, iImageSize), e.Bounds.X, e.Bounds.Y)
                End If
                ' The name is drawn at x = iWidthImage, not offset by e.Bounds.X.
                e.Graphics.DrawString(oEquipment.Name, LabelTitleFont, Brushes.White, iWidthImage, e.Bounds.Y)
                Dim oModifier As Modifier
                Dim iModifierLine As Integer = 1
                For Each oModifier In oEquipment.Modifiers
                    ' Example: with ItemHeight 40, the second modifier is drawn at x 50 and y +
                    ' 26.
                    e.Graphics.DrawString(oModifier.ToString, FontSmall, Brushes.White, iWidthImage + 10, e.Bounds.Y + iModifierLine * 13)
                    iModifierLine += 1
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking toggles the rune lock of the selected entry without checking the mode. This
    ''' handler does not refresh the list; a repaint comes only through _EquipmentLockChanged when
    ''' Account raises RuneLockChanged.
    ''' </summary>
    Private Sub lstUpgrade1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUpgrade1.DoubleClick
        If Me.lstUpgrade1 IsNot Nothing AndAlso Me.lstUpgrade1.SelectedItem IsNot Nothing Then
            Dim sCode As String = DirectCast(Me.lstUpgrade1.SelectedItem, Equipment).Code
            Current.Account.IsRuneLock(sCode) = Not Current.Account.IsRuneLock(sCode)
        End If
    End Sub

    ''' <summary>
    ''' Subscribed only while the tab is active. Refresh redraws the icons with their new lock
    ''' state.
    ''' </summary>
    Private Sub _EquipmentLockChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.lstUpgrade1.Refresh()
    End Sub
#End Region

#Region " Manipulation "
    ''' <summary>
    ''' The new item gets a fresh GUID code and the current slot type, and armor is limited to the
    ''' player's primary class. The same object is read back after OK, so the dialog's edits land in
    ''' it. On cancel nothing is stored, and the dialog is disposed either way.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim oEquipment As New Equipment
        oEquipment.Code = Guid.NewGuid.ToString
        oEquipment.Type = _iEquipmentType
        If oEquipment.IsArmor Then
            oEquipment.RequirementClass = Current.Player.PrimaryClass
        End If
        Dim oEquipBuild As New frmEquipmentBuilder()
        oEquipBuild.Equipment = oEquipment
        If oEquipBuild.ShowDialog = DialogResult.OK Then
            If oEquipment.RaretyType = RaretyType.Customized AndAlso oEquipment.Name.Length > 0 Then
                ' A customized item with a name gets the cleaned name as its code, replacing the
                ' GUID.
                oEquipment.Code = PriraFen.Common.CleanName(oEquipment.Name)
            End If
            Database.EquipmentsCustomListing.Add(oEquipment)
            ' The stored custom list is kept in comparer order before it is saved.
            Database.EquipmentsCustomListing.Sort(New EquipmentComparer)
            Database.EquipmentsCustomListingSave()
            ' Equipping before the rebind makes _BindEquipments take the new item as current and
            ' select it.
            Current.Player.Equipment(_iEquipmentType) = oEquipment
            _BindEquipments()
        End If
        oEquipBuild.Dispose()
    End Sub

    ''' <summary>
    ''' The builder edits the selected item in place, and OK only re-sorts the custom list. Errors
    ''' from the dialog are logged so the list is still rebuilt. Errors elsewhere are logged and
    ''' rethrown.
    ''' </summary>
    Private Sub cmdModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModify.Click
        Try
            Dim oEquipBuild As New frmEquipmentBuilder()
            oEquipBuild.Equipment = DirectCast(Me.lstEquipment.SelectedItem, Equipment)
            Try
                If oEquipBuild.ShowDialog = DialogResult.OK Then
                    Database.EquipmentsCustomListing.Sort(New EquipmentComparer)
                End If
            Catch ex As Exception
                LogFile.Log("error while equipment windows is open", ex)
            End Try
            ' The row index is remembered across the rebuild. Example: row 3 is reselected if at
            ' least 4 rows remain. Reselecting runs the reattached selection handler, which equips
            ' that row.
            Dim iIndex As Integer = Me.lstEquipment.SelectedIndex
            _BindEquipments()
            If Me.lstEquipment.Items.Count > iIndex Then
                Me.lstEquipment.SelectedIndex = iIndex
            End If
            oEquipBuild.Dispose()
        Catch ex As Exception
            LogError("cmdModify_Click", ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Only reachable for custom items, because Remove is disabled for ReadOnly ones. The item is
    ''' removed, the slot is cleared, the list is rebuilt and then the custom list is saved.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If MsgBox("Are you sure you want to delete this equipment?", MsgBoxStyle.OkCancel, "Delete equipment") = MsgBoxResult.Ok Then
            Database.EquipmentsCustomListing.Remove(DirectCast(Me.lstEquipment.SelectedItem, Equipment))
            ' After deletion the slot is reset to a blank item ("None"), which a keyword or sort
            ' may have moved from the top of the list, and the list is rebuilt before the save.
            Current.Player.Equipment(_iEquipmentType) = New Equipment(_iEquipmentType)
            _BindEquipments()
            Database.EquipmentsCustomListingSave()
        End If
    End Sub
#End Region

#Region " Rune lock "
    ''' <summary>
    ''' This and _Unlock act on the rune captured by the last right-click, not on the list's current
    ''' selection.
    ''' </summary>
    Private Sub _Lock(ByVal sender As Object, ByVal e As EventArgs)
        Current.Account.IsRuneLock(_oRune.Code) = True
    End Sub

    ''' <summary>
    ''' Locks every rune of the player's primary class after confirmation; _UnlockClass is the
    ''' reverse.
    ''' </summary>
    Private Sub _LockClass(ByVal sender As Object, ByVal e As EventArgs)
        If MessageBox.Show(String.Format("Are you sure you want to lock all runes for {0}?", Database.PlayerClass(Current.Player.PrimaryClass).Name), "Lock runes", MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Current.Account.RuneLockAll(Current.Player.PrimaryClass)
        End If
    End Sub

    Private Sub _LockAll(ByVal sender As Object, ByVal e As EventArgs)
        If MessageBox.Show("Are you sure you want to lock all runes?", "Lock runes", MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Current.Account.RuneLockAll()
        End If
    End Sub

    Private Sub _Unlock(ByVal sender As Object, ByVal e As EventArgs)
        Current.Account.IsRuneLock(_oRune.Code) = False
    End Sub

    Private Sub _UnlockClass(ByVal sender As Object, ByVal e As EventArgs)
        If MessageBox.Show(String.Format("Are you sure you want to unlock all runes for {0}?", Database.PlayerClass(Current.Player.PrimaryClass).Name), "Unlock runes", MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Current.Account.RuneUnLockAll(Current.Player.PrimaryClass)
        End If
    End Sub

    Private Sub _UnlockAll(ByVal sender As Object, ByVal e As EventArgs)
        If MessageBox.Show("Are you sure you want to unlock all runes?", "Unlock all runes", MessageBoxButtons.OKCancel) = DialogResult.OK Then
            Current.Account.RuneUnLockAll()
        End If
    End Sub

    ''' <summary>
    ''' The menu is rebuilt on every right-click and offers three actions (this rune, the class,
    ''' all), for unlocking when the clicked rune is locked and for locking otherwise.
    ''' IndexFromPoint returns -1 when the click misses every entry.
    ''' </summary>
    Private Sub lstUpgrade1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstUpgrade1.MouseDown
        ' The menu appears only for a right-click in account mode, and only when the click lands
        ' on an entry.
        If e.Button = MouseButtons.Right AndAlso Current.Mode = AppMode.Account Then
            Dim oMenuItem As MenuItem
            Dim iIndex As Integer = Me.lstUpgrade1.IndexFromPoint(e.X, e.Y)
            If iIndex >= 0 Then
                _oRune = DirectCast(Me.lstUpgrade1.Items(iIndex), Equipment)
                Me.oContextMenu.MenuItems.Clear()
                If Current.Account.IsRuneLock(_oRune.Code) Then
                    oMenuItem = New MenuItem("Unlock rune " & _oRune.Name, AddressOf _Unlock)
                    Me.oContextMenu.MenuItems.Add(oMenuItem)
                    oMenuItem = New MenuItem("Unlock all runes for " & Database.PlayerClass(Current.Player.PrimaryClass).Name, AddressOf _UnlockClass)
                    Me.oContextMenu.MenuItems.Add(oMenuItem)
                    oMenuItem = New MenuItem("Unlock all runes ", AddressOf _UnlockAll)
                    Me.oContextMenu.MenuItems.Add(oMenuItem)
                Else
                    oMenuItem = New MenuItem("Lock rune " & _oRune.Name, AddressOf _Lock)
                    Me.oContextMenu.MenuItems.Add(oMenuItem)
                    oMenuItem = New MenuItem("Lock all runes for " & Database.PlayerClass(Current.Player.PrimaryClass).Name, AddressOf _LockClass)
                    Me.oContextMenu.MenuItems.Add(oMenuItem)
                    oMenuItem = New MenuItem("Lock all runes ", AddressOf _LockAll)
                    Me.oContextMenu.MenuItems.Add(oMenuItem)
                End If
                ' The point is relative to lstUpgrade1, so the menu opens where the click
                ' happened.
                Me.oContextMenu.Show(Me.lstUpgrade1, New Point(e.X, e.Y))
            End If
        End If
    End Sub
#End Region

#End Region

#Region " Search "
    Private Sub txtKeywords_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
      txtKeywords.TextChanged
        ' The search runs again on every keystroke, from the unfiltered candidates.
        _PerformSearch()
    End Sub

    Private Sub radCharacterReq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _PerformSearch()
    End Sub

    ''' <summary>
    ''' Starts from _oEquipementList, keeps only items the player meets when radCharacterReq is
    ''' checked, applies the keywords, sorts and refills the list. When this is called from keyword
    ''' or filter changes the selection handler is attached, so each SelectedIndex assignment
    ''' re-equips that row.
    ''' </summary>
    Private Sub _PerformSearch()
        Try
            Dim iIndex As Integer = -1
            Dim oEquipmentPlayer As Equipment = Current.Player.Equipment(_iEquipmentType)
            Dim oEquipList As ArrayList
            If radCharacterReq.Checked Then
                oEquipList = Equipment.FilterRequirement(_oEquipementList, Current.Player)
            Else
                oEquipList = New ArrayList
                oEquipList.AddRange(_oEquipementList)
            End If
            oEquipList = Search.Filter(oEquipList, txtKeywords.Text)
            ' After sorting, the blank entry's position depends on the comparer.
            oEquipList.Sort(New EquipmentComparer)

            Me.lstEquipment.Items.Clear()
            For Each oEquipment As Equipment In oEquipList
                ' iIndex records where the player's equipped item lands. It stays -1 if that item
                ' is filtered out.
                If oEquipmentPlayer.Code = oEquipment.Code Then
                    ' ListBox.Items.Add returns the new row's index. Example: with candidates
                    ' blank, A, B and C, a keyword removing C and the player wearing B sorted to
                    ' row 2, iIndex becomes 2.
                    iIndex = Me.lstEquipment.Items.Add(oEquipment)
                Else
                    Me.lstEquipment.Items.Add(oEquipment)
                End If
                ' Selects the current item's row and sets Modify and Remove from its ReadOnly
                ' flag.
                If oEquipment.Code = _oEquipment.Code Then
                    Me.lstEquipment.SelectedIndex = Me.lstEquipment.Items.Count - 1
                    If Not oEquipment.ReadOnly Then
                        cmdModify.Enabled = True
                        cmdRemove.Enabled = True
                    Else
                        cmdModify.Enabled = False
                        cmdRemove.Enabled = False
                    End If
                End If
            Next
            ' This final assignment overrides the selection made inside the loop, so the equipped
            ' item ends up selected. A filtered-out item leaves nothing selected and stays equipped.
            If iIndex >= 0 Then
                Me.lstEquipment.SelectedIndex = iIndex
            Else
                cmdModify.Enabled = False
                cmdRemove.Enabled = False
            End If
        Catch ex As Exception
            LogError("_PerformSearch", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking opens the editor only for custom items, through the same path as the Modify
    ''' button.
    ''' </summary>
    Private Sub lstEquipment_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEquipment.DoubleClick
        Dim oEquipement As Equipment = DirectCast(Me.lstEquipment.SelectedItem, Equipment)
        If oEquipement IsNot Nothing AndAlso Not oEquipement.ReadOnly Then
            cmdModify_Click(sender, e)
        End If
    End Sub
#End Region

#Region " Style and design "
    ''' <summary>
    ''' Subscribed in Load, so captions update even while the tab is hidden.
    ''' </summary>
    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        _BindTranslatedRessource()
    End Sub
#End Region
End Class
