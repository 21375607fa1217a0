' Provides the map tab: text typed in the search box filters places and skills into an owner-drawn
' list, and picking an entry either centres the map control on a place or makes a skill the
' current one. The control listens to the shared Current object for tab, place, language and skill
' changes. It stays hidden until the map tab loads. Its skill and tab-unloading handlers are
' attached only while the map tab is the one being loaded. A right-click menu built from the
' selected entry raises a skill search, and a pair of buttons toggles name display on the map and
' saves that choice in the config.
Imports PriraFen

Public Class ucTabMap

#Region "Declarations"

    ''' <summary>
    ''' Left pixel position of the 16-pixel icon in each list row; the row text starts at 18, just
    ''' past the icon.
    ''' </summary>
    Private Const X_POS_ICON As Integer = 2

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Load"

  ''' <summary>
  ''' The tab-loading, place and language handlers are attached here for the life of the control;
  ''' the skill and tab-unloading handlers wait until the map tab actually loads.
  ''' </summary>
  Private Sub ucTabMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AddHandler Current.TabLoading, AddressOf _TabLoading
            AddHandler Current.CurrentPlaceChanged, AddressOf _CurrentPlaceChanged
            AddHandler Current.LanguageChanged, AddressOf _CurrentLanguageChanged
            If Not PriraFen.Database.CurrentConfig.DisplayNameOnMap Then
                ' Replays the hide-names click so the buttons and map match the stored setting;
                ' the handler ignores sender and e, so Nothing is enough, and it also saves the
                ' config again.
                cmdDisplayName_Click(Nothing, Nothing)
            End If
            Call _BindResources()
        Catch ex As Exception
            Call LogError("Load", ex)
        End Try
    End Sub

    Private Sub _BindResources()
        Try
            Call SetFormBaseColor(Controls)
            Me.BackColor = [Global].BackColorBox
            ' Stays hidden until _TabLoading sees Tabs.Map as the new tab.
            Me.Visible = False
            _BindTranslatedRessource()
        Catch ex As Exception
            Call LogError("_BindResources", ex)
        End Try
    End Sub

    Private Sub _BindTranslatedRessource()
        Me.lblSearch.Text = Language.GetText("globalSearch") & ":"
        Me.lblResult.Text = Language.GetText("globalResult") & ":"
    End Sub

    Private Sub _RegisterEvents()
        Try
            AddHandler Current.TabUnloading, AddressOf _TabUnloading
            ' Removing before adding keeps exactly one subscription however many times the map tab
            ' is loaded; RemoveHandler on a handler that is not attached does nothing.
            RemoveHandler Current.CurrentSkillChanged, AddressOf _CurrentSkillChanged
            AddHandler Current.CurrentSkillChanged, AddressOf _CurrentSkillChanged
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    Private Sub _UnregisterEvents()
        Try
            RemoveHandler Current.TabUnloading, AddressOf _TabUnloading
        Catch ex As Exception
            LogError("_RegisterEvents", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every tab switch, but only acts when the map tab is the destination: it attaches
    ''' handlers, rebuilds the list from the current search text, then shows the control.
    ''' </summary>
    Private Sub _TabLoading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            If viTabNew = Tabs.Map Then
                Call _RegisterEvents()
                Call _Search()
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    Private Sub _TabUnloading(ByVal viTabOld As Tabs, ByVal viTabNew As Tabs)
        Try
            ' Only leaving the map tab hides the control; switches between other tabs are ignored.
            If viTabOld = Tabs.Map Then
                Call _UnregisterEvents()
                Me.Visible = False
            End If
        Catch ex As Exception
            LogError("_TabLoad", ex)
        End Try
    End Sub

    Private Sub _CurrentSkillChanged(ByVal voSkillOld As Skill, ByVal voSkillNew As Skill)
        Try
            ' The map marks follow the new skill directly, without a list rebuild.
            Call oGpsControl.SetMarks(voSkillNew)
        Catch ex As Exception
            LogError("_CurrentSkillChanged", ex)
        End Try
    End Sub

    Private Sub _CurrentPlaceChanged(ByVal voPlaceOld As Place, ByVal voPlaceNew As Place)
        Try
            ' A place change from anywhere brings the map tab forward before marking.
            If Current.Tab <> Tabs.Map Then
                Current.Tab = Tabs.Map
            End If

            ' Clearing first stops marks of the previous place from staying on the map alongside
            ' the new skill and place marks.
            Call oGpsControl.ClearMarks()

            Call oGpsControl.SetMarks(Current.Skill, Current.Place)

            ' Redraws the list so rows reflect the new state.
            Call lstPlace.Invalidate()
        Catch ex As Exception
            LogError("_CurrentSkillChanged", ex)
        End Try
    End Sub

    Private Sub _CurrentLanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Repaints, then reapplies the translated label texts for the new language.
        Me.Refresh()
        Call _BindTranslatedRessource()
    End Sub

    Private Sub _Search()
        Try
            ' Places are added before skills, so places always sort above skills in the list
            ' whatever the filter returns.
            lstPlace.Items.Clear()

            For Each oPlace As Place In Search.Filter(Database.PlaceSorted, txtSearchMap.Text)
                Call lstPlace.Items.Add(New PlaceNpcSkill(oPlace, Nothing, Nothing))
            Next
            For Each oSkill As Skill In Search.Filter(Database.SkillListing.Values, txtSearchMap.Text)
                Call lstPlace.Items.Add(New PlaceNpcSkill(Nothing, Nothing, oSkill))
            Next


            ' A single match is chosen automatically, e.g. typing a unique place name centres the
            ' map without a click.
            If lstPlace.Items.Count = 1 Then
                lstPlace.SelectedIndex = 0
                Call _SelectItem()
            End If

        Catch ex As Exception
            LogError("Load", ex)
        End Try
    End Sub

    Private Sub txtSearchMap_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSearchMap.TextChanged
        Call _Search()
    End Sub

    Private Sub lstPlace_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstPlace.SelectedIndexChanged
        If lstPlace.SelectedIndex <> -1 Then
            Call _SelectItem()
        End If
    End Sub

    Private Sub lstPlace_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPlace.MouseDown
        ' Selecting on mouse down means right-clicking also picks the row under the pointer before
        ' the context menu opens. Clicking the already-selected row re-centres the map. Clicking
        ' below the last row gives -1 and clears the selection.
        lstPlace.SelectedIndex = lstPlace.IndexFromPoint(New Point(e.X, e.Y))
        If lstPlace.SelectedIndex <> -1 Then
            Call _SelectItem()
        End If
    End Sub

    ''' <summary>
    ''' A place takes precedence over a skill; entries built by _Search carry only one of the two.
    ''' </summary>
    Private Sub _SelectItem()
        Dim oPlaceNpcSkill As PlaceNpcSkill
        Try
            If lstPlace.SelectedIndex <> -1 Then
                oPlaceNpcSkill = lstPlace.Items(lstPlace.SelectedIndex)

                If oPlaceNpcSkill.Place IsNot Nothing Then
                    ' The map name is set before the centre so the position is applied on the
                    ' place's own map.
                    oGpsControl.MapName = oPlaceNpcSkill.Place.MapName
                    oGpsControl.CenteredPosition = oPlaceNpcSkill.Place.Position
                    lstPlace.Invalidate()
                ElseIf oPlaceNpcSkill.Skill IsNot Nothing Then
                    Current.Skill = oPlaceNpcSkill.Skill
                    lstPlace.Invalidate()
                End If

            End If

        Catch ex As Exception
            LogError("lstPlace_SelectedIndexChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each row is painted by hand: a background fill, then a one-pixel white frame on the selected
    ''' row, then a 16-pixel icon and one line of text. For bounds (0, 40, 200, 20) the frame is (1,
    ''' 41, 198, 18), the icon sits at (2, 42) and the text box starts at (18, 42).
    ''' </summary>
    Private Sub lstPlace_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstPlace.DrawItem
        Dim rc As Rectangle
        Dim oPen As Pen
        Dim oPlaceNpcSkill As PlaceNpcSkill
        Dim oRc As RectangleF

        Try
            If e.Index <> -1 Then
                ' Attaches the context menu whenever a row is drawn, so the list has it once any
                ' item exists.
                ctype(sender, System.Windows.Forms.ListBox).ContextMenu = oContextMenu
                oPlaceNpcSkill = lstPlace.Items(e.Index)

                rc = e.Bounds

                Using oBrush As New SolidBrush(TextBoxColor)
                    Call e.Graphics.FillRectangle(oBrush, e.Bounds)
                End Using

                oRc = e.Bounds
                oRc.X += 18

                rc.X += 1
                rc.Y += 1
                rc.Width -= 2
                rc.Height -= 2

                If lstPlace.SelectedIndex = e.Index Then
                    oPen = New Pen(Color.White, 1)
                    Call e.Graphics.DrawRectangle(oPen, rc)
                    oPen.Dispose()
                End If

                If oPlaceNpcSkill.Place IsNot Nothing Then
                    ' Place icons are looked up by the place type's name at size 16 and drawn
                    ' unscaled. Skill icons are looked up by code and scaled to 16 by 16.
                    e.Graphics.DrawImageUnscaled(ImageManager.GetImage(oPlaceNpcSkill.Place.Type.ToString, 16), New Point(X_POS_ICON, CInt(oRc.Y) + 2))

                    oRc.Y += 2
                    e.Graphics.DrawString(String.Format("{0} - {1}", oPlaceNpcSkill.Place.Name, oPlaceNpcSkill.Place.MapName), _
                                          LabelTextFont, _
                                          System.Drawing.Brushes.White, _
                                          oRc)
                ElseIf oPlaceNpcSkill.Skill IsNot Nothing Then
                    e.Graphics.DrawImage(ImageManager.GetImage(oPlaceNpcSkill.Skill.Code), X_POS_ICON, oRc.Y + 2, 16, 16)

                    oRc.Y += 2
                    ' Elite skills are written in yellow, all others in white.
                    If (oPlaceNpcSkill.Skill.Elite) Then
                        e.Graphics.DrawString(oPlaceNpcSkill.Skill.Name, _
                                              LabelTextFont, _
                                              Brushes.Yellow, _
                                              oRc)
                    Else
                        e.Graphics.DrawString(oPlaceNpcSkill.Skill.Name, _
                            LabelTextFont, _
                            Brushes.White, _
                            oRc)
                        End If
                End If
            End If

        Catch ex As Exception
            LogError("lstPlace_SelectedIndexChanged", ex)
        End Try
    End Sub

#End Region

    Private Sub cmdZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomIn.Click
        oGpsControl.ZoomIn()
    End Sub

    Private Sub cmdZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomOut.Click
        ' Zoom level 1 is the lower bound; zooming out stops there.
        If oGpsControl.Zoom <> 1 Then
            oGpsControl.ZoomOut()
        End If
    End Sub

    ''' <summary>
    ''' The menu is rebuilt from the selected item on every popup. With nothing selected,
    ''' oPlaceNpcSkill is Nothing, and the exception is logged after the menu has been cleared.
    ''' </summary>
    Private Sub oContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles oContextMenu.Popup
        Dim oMenuItem As MenuItem
        Try
            Dim oPlaceNpcSkill As PlaceNpcSkill = DirectCast(DirectCast(sender, ContextMenu).SourceControl, ListBox).SelectedItem

            ' Each popup adds one entry per part the selected item holds, and all entries route to
            ' _SkillSearch.
            oContextMenu.MenuItems.Clear()

            If oPlaceNpcSkill.Place IsNot Nothing Then
                oMenuItem = New MenuItem("Search for skills at place: " & oPlaceNpcSkill.Place.Name, AddressOf _SkillSearch)
                oContextMenu.MenuItems.Add(oMenuItem)
            End If

            If oPlaceNpcSkill.Npc IsNot Nothing Then
                oMenuItem = New MenuItem("Search for skills from npc: " & oPlaceNpcSkill.Npc.Name, AddressOf _SkillSearch)
                oContextMenu.MenuItems.Add(oMenuItem)
            End If

            If oPlaceNpcSkill.Skill IsNot Nothing Then
                oMenuItem = New MenuItem("Search for skill: " & oPlaceNpcSkill.Skill.Name, AddressOf _SkillSearch)
                oContextMenu.MenuItems.Add(oMenuItem)
            End If

        Catch ex As Exception
            LogError("oContextMenu_Popup", ex)
        End Try
    End Sub


    Private Sub _SkillSearch(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sMenuText As String

        ' Mid is 1-based and LastIndexOf is 0-based, so adding 3 skips the colon and space. For
        ' "Search for skill: Heal" the colon is at index 16, so text starts at position 19 ("H").
        ' The length 22-16+3=9 runs past the end, and Mid returns just "Heal".
        sMenuText = CType(sender, MenuItem).Text
        ' The skill name is read back from the menu text, so menu captions must keep the form "label: name".
        Call Current.RaiseSearchSkill(Mid(sMenuText, sMenuText.LastIndexOf(":") + 3, sMenuText.Length - sMenuText.LastIndexOf(":") + 3))
    End Sub

    ''' <summary>
    ''' The two buttons swap visibility so only the action not yet in effect is offered. The choice
    ''' is written to the config at once, on every click.
    ''' </summary>
    Private Sub cmdDisplayName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDisplayName.Click
        cmdDisplayName.Visible = False
        cmdRemoveNote.Visible = True
        oGpsControl.DisplayName = False
        Database.CurrentConfig.DisplayNameOnMap = False
        Database.SaveConfig()
    End Sub

    Private Sub cmdRemoveNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveNote.Click
        cmdDisplayName.Visible = True
        cmdRemoveNote.Visible = False
        ' Restores names on the map and stores true, mirroring the hide handler above.
        oGpsControl.DisplayName = True
        Database.CurrentConfig.DisplayNameOnMap = True
        Database.SaveConfig()
    End Sub
End Class
