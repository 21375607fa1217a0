' Shows the details of the current skill: its name, linked attribute, energy or adrenaline cost,
' cast time, recharge, a highlighted description, and a list of places and NPCs where it can be
' found. On load the control styles its children, subscribes to the global current-state events,
' then binds once. Changes of skill, player, attribute, spinner value or language all lead to
' _BindInformation, which reads Current.Skill and the txtAttributeLevel spinner. The spinner is
' both input and output: handlers set it from the player's attribute total, and its ValueChanged
' event rebinds again. Picking a location sets Current.Place, and the context menu builds search
' entries whose captions _SkillSearch parses back.
#Region "using"
Imports PriraFen
#End Region

Public Class ucInformations
  Inherits System.Windows.Forms.UserControl

#Region "Fields"
  ''' <summary>
  ''' Fixed left pixel offset of the place icon in lstPlace_DrawItem; it ignores the item bounds' X.
  ''' </summary>
  Private Const X_POS_ICON As Int32 = 2
  ''' <summary>
  ''' Code of the skill whose locations lstPlace holds now; _BindLocations skips rebuilding while
  ''' the current skill has this code.
  ''' </summary>
  Private sLastSkillCode As String = String.Empty
#End Region

#Region "Constructor"
  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub
#End Region

#Region "Private Methods"
  Private Sub ucInformations_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' Order matters: colours first, then events, then the first bind. _RegisterEvents
      ' dereferences Current.Player, and an exception in any step skips the remaining steps.
      _BindResources()
      _RegisterEvents()
      _BindInformation()
    Catch oEx As Exception
      LogError("ucInformations_Load", oEx)
    End Try
  End Sub

  Private Sub _BindResources()
    Try
      ' Runs before the specific settings below so they override the generic base colours.
      SetFormBaseColor(Me.Controls)
      Me.BackColor = LorbeNor.Global.BackColorBox
      Me.lblDescriptionValue.BackColor = LorbeNor.Global.BackColorBox
      Me.lblDescriptionValue.Font = LorbeNor.Global.LabelTextFont
      Me.lblDescriptionValue.ForeColor = Color.White
      Me.lblNameValue.Font = LorbeNor.Global.LabelTitleBigUnderlineFont
      Me.lblNameValue.BackColor = LorbeNor.Global.BackColorBox

      ' Default icons; _BindInformation swaps imgEnergy between energy and adrenaline per skill.
      Me.imgEnergy.Image = ImageManager.GetImage("Energy")
      Me.imgCast.Image = ImageManager.GetImage("Casttime")
      Me.imgRecharge.Image = ImageManager.GetImage("Recharge")
      Me.imgEnergyHolding.Image = ImageManager.GetImage("EnergyHolding")
    Catch oEx As Exception
      LogError("_BindResources", oEx)
    End Try
  End Sub

  Private Sub _BindInformation()
    Try
      Dim sElite As String = String.Empty

      ' With no skill every child control is hidden, but the location caption below is still set.
      If Current.Skill IsNot Nothing Then
        SetFormControlVisible(Me.Controls, True)

        ' The spinner level feeds the skill's own attribute in the cost and cast calculations and
        ' the attribute-dependent description text.
        Dim iAttrValue As Int32 = Convert.ToInt32(Me.txtAttributeLevel.Value)

        Me.lblNameValue.Text = Current.Skill.Name
        Me.lblAttributeValue.Text = Database.PlayerAttribute(Current.Skill.LinkedAttribute).Name

        ' --- Energy Texts ---
        If Current.Skill.Adrenaline > 0 Then
          ' A positive adrenaline cost takes precedence, so no Expertise adjustment is shown for
          ' such skills.
          Me.imgEnergy.Image = ImageManager.GetImage("Adrenaline")
          Me.lblEnergyValue.Text = Current.Skill.Adrenaline.ToString
        Else
          Me.imgEnergy.Image = ImageManager.GetImage("Energy")
          Dim iEnergyAttributePoints As Int32
          ' When the skill's own attribute is Expertise, the spinner value is used so a chosen level
          ' applies; otherwise the player's base plus item points are used.
          If Current.Skill.LinkedAttribute = PlayerAttributeType.Expertise Then
            iEnergyAttributePoints = iAttrValue
          Else
            iEnergyAttributePoints = Current.Player.Attribute(PlayerAttributeType.Expertise) + Current.Player.ItemsAttribute(PlayerAttributeType.Expertise)
          End If

          ' Only a differing adjusted value is shown with the base in parentheses, e.g. adjusted
          ' 10 and base 15 give "10 (15)"; equal values show just "15". The cast time below
          ' follows the same pattern.
          If Current.Skill.EnergyCost = Current.Skill.EnergyCostAdjusted(iEnergyAttributePoints) Then
            Me.lblEnergyValue.Text = Current.Skill.EnergyCost.ToString
          Else
            Me.lblEnergyValue.Text = Current.Skill.EnergyCostAdjusted(iEnergyAttributePoints).ToString & " (" & Current.Skill.EnergyCost.ToString & ")"
          End If
        End If

        ' --- Cast Texts ---
        Dim iCastAttributePoints As Int32
        ' As with Expertise, the spinner is used only when Fast Casting is the skill's own
        ' attribute.
        If Current.Skill.LinkedAttribute = PlayerAttributeType.FastCasting Then
          iCastAttributePoints = iAttrValue
        Else
          iCastAttributePoints = Current.Player.Attribute(PlayerAttributeType.FastCasting) + Current.Player.ItemsAttribute(PlayerAttributeType.FastCasting)
        End If

        If Current.Skill.CastTime = Current.Skill.CastTimeAdjusted(iCastAttributePoints) Then
          Me.lblCastValue.Text = Current.Skill.CastTime.ToString
        Else
          Me.lblCastValue.Text = Current.Skill.CastTimeAdjusted(iCastAttributePoints).ToString & " (" & Current.Skill.CastTime.ToString & ")"
        End If

        'Energy holding
        If Current.Skill.EnergyArrow = 0 Then
          ' The energy-holding icon appears only for a nonzero EnergyArrow.
          Me.imgEnergyHolding.Visible = False
        Else
          Me.imgEnergyHolding.Visible = True
        End If

        ' Recharge is shown as stored, with no attribute adjustment.
        Me.lblRechargeValue.Text = Current.Skill.RechargeTime.ToString

        If Current.Skill.Elite Then
          sElite = PriraFen.Language.GetText("globalElite") & " "
        End If

        ' --- Highlighting ---
        _HightlightText(sElite & SkillTypeInfo.Desc(Current.Skill.SkillType) & ". " & Current.Skill.DescriptionHtml(iAttrValue))

        ' Locations are rebuilt only when the skill code changes, so spinner or language rebinds
        ' keep the list and its selection.
        _BindLocations(Current.Skill)
      Else
        SetFormControlVisible(Me.Controls, False)
      End If

      ' Set in both branches, so a language change updates this caption even when no skill is
      ' shown.
      Me.lblLocations.Text = PriraFen.Language.GetText("globalLocation") & ":"
    Catch oEx As Exception
      LogError("_BindInformation", oEx)
    End Try
  End Sub

  ''' <summary>
  ''' Strips each hlt span pair from the text, records where its content starts and how long it is,
  ''' then colours those ranges in the rich-text label. E.g. "Deal &lt;span
  ''' class=hlt&gt;20&lt;/span&gt; dmg": start 5, closing tag at 23, length 23 - 5 - 16 = 2, so "20"
  ''' in "Deal 20 dmg" becomes bold light green.
  ''' </summary>
  Private Sub _HightlightText(ByVal vsHtmlValue As String)
    Me.lblDescriptionValue.Text = vsHtmlValue
    Dim iStartPoint As Int32
    Dim alStart As New ArrayList
    Dim alLength As New ArrayList
    ' --- first remove the span-attributes
    While lblDescriptionValue.Text.IndexOf("<span class=hlt>", iStartPoint) <> -1
      ' Searching again from the start finds the next pair, because every earlier pair has already
      ' been removed from the text.
      iStartPoint = lblDescriptionValue.Text.IndexOf("<span class=hlt>")
      Dim iMarkEnd As Int32 = lblDescriptionValue.Text.IndexOf("</span>")
      ' The closing tag is removed before the opening tag because it lies after it, so iStartPoint
      ' stays valid.
      lblDescriptionValue.Text = lblDescriptionValue.Text.Remove(iMarkEnd, "</span>".Length)
      lblDescriptionValue.Text = lblDescriptionValue.Text.Remove(iStartPoint, "<span class=hlt>".Length)
      alStart.Add(iStartPoint)
      ' Measured before removal: closing-tag index minus start minus the 16-character opening tag
      ' gives the content length.
      alLength.Add(iMarkEnd - iStartPoint - "<span class=hlt>".Length)
    End While

    ' --- then create the highlighting
    For iHighlight As Int32 = 0 To alStart.Count - 1
      ' The recorded starts are positions in the stripped text, because each is taken after all
      ' earlier tags are gone.
      Me.lblDescriptionValue.SelectionStart = CInt(alStart.Item(iHighlight))
      Me.lblDescriptionValue.SelectionLength = CInt(alLength.Item(iHighlight))
      Me.lblDescriptionValue.SelectionColor = Color.LightGreen
      Me.lblDescriptionValue.SelectionFont = LorbeNor.Global.LabelTextFontBold
    Next
  End Sub

  ''' <summary>
  ''' Each PlaceNpc becomes a PlaceNpcSkill with no skill, so the context menu offers only place and
  ''' NPC searches for these items.
  ''' </summary>
  Private Sub _BindLocations(ByVal voSkill As PriraFen.Skill)
    If voSkill.Code <> sLastSkillCode Then
      Try
        ' ResumeLayout sits in Finally so layout resumes even on error; sLastSkillCode is updated
        ' only after a full fill, so a failed fill is retried on the next bind.
        Me.lstPlace.SuspendLayout()
        Me.lstPlace.Items.Clear()

        For Each oPlaceNpc As PriraFen.PlaceNpc In voSkill.PlaceNpc
          Dim oPlaceNpcSkill As New PlaceNpcSkill(oPlaceNpc.Place, oPlaceNpc.Npc, Nothing)
          Me.lstPlace.Items.Add(oPlaceNpcSkill)
        Next
        sLastSkillCode = voSkill.Code
      Catch oEx As Exception
        LogError("_BindLocations", oEx)
      Finally
        Me.lstPlace.ResumeLayout()
      End Try
    End If
  End Sub

  Private Sub _RegisterEvents()
    Try
      ' The AttributeChanged handler goes onto the player current at load; _CurrentPlayerChanged
      ' moves it when the player changes.
      AddHandler Current.CurrentSkillChanged, AddressOf _CurrentSkillChanged
      AddHandler Current.CurrentPlayerChanged, AddressOf _CurrentPlayerChanged
      AddHandler Current.Player.AttributeChanged, AddressOf _AttributeChanged
      AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
    Catch oEx As Exception
      LogError("_RegisterEvents", oEx)
    End Try
  End Sub

  Private Sub _CurrentSkillChanged(ByVal voSkillOld As PriraFen.Skill, ByVal voSkillNew As PriraFen.Skill)
    Try
      ' A selection with the same code, or no new skill, causes no rebind, so the panel keeps what
      ' it showed.
      If voSkillOld IsNot Nothing AndAlso voSkillNew IsNot Nothing AndAlso _
          voSkillOld.Code = voSkillNew.Code Then Exit Sub
      If voSkillNew Is Nothing Then Exit Sub

      ' Setting the spinner raises ValueChanged only when the value differs, so the direct bind
      ' covers an unchanged level; a value outside the spinner's range throws and is logged.
      Me.txtAttributeLevel.Value = CType(Current.Player.AttributeTotal(voSkillNew.LinkedAttribute), Decimal)
      _BindInformation()
    Catch oEx As Exception
      LogError("_CurrentSkillChanged", oEx)
    End Try
  End Sub

  ''' <summary>
  ''' The handler moves from the old player to the new one, and the direct call syncs the level
  ''' with that player.
  ''' </summary>
  Private Sub _CurrentPlayerChanged(ByVal voPlayerOld As PriraFen.Player, ByVal voPlayerNew As PriraFen.Player)
    Try
      ' --- Fire the AttributeChanged-event to bind the 'AttributeTotal'-value of the current skill
      If voPlayerOld IsNot Nothing Then RemoveHandler voPlayerOld.AttributeChanged, AddressOf _AttributeChanged
      AddHandler Current.Player.AttributeChanged, AddressOf _AttributeChanged
      ' The arguments are ignored by _AttributeChanged, so Nothing is passed.
      _AttributeChanged(Nothing, Nothing)
    Catch oEx As Exception
      LogError("_CurrentSkillChanged", oEx)
    End Try
  End Sub

  ''' <summary>
  ''' Changing the spinner value raises ValueChanged, which rebinds the panel. A change of Expertise
  ''' or Fast Casting leaves the spinner of another attribute as it is, so the panel is rebound here
  ''' too.
  ''' </summary>
  Private Sub _AttributeChanged(ByVal source As Object, ByVal e As EventArgs)
    Try
      If Current.Skill IsNot Nothing Then
        Me.txtAttributeLevel.Value = CType(Current.Player.AttributeTotal(Current.Skill.LinkedAttribute), Decimal)
        _BindInformation()
      End If
    Catch oEx As Exception
      LogError("_CurrentSkillChanged", oEx)
    End Try
  End Sub

  ''' <summary>
  ''' Typing or spinning a level rebinds at once, so costs and description follow the chosen level.
  ''' </summary>
  Private Sub txtAttributeLevel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAttributeLevel.ValueChanged
    _BindInformation()
  End Sub

  Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    _BindInformation()
    ' Forces a repaint of the owner-drawn list as well as the labels.
    Me.Refresh()
  End Sub

  Private Sub lstPlace_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPlace.SelectedIndexChanged
    If Me.lstPlace.SelectedIndex <> -1 Then
      ' Invalidate repaints the list so the white selection frame moves to the new item.
      Current.Place = CType(Me.lstPlace.SelectedItem, PlaceNpcSkill).Place
      Me.lstPlace.Invalidate()
    End If
  End Sub

  Private Sub lstPlace_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPlace.MouseDown
    Try
      ' Any mouse button selects the item under the cursor, so a right-click selects it before the
      ' context menu reads SelectedItem; a click off the items gives -1 and clears the selection.
      Me.lstPlace.SelectedIndex = Me.lstPlace.IndexFromPoint(New Point(e.X, e.Y))
      If Me.lstPlace.SelectedIndex <> -1 Then
        Current.Place = CType(Me.lstPlace.Items(Me.lstPlace.SelectedIndex), PlaceNpcSkill).Place
        Me.lstPlace.Invalidate()
      End If
    Catch oEx As Exception
      LogError("lstPlace_SelectedIndexChanged", oEx)
    End Try
  End Sub

  ''' <summary>
  ''' Owner-draws each location as two lines, place name with NPC type and then NPC name with class,
  ''' beside a small icon for the place type.
  ''' </summary>
  Private Sub lstPlace_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstPlace.DrawItem
    Try
      If e.Index <> -1 Then
        ' The context menu is attached to the list during drawing, so it becomes available once
        ' any item is painted.
        CType(sender, Control).ContextMenu = Me.oContextMenu
        Dim oPlaceNpc As PlaceNpcSkill = CType(Me.lstPlace.Items(e.Index), PlaceNpcSkill)
        Dim oPen As Pen = Pens.White
        Dim oRect As Rectangle = e.Bounds

        Using oBrush As New SolidBrush(LorbeNor.Global.TextBoxColor)
          e.Graphics.FillRectangle(oBrush, e.Bounds)
        End Using
        ' The text rectangle is shifted 18 pixels right to clear the icon, while oRect is inset by
        ' 1 pixel for the selection frame.
        Dim oRectNotScaled As RectangleF = e.Bounds
        oRectNotScaled.X += 18

        oRect.X += 1
        oRect.Y += 1
        oRect.Width = oRect.Width - 2
        oRect.Height = oRect.Height - 2

        ' Only the selected item gets a 1-pixel white frame.
        If Me.lstPlace.SelectedIndex = e.Index Then
          oPen = New Pen(Color.White, 1)
          e.Graphics.DrawRectangle(oPen, oRect)
          oPen.Dispose()
        End If

        Dim sNpcText As String = oPlaceNpc.Npc.Name

        If oPlaceNpc.Npc.ClassDesc <> String.Empty Then
          sNpcText += " (" & oPlaceNpc.Npc.ClassDesc & ")"
        End If

        ' The icon is looked up by the place type's name in the small size.
        e.Graphics.DrawImageUnscaled(PriraFen.ImageManager.GetImage(oPlaceNpc.Place.Type.ToString, PriraFen.ImageSize.ImageSmall), New Point(X_POS_ICON, CInt(oRectNotScaled.Y) + 2))

        oRectNotScaled.Y += 2

        e.Graphics.DrawString(oPlaceNpc.Place.Name & " [" & oPlaceNpc.Npc.TypeDesc & "]" & vbNewLine & sNpcText, Me.Font, System.Drawing.Brushes.White, oRectNotScaled)

      End If
    Catch oEx As Exception
      LogError("lstPlace_SelectedIndexChanged", oEx)
    End Try
  End Sub

  Private Sub oContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles oContextMenu.Popup
    Try
      Dim oMenuItem As MenuItem
      ' The menu is rebuilt each time it opens from the list's selected item, with one entry for
      ' each non-null place, NPC or skill.
      Dim oPlace As PlaceNpcSkill = CType(CType(CType(sender, ContextMenu).SourceControl, ListBox).SelectedItem, PlaceNpcSkill)
      Me.oContextMenu.MenuItems.Clear()

      If oPlace.Place IsNot Nothing Then
        oMenuItem = New MenuItem("Search for skills at place: " & oPlace.Place.Name, AddressOf _SkillSearch)
        Me.oContextMenu.MenuItems.Add(oMenuItem)
      End If

      If oPlace.Npc IsNot Nothing Then
        oMenuItem = New MenuItem("Search for skills from npc: " & oPlace.Npc.Name, AddressOf _SkillSearch)
        Me.oContextMenu.MenuItems.Add(oMenuItem)
      End If

      If oPlace.Skill IsNot Nothing Then
        oMenuItem = New MenuItem("Search for skill: " & oPlace.Skill.Name, AddressOf _SkillSearch)
        Me.oContextMenu.MenuItems.Add(oMenuItem)
      End If

    Catch oEx As Exception
      LogError("oContextMenu_Popup", oEx)
    End Try
  End Sub

  ''' <summary>
  ''' Captions in oContextMenu_Popup must keep ": " before the name.
  ''' </summary>
  Private Sub _SkillSearch(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim sSearchString As String = CType(sender, MenuItem).Text
    ' Mid is 1-based: for "Search for skill: Heal" the last colon is at index 16, so the start 19
    ' is the "H" after ": ". The oversized length simply runs to the end of the caption.
    Current.RaiseSearchSkill(Mid(sSearchString, sSearchString.LastIndexOf(":") + 3, sSearchString.Length - sSearchString.LastIndexOf(":") + 3))
  End Sub

#End Region

End Class
