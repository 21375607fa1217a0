' A custom-drawn grid that lists skills from an ArrayList as rows, each with an icon and columns
' of stats, sorted by a column the user picks. Setting DataSource resets the scroll position,
' sorts the list in place through Sort and then recomputes the scroll range. OnPaint draws the
' header and the rows from the scroll bar value downward into a reusable offscreen bitmap, then
' copies it to the screen. Mouse movement sets CursorPosition over the header or selects the row
' under the pointer, and a later click either re-sorts by the hovered column or raises the skill
' click events. Selection is held in SelectedSkill and compared by Name; scrolling also copies it
' into Current.Skill.
Imports PriraFen
Imports System.Drawing.Imaging

Public Class SkillDatagrid

  ''' <summary>
  ''' InitializeComponent has to run first because _AdustScrollBar uses _oScrollBar. With no
  ''' DataSource yet, the scroll bar is left unchanged here.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    Me.InitializeComponent()
    Me._AdustScrollBar()
  End Sub

#Region "Events"

  ''' <summary>
  ''' The events taking CancelEventArgs let a handler veto a step: OnPainting skips the whole paint,
  ''' OnSkillSelecting keeps the old selection, OnSorting keeps the order and OnSkillClicking
  ''' suppresses OnSkillClicked.
  ''' </summary>
  Public Event OnPainting(ByVal source As Object, ByVal e As System.ComponentModel.CancelEventArgs)
  Public Event OnSkillMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
  Public Event OnSkillMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
  Public Event OnSkillClicked(ByVal source As Object, ByVal e As System.EventArgs)
  Public Event OnSkillClicking(ByVal source As Object, ByVal e As System.ComponentModel.CancelEventArgs)
  Public Event OnSkillSelected(ByVal source As Object, ByVal e As System.EventArgs)
  Public Event OnPainted(ByVal source As Object, ByVal e As System.EventArgs)
  Public Event OnSkillSelecting(ByVal source As Object, ByVal e As System.ComponentModel.CancelEventArgs)
  Public Event OnSorting(ByVal source As Object, ByVal e As System.ComponentModel.CancelEventArgs)
  Public Event OnSorted(ByVal source As Object, ByVal e As System.EventArgs)

#End Region

#Region "Constants"

  ''' <summary>
  ''' Rows begin at this y offset, and OnMouseMove treats any pointer Y below it as the header.
  ''' </summary>
  Private Const positionHeaderHeight As Integer = 15

  ''' <summary>
  ''' This and the offsets below are x positions measured from the end of the icon column
  ''' (PixelPerSkill).
  ''' </summary>
  Private Const positionName As Integer = 5
  Private Const positionAttribute As Integer = 100
  Private Const positionEnergyCost As Integer = 200
  Private Const positionCastTime As Integer = 260
  Private Const positionRechargeTime As Integer = 300
  Private Const positionDamage As Integer = 380
  Private Const positionDuration As Integer = 450
  Private Const positionSkillType As Integer = 520
  Private Const positionCampaign As Integer = 640
  ''' <summary>
  ''' Used only as the width threshold for showing the campaign column; with the default 60 px icon
  ''' column the control must be wider than 800 px.
  ''' </summary>
  Private Const positionEnd As Integer = 740

#End Region

#Region "Properties"

  ''' <summary>
  ''' Sort reorders this list in place, so the caller's ArrayList changes order too. Every item is
  ''' cast to Skill when painting, scrolling and hovering.
  ''' </summary>
  Private _oDataSource As ArrayList
  ''' <summary>
  ''' Serves as both the row height and the width of the square icon column; every column x position
  ''' is offset by it.
  ''' </summary>
  Private iPixelPerSkill As Integer = 60
  Private fontSkillInfo As Font = [Global].LabelTitleFont
  Private fontSkillDescription As Font = [Global].LabelTextFont
  Private fontSkillInfoBold As Font = [Global].LabelTitleBigFont

  ''' <summary>
  ''' Holds the header column under the pointer, or None while the pointer is over the rows. OnClick
  ''' uses it to choose between sorting and raising a skill click.
  ''' </summary>
  Private iCursorPosition As ColumnSelected = ColumnSelected.None

  Private iSortedColumn As ColumnSelected = ColumnSelected.Name
  Private bSortingAscending As Boolean = True

  Private _oSelectedSkill As Skill

  Private _oPreviousCursor As Cursor

  Private oBackGroundColor As Color = [Global].BackColorBox
  Private oHighlightColor As Color = [Global].TextBoxColor
  ''' <summary>
  ''' Painting uses these brushes rather than the colors, so the color setters rebuild them.
  ''' </summary>
  Private oBackGroundBrush As Brush = New SolidBrush(oBackGroundColor)
  Private oHighlightBrush As Brush = New SolidBrush(oHighlightColor)
  Private _bAdjustEnergyCostAndCastTime As Boolean

  ' properties 
  Public Property BackGroundColor() As Color
    Get
      Return oBackGroundColor
    End Get
    Set(ByVal Value As Color)
      oBackGroundColor = Value
      ' Without the new brush the color change would not show on the next paint.
      oBackGroundBrush = New SolidBrush(oBackGroundColor)
    End Set
  End Property
  Public Property HighlightColor() As Color
    Get
      Return oHighlightColor
    End Get
    Set(ByVal Value As Color)
      oHighlightColor = Value
      oHighlightBrush = New SolidBrush(oHighlightColor)
    End Set
  End Property
  ''' <summary>
  ''' The assigned value is discarded. The getter returns the current account only in account mode,
  ''' otherwise Nothing.
  ''' </summary>
  Public Property Account() As Account
    Get
      If Current.Mode = AppMode.Account Then
        Return Current.Account(False)
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As Account)
    End Set
  End Property
  ''' <summary>
  ''' Setting this neither repaints nor raises the selection events; OnMouseMove and the scroll
  ''' handler do those themselves.
  ''' </summary>
  Public Property SelectedSkill() As Skill
    Get
      Return _oSelectedSkill
    End Get
    Set(ByVal Value As Skill)
      _oSelectedSkill = Value
    End Set
  End Property
  ''' <summary>
  ''' When true, the energy and cast time columns show the values adjusted for Current.Player.
  ''' Setting it does not repaint.
  ''' </summary>
  Public Property AdjustEnergyCostAndCastTime() As Boolean
    Get
      Return _bAdjustEnergyCostAndCastTime
    End Get
    Set(ByVal Value As Boolean)
      _bAdjustEnergyCostAndCastTime = Value
    End Set
  End Property
  Public Property DataSource() As ArrayList
    Get
      Return _oDataSource
    End Get
    Set(ByVal Value As ArrayList)
      ' Nothing is ignored, so the previous list stays in place.
      If Not IsNothing(Value) Then
        _oDataSource = Value
        ' The view is reset to the first row before Sort repaints, so an index from a longer old
        ' list is not used against the new one.
        Me._oScrollBar.Value = 0
        Sort()
        Me._AdustScrollBar()
      End If
    End Set
  End Property
  Public Property CursorPosition() As ColumnSelected
    Get
      Return iCursorPosition
    End Get
    Set(ByVal Value As ColumnSelected)
      iCursorPosition = Value
    End Set
  End Property
  ''' <summary>
  ''' Setting a column re-sorts immediately. None matches no Case in Sort, so only a repaint
  ''' happens.
  ''' </summary>
  Public Property SortedColumn() As ColumnSelected
    Get
      Return iSortedColumn
    End Get
    Set(ByVal Value As ColumnSelected)
      iSortedColumn = Value
      Sort()
    End Set
  End Property
  ''' <summary>
  ''' Flipping the direction re-sorts with the inverse comparer of the current column.
  ''' </summary>
  Public Property SortingAscending() As Boolean
    Get
      Return bSortingAscending
    End Get
    Set(ByVal Value As Boolean)
      bSortingAscending = Value
      Sort()
    End Set
  End Property
  ''' <summary>
  ''' Changing the row height repaints but leaves the scroll range as it is until the next resize or
  ''' DataSource assignment.
  ''' </summary>
  <System.ComponentModel.DefaultValue(60)> _
  Public Property PixelPerSkill() As Integer
    Get
      Return iPixelPerSkill
    End Get
    Set(ByVal Value As Integer)
      iPixelPerSkill = Value
      Me.Refresh()
    End Set
  End Property

#End Region

#Region "Adjust image transparency"
  Private imageAttr As ImageAttributes
  Private fTransparencyLevel As Single

  ''' <summary>
  ''' Builds a new ImageAttributes on each call and keeps it in imageAttr. At TransparencyLevel
  ''' 0.25, a fully opaque pixel (alpha 255) is drawn with alpha about 64.
  ''' </summary>
  Private Function _TransparencyAttribute() As ImageAttributes
    ' Identity matrix except the alpha scale, so image alpha is multiplied by TransparencyLevel.
    Dim ptsArray As Single()() = New Single()() { _
        New Single() {1, 0, 0, 0, 0}, _
        New Single() {0, 1, 0, 0, 0}, _
        New Single() {0, 0, 1, 0, 0}, _
        New Single() {0, 0, 0, Me.TransparencyLevel, 0}, _
        New Single() {0, 0, 0, 0, 1}}
    Dim clrMatrix As New ColorMatrix(ptsArray)
    Me.imageAttr = New ImageAttributes
    Me.imageAttr.SetColorMatrix(clrMatrix, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)
    Return Me.imageAttr
  End Function
  Public Property TransparencyLevel() As Single
    Get
      Return fTransparencyLevel
    End Get
    Set(ByVal Value As Single)
      Me.fTransparencyLevel = Value
    End Set
  End Property
  ''' <summary>
  ''' Runs a fade on the calling thread and blocks it for about half a second, repainting
  ''' synchronously each pass. At 0.2 s elapsed the level is 0.3. Once it ends at 0, the background
  ''' image is gone and the highlight of the selected row returns.
  ''' </summary>
  Private Sub _StartDropTransparency()
    Dim timStart As DateTime = DateTime.Now

    Me.TransparencyLevel = 0.5
    Me.Refresh()

    While DateTime.Now.Subtract(timStart).TotalSeconds < 0.5
      Threading.Thread.Sleep(10)
      ' Level falls linearly with elapsed time.
      Me.TransparencyLevel = 0.5 - DateTime.Now.Subtract(timStart).TotalSeconds
      Me.Refresh()
    End While
    Me.TransparencyLevel = 0
    Me.Refresh()
  End Sub
#End Region

#Region "Scrollbar code"

  ' events
  Private Sub _oScollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles _oScrollBar.Scroll
    ' Makes the top visible row the selection and publishes it to Current.Skill. OnSkillSelecting
    ' and OnSkillSelected are not raised here.
    If Not IsNothing(Me.DataSource) AndAlso Me.DataSource.Count > 0 Then
      ' Keeps the Item index inside the list even when the scroll bar allows a larger value.
      If _oScrollBar.Value >= Me.DataSource.Count Then _oScrollBar.Value = Me.DataSource.Count - 1
      Me.SelectedSkill = CType(Me.DataSource.Item(_oScrollBar.Value), Skill)
      Me.Refresh()
      Current.Skill = Me.SelectedSkill
    End If
  End Sub

  ''' <summary>
  ''' Which columns appear depends on Width, and the scroll range depends on Height, so both are
  ''' recomputed here.
  ''' </summary>
  Private Sub SkillDatagrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me._AdustScrollBar()
    Me.Refresh()
  End Sub

#Region "Override Method"
  ''' <summary>
  ''' Base is not called. While there is data, OnPaint covers the surface itself, and skipping the
  ''' background erase avoids flicker.
  ''' </summary>
  Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    If IsNothing(Me.DataSource) Then
      pevent.Graphics.FillRectangle(oBackGroundBrush, pevent.ClipRectangle)
      pevent.Graphics.DrawString("Loading skill database...", fontSkillInfoBold, Brushes.WhiteSmoke, 50, 50)
    End If
  End Sub

#Region "Offscreen bitmap to prevent flitter"
  ''' <summary>
  ''' Reused across paints and replaced only when the control grows beyond it. After a shrink the
  ''' larger bitmap is kept and only its top-left part is copied.
  ''' </summary>
  Private offScreenBmp As Bitmap
#End Region

  ''' <summary>
  ''' A handler of OnPainting can cancel the draw. OnPainted fires only after the bitmap reaches the
  ''' screen. An ArgumentOutOfRangeException during drawing ends the paint without OnPainted.
  ''' </summary>
  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

    Dim cancelArgs As New System.ComponentModel.CancelEventArgs
    RaiseEvent OnPainting(Me, cancelArgs)
    Try
      If Not IsNothing(Me.DataSource) AndAlso cancelArgs.Cancel = False Then
        ' For example, a 400x300 bitmap is replaced when the control becomes 500x300, but kept
        ' when it becomes 350x250.
        If IsNothing(offScreenBmp) OrElse offScreenBmp.Width < Me.Width OrElse offScreenBmp.Height < Me.Height Then
          offScreenBmp = New Bitmap(Me.Width, Me.Height)
        End If
        Using g As Graphics = Graphics.FromImage(offScreenBmp)
        ' Only the invalidated region is cleared. Everything drawn below is redrawn in full over
        ' it.
        g.FillRectangle(oBackGroundBrush, e.ClipRectangle)

#Region "Draw selected skill image as background"
        ' The selected skill's image is stretched over the area right of the icon column, and only
        ' while a fade is running.
        If Not IsNothing(SelectedSkill) AndAlso TransparencyLevel > 0 Then
          Dim img As Image = ImageManager.GetImage(SelectedSkill.Code, Account)
          g.DrawImage( _
           img, _
           New Rectangle(PixelPerSkill, 0, Me.Width - PixelPerSkill, Me.Height), _
           0, 0, img.Width, img.Height, GraphicsUnit.Pixel, _
           Me._TransparencyAttribute())
        End If

#End Region

        ' Shows the total number of skills in the list in the top-left corner, above the icon
        ' column.
        g.DrawString(Me.DataSource.Count.ToString, Me.fontSkillInfo, Brushes.Gray, 0, 0)

#Region "Draw header"
        ' The hovered column's header is drawn as bold text. Otherwise energy, cast, recharge,
        ' damage and duration show a 16 px icon, and the rest show plain text.
        If Me.CursorPosition = ColumnSelected.Name Then
          g.DrawString(Language.GetText("globalName"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionName, 0)
        Else
          g.DrawString(Language.GetText("globalName"), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionName, 0)
        End If
        If Me.CursorPosition = ColumnSelected.Attribute Then
          g.DrawString(Language.GetText("globalAttribute"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionAttribute, 0)
        Else
          g.DrawString(Language.GetText("globalAttribute"), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionAttribute, 0)
        End If
        If Me.CursorPosition = ColumnSelected.EnergyCost Then
          g.DrawString(Language.GetText("globalEnergy"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionEnergyCost, 0)
        Else
          g.DrawImage(ImageManager.GetImage("Energy", 16), PixelPerSkill + positionEnergyCost, 0)
        End If
        If Me.CursorPosition = ColumnSelected.CastTime Then
          g.DrawString(Language.GetText("globalCast"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionCastTime, 0)
        Else
          g.DrawImage(ImageManager.GetImage("Casttime", 16), PixelPerSkill + positionCastTime, 0)
        End If
        If Me.CursorPosition = ColumnSelected.RechargeTime Then
          g.DrawString(Language.GetText("globalRecharge"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionRechargeTime, 0)
        Else
          g.DrawImage(ImageManager.GetImage("recharge", 16), PixelPerSkill + positionRechargeTime, 0)
        End If
        ' A header is drawn only if the control is wider than where the next column starts.
        ' The row values below use the same thresholds.
        If Me.Width > PixelPerSkill + positionDuration Then
          ' With the default 60 px icon column, the damage header appears once Width exceeds 510.
          If Me.CursorPosition = ColumnSelected.Damage Then
            g.DrawString(Language.GetText("globalDamage"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionDamage, 0)
          Else
            g.DrawImage(ImageManager.GetImage("damage", 16), PixelPerSkill + positionDamage, 0)
          End If
        End If
        If Me.Width > PixelPerSkill + positionSkillType Then
          If Me.CursorPosition = ColumnSelected.Duration Then
            g.DrawString(Language.GetText("globalDuration"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionDuration, 0)
          Else
            g.DrawImage(ImageManager.GetImage("Duration", 16), PixelPerSkill + positionDuration, 0)
          End If
        End If
        If Me.Width > PixelPerSkill + positionCampaign Then
          If Me.CursorPosition = ColumnSelected.SkillType Then
            g.DrawString(Language.GetText("globalSkillType"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionSkillType, 0)
          Else
            g.DrawString(Language.GetText("globalSkillType"), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionSkillType, 0)
          End If
        End If
        If Me.Width > PixelPerSkill + positionEnd Then
          If Me.CursorPosition = ColumnSelected.Campaign Then
            g.DrawString(Language.GetText("globalCampaign"), Me.fontSkillInfoBold, Brushes.White, PixelPerSkill + positionCampaign, 0)
          Else
            g.DrawString(Language.GetText("globalCampaign"), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionCampaign, 0)
          End If
        End If
        'underline it
        g.DrawLine(Pens.White, 0, positionHeaderHeight, Me.Width, positionHeaderHeight)
#End Region

#Region "Draw content"
        Dim j As Integer = 0

        ' Drawing starts at the scroll bar value, so that skill is always the top row. j counts
        ' the rows drawn so far and sets each row's y.
        For i As Integer = _oScrollBar.Value To Me.DataSource.Count - 1
          ' Row top sits below the 15 px header.
          Dim position As Integer = j * Me.PixelPerSkill + positionHeaderHeight
          Dim oSkill As Skill = CType(Me.DataSource.Item(i), Skill)
          ' The highlight is suppressed during a fade, where the background image marks the
          ' selection. The match is by Name, so every row with the same name is highlighted.
          If Not IsNothing(Me.SelectedSkill) AndAlso Me.TransparencyLevel = 0 AndAlso oSkill.Name = Me.SelectedSkill.Name Then
            g.FillRectangle(Me.oHighlightBrush, 0, position, Me.Width, Me.PixelPerSkill)
          End If
          'draw image
          g.DrawImage(ImageManager.GetImage(oSkill.Code, Account), 0, position, Me.PixelPerSkill, Me.PixelPerSkill)
          'draw horizonal line
          g.DrawLine(Pens.White, 0, position, Me.Width, position)
          'draw name
          If oSkill.Elite Then
            g.DrawString(oSkill.Name, Me.fontSkillInfo, Brushes.Yellow, PixelPerSkill + positionName, position)
          Else
            g.DrawString(oSkill.Name, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionName, position)
          End If

          ' Layout depends on row height. At 60 px or more, an attribute line is drawn at +15 and
          ' a clipped 27 px description box at +30. From 30 to 59 px, the attribute sits at +20
          ' and the stat values move down 10 px. Below 30 px there is a single line.
          If Me.PixelPerSkill >= 60 Then
            g.DrawString(Database.PlayerAttribute(oSkill.LinkedAttribute).Name, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionName, position + positionHeaderHeight)
            g.DrawString(oSkill.DescriptionWithValue(Current.Player), Me.fontSkillDescription, Brushes.LightGray, New RectangleF(PixelPerSkill + positionName, position + 30, Me.Width - PixelPerSkill - 30, 27), StringFormat.GenericDefault)
          ElseIf Me.PixelPerSkill >= 30 Then
            g.DrawString(Database.PlayerAttribute(oSkill.LinkedAttribute).Name, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionName, position + 20)
            ' The shift applies only to the stat values of this row; the next row's position is
            ' recomputed from j.
            position += 10
          End If
          If Me.AdjustEnergyCostAndCastTime Then
            g.DrawString(oSkill.EnergyCostAdjusted(Current.Player).ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionEnergyCost, position)
          Else
            g.DrawString(oSkill.EnergyCost.ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionEnergyCost, position)
          End If
          ' The energy-holding icon sits 23 px right of the energy value, leaving room for a short
          ' number.
          If oSkill.EnergyArrow > 0 Then
            g.DrawImage(ImageManager.GetImage("energyHolding", 16), PixelPerSkill + positionEnergyCost + 23, position + 2)
          End If
          If Me.AdjustEnergyCostAndCastTime Then
            g.DrawString(oSkill.CastTimeAdjusted(Current.Player).ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionCastTime, position)
          Else
            g.DrawString(oSkill.CastTime.ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionCastTime, position)
          End If
          ' Skills with an adrenaline cost show it, with its icon, in place of the recharge time.
          If oSkill.Adrenaline > 0 Then
            g.DrawString(oSkill.Adrenaline.ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionRechargeTime, position)
            g.DrawImage(ImageManager.GetImage("adrenaline", 16), PixelPerSkill + positionRechargeTime + 23, position + 2)
          Else
            g.DrawString(oSkill.RechargeTime.ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionRechargeTime, position)
          End If
          ' Uses the same width thresholds as the header, so values appear only under visible
          ' headers.
          If Me.Width > PixelPerSkill + positionDuration Then g.DrawString(oSkill.Damage(Current.Player).ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionDamage, position)
          If Me.Width > PixelPerSkill + positionSkillType Then
            g.DrawString(oSkill.Duration(Current.Player).ToString, Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionDuration, position)
          End If
          If Me.Width > PixelPerSkill + positionCampaign Then
            g.DrawString(SkillTypeInfo.Desc(oSkill.SkillType), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionSkillType, position)
            ' A wide control gives campaign its own column. Otherwise, if rows are at least 30 px
            ' tall, it goes under the skill type at +17.
            If Me.Width > PixelPerSkill + positionEnd Then
              g.DrawString(CampaignDescription.Name(oSkill.Campaign), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionCampaign, position)
            ElseIf Me.PixelPerSkill >= 30 Then
              g.DrawString(CampaignDescription.Name(oSkill.Campaign), Me.fontSkillInfo, Brushes.White, PixelPerSkill + positionSkillType, position + 17)
            End If
          End If
          j += 1
          ' Stops once a row starts below the bottom edge, so one partial row is still drawn.
          If (i - _oScrollBar.Value) * Me.PixelPerSkill > Me.Height Then Exit For
        Next
#End Region
        End Using
        'draw image in screen
        e.Graphics.DrawImage(offScreenBmp, 0, 0)
        ' Raised only after the finished frame has been copied to the screen.
        RaiseEvent OnPainted(Me, New EventArgs)
      End If
    Catch ex As System.ArgumentOutOfRangeException

    End Try
  End Sub

  ''' <summary>
  ''' Shows the scroll bar only when the rows are taller than the control. Height / PixelPerSkill is
  ''' a Double rounded to the nearest integer, so 650 / 60 = 10.83 gives 11. With 100 skills, 600 px
  ''' and LargeChange 10, Maximum is 100 - 10 + 11 = 101, and the highest reachable top row is 92.
  ''' </summary>
  Private Sub _AdustScrollBar()
    If Not IsNothing(Me.DataSource) Then
      If Me.DataSource.Count * Me.PixelPerSkill > Me.Size.Height Then
        Me._oScrollBar.Visible = True
        ' Highest top-row index the user can scroll to. A scroll bar only reaches
        ' Maximum - LargeChange + 1.
        Me._oScrollBar.Maximum = Me.DataSource.Count - CType((Me.Size.Height / Me.PixelPerSkill), System.Int32) + (Me._oScrollBar.LargeChange + 1)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Only reacts while an application form is active. Hovering a row selects it without a click,
  ''' and that selection is what OnClick and OnMouseDown act on.
  ''' </summary>
  Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
    If Not IsNothing(Me.DataSource) AndAlso Not IsNothing(Form.ActiveForm) Then
      Dim iNewCursorPosition As ColumnSelected = ColumnSelected.None
      If e.Y < positionHeaderHeight Then
        ' A pointer over the header but left of the name column leaves the position as None.
        If e.X >= Me.PixelPerSkill + positionName Then
          If e.X < Me.PixelPerSkill + positionAttribute Then
            iNewCursorPosition = ColumnSelected.Name
          ElseIf e.X < Me.PixelPerSkill + positionEnergyCost Then
            iNewCursorPosition = ColumnSelected.Attribute
          ElseIf e.X < Me.PixelPerSkill + positionCastTime Then
            iNewCursorPosition = ColumnSelected.EnergyCost
          ElseIf e.X < Me.PixelPerSkill + positionRechargeTime Then
            iNewCursorPosition = ColumnSelected.CastTime
          ElseIf e.X < Me.PixelPerSkill + positionDamage Then
            iNewCursorPosition = ColumnSelected.RechargeTime
          ElseIf e.X < Me.PixelPerSkill + positionDuration Then
            iNewCursorPosition = ColumnSelected.Damage
          ElseIf e.X < Me.PixelPerSkill + positionSkillType Then
            iNewCursorPosition = ColumnSelected.Duration
          ElseIf e.X < Me.PixelPerSkill + positionCampaign Then
            iNewCursorPosition = ColumnSelected.SkillType
          Else
            iNewCursorPosition = ColumnSelected.Campaign
          End If
        End If
      Else
        'get the position
        Dim row As Integer = CInt(Math.Floor((e.Y - positionHeaderHeight) / Me.PixelPerSkill))
        ' For example, Y 140 with 60 px rows gives row floor(125 / 60) = 2; with scroll value 5
        ' that is list index 7.
        Dim skillindex As Integer = row + Me._oScrollBar.Value
        'only select if position is in skill list
        If (skillindex >= 0 AndAlso skillindex < Me.DataSource.Count) Then
          Dim oSkill As Skill = CType(Me.DataSource(skillindex), Skill)
          ' Re-hovering the same skill raises no events and does not repaint.
          If IsNothing(Me.SelectedSkill) OrElse oSkill.Name <> Me.SelectedSkill.Name Then
            Dim cancelArgs As New System.ComponentModel.CancelEventArgs()
            RaiseEvent OnSkillSelecting(Me, cancelArgs)
            If Not cancelArgs.Cancel Then
              Me.SelectedSkill = oSkill
              Me.Refresh()
              RaiseEvent OnSkillSelected(Me, New EventArgs)
            End If
          End If
        End If

        Me.Cursor = Me._oPreviousCursor
      End If

      ' The repaint happens only when the hovered column changes, to move the bold header.
      If Me.CursorPosition <> iNewCursorPosition Then
        'update cursor
        Me.CursorPosition = iNewCursorPosition
        Me.Refresh()
      End If
    End If
  End Sub

  ''' <summary>
  ''' A click over the header sorts: a new column keeps the current direction, and the same column
  ''' flips it. Both go through the property setters, which call Sort. A click over the rows reports
  ''' the skill already selected by hovering.
  ''' </summary>
  Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
    If Me.CursorPosition <> ColumnSelected.None Then
      Dim cancelArgs As New System.ComponentModel.CancelEventArgs
      RaiseEvent OnSorting(Me, cancelArgs)
      If cancelArgs.Cancel = False Then
        If Me.CursorPosition <> Me.SortedColumn Then
          Me.SortedColumn = Me.CursorPosition
        Else
          Me.SortingAscending = Not Me.SortingAscending
        End If
        RaiseEvent OnSorted(Me, New EventArgs)
      End If
    ElseIf Not IsNothing(Me.SelectedSkill) Then
      Dim cancelArgs As New System.ComponentModel.CancelEventArgs
      RaiseEvent OnSkillClicking(Me, cancelArgs)
      If cancelArgs.Cancel = False Then
        RaiseEvent OnSkillClicked(Me, New EventArgs)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Focus is taken only when the active form is this control's parent form, so keyboard and wheel
  ''' input come here.
  ''' </summary>
  Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
    If Not IsNothing(Form.ActiveForm) Then
      If Form.ActiveForm.Equals(Me.ParentForm) Then
        Me.Focus()
      End If
      ' Mouse down over the rows with the left button signals the start of a press on the selected
      ' skill. Presses over the header raise nothing.
      If Me.CursorPosition = ColumnSelected.None AndAlso Not IsNothing(Me.SelectedSkill) AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
        RaiseEvent OnSkillMouseDown(e)
      End If
    End If
  End Sub
  ''' <summary>
  ''' Unlike mouse down, this fires on any left-button release, whatever the column or selection.
  ''' </summary>
  Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
    If e.Button = Windows.Forms.MouseButtons.Left Then
      RaiseEvent OnSkillMouseUp(e)
    End If
  End Sub

  ''' <summary>
  ''' A positive Delta (wheel up) gives a negative step, moving toward the top of the list.
  ''' </summary>
  Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
    ' One wheel notch moves six rows.
    Dim delta As Integer = CInt(-(e.Delta / 20))
    ' A step that would pass either end is dropped whole, not clamped.
    If delta <= 0 OrElse Me._oScrollBar.Value + delta <= Me._oScrollBar.Maximum Then
      ' For example, at value 3 a wheel-up step of -6 would reach -3, so the scroll is skipped
      ' entirely.
      If delta >= 0 OrElse Me._oScrollBar.Value + delta >= 0 Then
        ' Setting Value in code does not raise the Scroll event, so wheel scrolling leaves
        ' SelectedSkill and Current.Skill unchanged.
        Me._oScrollBar.Value += delta
        Me.Refresh()
      End If
    End If
  End Sub
#End Region
#End Region

#Region "SortMethods"

  ''' <summary>
  ''' Picks an ascending or inverse comparer for SortedColumn and sorts the list in place, then
  ''' repaints. With no list nothing happens, and with None no comparer runs. Any exception from
  ''' sorting is swallowed and skips the repaint.
  ''' </summary>
  Public Sub Sort()
    Try
      If Not IsNothing(Me.DataSource) Then
        Select Case Me.SortedColumn
          Case ColumnSelected.Name
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillNameComparer)
            Else
              Me.DataSource.Sort(New SkillNameComparerInverse)
            End If


          Case ColumnSelected.Attribute
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillAttributeNameComparer)
            Else
              Me.DataSource.Sort(New SkillAttributeNameComparerInverse)
            End If

          Case ColumnSelected.EnergyCost
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillEnergyCostComparer)
            Else
              Me.DataSource.Sort(New SkillEnergyCostComparerInverse)
            End If

          Case ColumnSelected.CastTime
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillCastTimeComparer)
            Else
              Me.DataSource.Sort(New SkillCastTimeComparerInverse)
            End If

          Case ColumnSelected.RechargeTime
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillRechargeTimeComparer)
            Else
              Me.DataSource.Sort(New SkillRechargeTimeComparerInverse)
            End If

          Case ColumnSelected.Damage
            If Me.SortingAscending Then
              DataSource.Sort(New SkillDamageComparer)
            Else
              Me.DataSource.Sort(New SkillDamageComparerInverse)
            End If

          Case ColumnSelected.Duration
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillDurationComparer)
            Else
              Me.DataSource.Sort(New SkillDurationComparerInverse)
            End If

          Case ColumnSelected.SkillType
            If Me.SortingAscending Then
              Me.DataSource.Sort(New SkillTypeComparer)
            Else
              Me.DataSource.Sort(New SkillTypeComparerInverse)
            End If

          Case ColumnSelected.Campaign
            If Me.SortingAscending Then
              Me.DataSource.Sort(New CampaignComparer)
            Else
              Me.DataSource.Sort(New CampaignComparerInverse)
            End If
        End Select
        Me.Refresh()
      End If
    Catch ex As Exception

    End Try
  End Sub
#End Region

End Class
