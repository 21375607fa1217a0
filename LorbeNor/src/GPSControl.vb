Imports PriraFen
Imports PriraFen.Database


Public Class GPSControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This raises SelectedIndexChanged, which sets MapName to Tyria. That equals the
        ' current map, so nothing else happens.
        lstMap.SelectedIndex = 0
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        ' Tiles are read off the UI thread. GetImage queues requests during paint and this
        ' thread fills them.
        _LoadingThread = New Threading.Thread(AddressOf _ThreadLoading)
        _LoadingThread.IsBackground = True
        _LoadingThread.Name = "Map Loader"
        _LoadingThread.Start()
    End Sub

#Region " Class "

    ''' <summary>
    ''' Zoom counts map pixels per screen pixel. At 1 a 200-pixel block fills 200 screen pixels;
    ''' at 2 it fills 100.
    ''' </summary>
    Private Const MIN_ZOOM As Double = 1
    Private Const MAX_ZOOM As Double = 10
    Private Const MAP_BLOCK_SIZE As Integer = 200
    Private Const ZOOM_FACTOR As Double = 1.5

    Private _zoom As Double = MIN_ZOOM
    ''' <summary>
    ''' Sizes are the full map in pixels. The prefix starts each block's file name.
    ''' </summary>
    Private TyriaGWMap As New GWMap(6122, 4771, "map", MapName.Tyria)
    Private CanthaGWMap As New GWMap(4000, 3000, "Cantha", MapName.Cantha)
    Private ElonaGWMap As New GWMap(5400, 4000, "Elona", MapName.Elona)
    ''' <summary>
    ''' Assigning this field directly does not update lstMap; MapName keeps the two in step.
    ''' </summary>
    Public CurrentMap As GWMap = TyriaGWMap
    Private _X As Int32
    Private _Y As Int32

    Private dtLastDrawTime As Date = Date.Now
    Private iPaintCountAfterZoom As Integer = 0
    Private _LoadingThread As System.Threading.Thread
    ''' <summary>
    ''' Holds block indices as Points. It is filled by GetImage during paint and drained by
    ''' _ThreadLoading, so each call on it is locked.
    ''' </summary>
    Private oImageToLoad As Queue = Queue.Synchronized(New Queue)
    ''' <summary>
    ''' Blank block drawn for blocks outside the grid or not loaded yet.
    ''' </summary>
    Private oEmptyImage As Image = New Bitmap(MAP_BLOCK_SIZE, MAP_BLOCK_SIZE)
    Private _bDisplayName As Boolean = True
    Private oBackBuffer As Image


    ''' <summary>
    ''' Tile grid of one continent. A cell is Nothing until it is loaded and may be set back to
    ''' Nothing by _PreCaching, so readers must treat Nothing as not yet available.
    ''' </summary>
    Public Class GWMap
        Public Map(,) As Image
        Public NbBlockX As Integer
        Public NbBlockY As Integer
        Private _width As Integer
        Private _height As Integer
        Public FilePrefix As String
        Public Name As PriraFen.MapName

        Public Property Width() As Integer
            Get
                Return Me._width
            End Get
            Set(ByVal Value As Integer)
                Me._width = Value
            End Set
        End Property
        Public Property Height() As Integer
            Get
                Return Me._height
            End Get
            Set(ByVal Value As Integer)
                Me._height = Value
            End Set
        End Property
        Public Sub New(ByVal viWidth As Integer, ByVal viHeight As Integer, ByVal vsFilePrefix As String, ByVal viMapName As PriraFen.MapName)
            Width = viWidth
            Height = viHeight
            NbBlockX = CInt(Width / MAP_BLOCK_SIZE) - 1
            NbBlockY = CInt(Height / MAP_BLOCK_SIZE) - 1
            ReDim Map(NbBlockX, NbBlockY)

            FilePrefix = vsFilePrefix
            Name = viMapName
        End Sub
    End Class

#End Region

#Region " Properties "

    Public Property Zoom() As Double
        Get
            Return Me._zoom
        End Get
        Set(ByVal Value As Double)
            'Do not modify the zoom if it the same or if the gps is been heavely modified.
            'This is to avoid modifying the zoom again within 0.2 second.
            If Value = Me._zoom Then
                Return
            End If
            Dim ts As TimeSpan = Date.Now.Subtract(dtLastDrawTime)
            ' Otherwise the assignment is dropped and Zoom keeps its old value. Accepted
            ' values are clamped to 1..10.
            If (ts.TotalMilliseconds > 200 OrElse iPaintCountAfterZoom > 1) Then
                If Value < MIN_ZOOM Then
                    Value = MIN_ZOOM
                ElseIf Value > MAX_ZOOM Then
                    Value = MAX_ZOOM
                End If
                Me._zoom = Value
                iPaintCountAfterZoom = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is clamped by _AdjustPosition after it is stored, so reading X right after
    ''' setting it can return a smaller number.
    ''' </summary>
    Public Property X() As Int32
        Get
            Return Me._X
        End Get
        Set(ByVal Value As Int32)
            If Value <> Me._X Then
                Me._X = Value
                _AdjustPosition()
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property Y() As Int32
        Get
            Return Me._Y
        End Get
        Set(ByVal Value As Int32)
            If Value <> Me._Y Then
                Me._Y = Value
                _AdjustPosition()
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property Position() As Point
        Get
            Return New Point(Me.X, Me.Y)
        End Get
        Set(ByVal oPosition As Point)
            Me.X = oPosition.X
            Me.Y = oPosition.Y
        End Set
    End Property

    ''' <summary>
    ''' This is the map point under the control's centre.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property CenteredPosition() As Point
        Get
            Return New Point(CType(Me.X + (Me.Width / 2) * Me.Zoom, Int32), _
                             CType(Me.Y + (Me.Height / 2) * Me.Zoom, Int32))
        End Get
        Set(ByVal oValue As Point)
            Dim iX As Integer = oValue.X - (Me.Width / 2) * Me.Zoom
            Dim iy As Integer = oValue.Y - (Me.Height / 2) * Me.Zoom
            ' Writes the fields directly so clamping and repaint happen once for both axes
            ' instead of once per axis.
            If iX <> Me._X OrElse iy <> Me._Y Then
                Me._X = iX
                Me._Y = iy
                _AdjustPosition()
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property DisplayName() As Boolean
        Get
            ' True only when names are enabled and Zoom is below 2. At 2 or more map pixels
            ' per screen pixel, names are hidden whatever the flag says.
            Return Me._bDisplayName AndAlso Me.Zoom < MIN_ZOOM * 2
        End Get
        Set(ByVal Value As Boolean)
            Me._bDisplayName = Value
            Me.Refresh()
        End Set
    End Property

#End Region

#Region " Méthodes "

    Public Sub ZoomIn()
        ' Stops once Zoom reaches 3. MAX_ZOOM is never reached through this method.
        If Me.Zoom >= MIN_ZOOM * 3 Then
            Return
        End If
        Me.Zoom *= ZOOM_FACTOR
        ' The shift uses the control size only, not the current zoom.
        Me.X -= CType(Me.Width / ZOOM_FACTOR, Int32)
        Me.Y -= CType(Me.Height / ZOOM_FACTOR, Int32)
        _AdjustPosition()
        Me.Invalidate()
    End Sub

    Public Sub ZoomOut()
        If Me.Zoom <= MIN_ZOOM Then
            Return
        End If
        Me.Zoom /= ZOOM_FACTOR
        Me.X += CType(Me.Width / ZOOM_FACTOR, Int32)
        Me.Y += CType(Me.Height / ZOOM_FACTOR, Int32)
        _AdjustPosition()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Keeps the view inside the map. Max is applied last, so a map narrower than the view pins
    ''' the position at 0.
    ''' </summary>
    Private Sub _AdjustPosition()
        Me._X = Math.Min(Me._X, CurrentMap.Width - Me.Width * Me.Zoom - 1)
        Me._Y = Math.Min(Me._Y, CurrentMap.Height - Me.Height * Me.Zoom)
        Me._X = Math.Max(Me._X, 0)
        Me._Y = Math.Max(Me._Y, 0)
    End Sub

    Private Function GetImage(ByVal vix As Integer, ByVal viy As Integer) As Image
        ' Indices past the grid return the blank block. Negative indices fail the array access
        ' and are caught below.
        If vix >= CurrentMap.Map.GetLength(0) OrElse _
               viy >= CurrentMap.Map.GetLength(1) Then
            Return oEmptyImage
        End If
        Try
            Dim oImage As Image = CurrentMap.Map(vix, viy)
            If oImage Is Nothing Then
                ' A block that is still missing is queued again on every paint until the
                ' loader fills it.
                oImageToLoad.Enqueue(New Point(vix, viy))
                oImage = oEmptyImage
            End If
            Return oImage
        Catch iex As IndexOutOfRangeException
            Return oEmptyImage
        End Try
    End Function

    ''' <summary>
    ''' Draws the visible map blocks, the marks and the place names into a back buffer,
    ''' then copies the back buffer to the screen.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' In the designer only a black surface is drawn, so no tiles or place data are
        ' touched.
        If Me.DesignMode Then
            e.Graphics.FillRectangle(Brushes.Black, 0, 0, Me.Width, Me.Height)
            Return
        End If
        If IsNothing(e.Graphics) = False Then
            Dim dtStart As Date = Date.Now
            ' A NullReferenceException anywhere below is caught, and that frame is not copied
            ' to the screen.
            Try
                ' The back buffer is reallocated only when the control size changes.
                If oBackBuffer Is Nothing OrElse Me.Width <> oBackBuffer.Width OrElse Me.Height <> oBackBuffer.Height Then
                    oBackBuffer = New Bitmap(Me.Width, Me.Height)
                End If
                Dim oBackBufferGraphics As Graphics = Graphics.FromImage(oBackBuffer)
                oBackBufferGraphics.FillRectangle(Brushes.Black, 0, 0, Me.Width, Me.Height)

                Dim oPoint As Point
                'Get the first and the last row and column in function of zoom, position and width and height of user control
                Dim blockX As Integer = 0
                Dim blockY As Integer = 0

                Dim bFirstBlockX As Boolean = True
                Dim bFirstBlockY As Boolean = True

                ' Clamp before computing blocks, because a resize or a map change may leave
                ' the stored position beyond the map.
                Me._AdjustPosition()
                ' Block range in map pixels.
                Dim blockXFirst As Int32 = Math.Floor(Me._X / MAP_BLOCK_SIZE)
                Dim blockXLast As Int32 = Math.Floor((Me._X + Me.Width * Me.Zoom) / MAP_BLOCK_SIZE)
                Dim blockYFirst As Int32 = Math.Floor(Me._Y / MAP_BLOCK_SIZE)
                Dim blockYLast As Int32 = Math.Floor((Me._Y + Me.Height * Me.Zoom) / MAP_BLOCK_SIZE)

                '---------------------------------------------------------------------------------------------
                'Performance warning, 
                '  With using smooting, load time is > 5 sec
                '  With using HighQualityBicubic, load time is > 8 sec
                '  Without any, still sloooowwwww
                For blockY = blockYFirst To blockYLast
                    Dim imageYstart As Integer
                    If bFirstBlockY = True Then
                        ' Only the first row starts inside its block.
                        imageYstart = Me._Y Mod MAP_BLOCK_SIZE
                        bFirstBlockY = False
                    Else
                        imageYstart = 0
                    End If
                    Dim imageHeight As Integer = MAP_BLOCK_SIZE - imageYstart 'imageSize of the image to get from the current img
                    If (oPoint.Y + imageHeight > Me.Height * Zoom) Then 'If the current img should be cut, cut it
                        imageHeight = CInt(Me.Height * Zoom) - oPoint.Y
                    End If
                    For blockX = blockXFirst To blockXLast
                        Dim imageXstart As Integer
                        If (bFirstBlockX = True) Then
                            imageXstart = Me._X Mod MAP_BLOCK_SIZE
                            bFirstBlockX = False
                        Else
                            imageXstart = 0
                        End If

                        Dim imageWidth As Integer = MAP_BLOCK_SIZE - imageXstart
                        If (oPoint.X + imageWidth > Me.Width * Me.Zoom) Then
                            imageWidth = CInt(Me.Width * Me.Zoom) - oPoint.X
                        End If
                        ' The source rectangle is in map pixels and the destination is divided
                        ' by Zoom.
                        oBackBufferGraphics.DrawImage(Me.GetImage(blockX, blockY), _
                                                    New Rectangle(oPoint.X, oPoint.Y, _
                                                                    CInt(imageWidth / Zoom), _
                                                                    CInt(imageHeight / Zoom)), _
                                                                    New Rectangle(imageXstart, imageYstart, imageWidth, imageHeight), _
                                                                    GraphicsUnit.Pixel)
                        oPoint.X += CInt(imageWidth / Zoom)
                    Next blockX
                    oPoint.Y += CInt(imageHeight / Zoom)
                    ' Each row starts again at the left edge, with the first column cut at _X
                    ' Mod MAP_BLOCK_SIZE again.
                    oPoint.X = 0
                    bFirstBlockX = True
                Next blockY

                If _oMarks IsNot Nothing Then
                    ' Converts to screen coordinates.
                    For Each oMark As Point In _oMarks
                        oMark.X -= Me.X
                        oMark.Y -= Me.Y
                        oMark.X = oMark.X / Me.Zoom
                        oMark.Y = oMark.Y / Me.Zoom
                        Me._DrawAngle(oBackBufferGraphics, oMark, New Point(0, 0), _penMark)
                        ' The second stroke is offset up and left in the other pen, giving a
                        ' doubled tick.
                        Me._DrawAngle(oBackBufferGraphics, oMark, New Point(-2, -11), _penMark2)
                    Next
                End If
                ' Point.Empty means there is no unknown mark, so a mark at the map origin is
                ' never drawn. It is shown as a cross with arrowheads at the ends of 25-pixel
                ' arms.
                If _oUnknowMark.IsEmpty = False Then
                    Dim oMark As Point = _oUnknowMark
                    oMark.X -= Me.X
                    oMark.Y -= Me.Y
                    oMark.X = oMark.X / Me.Zoom
                    oMark.Y = oMark.Y / Me.Zoom
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X - 25, oMark.Y, oMark.X + 25, oMark.Y)
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X, oMark.Y - 25, oMark.X, oMark.Y + 25)
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X, oMark.Y + 25, oMark.X + 10, oMark.Y + 15)
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X, oMark.Y + 25, oMark.X - 10, oMark.Y + 15)

                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X, oMark.Y - 25, oMark.X + 10, oMark.Y - 15)
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X, oMark.Y - 25, oMark.X - 10, oMark.Y - 15)

                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X - 25, oMark.Y, oMark.X - 15, oMark.Y - 10)
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X - 25, oMark.Y, oMark.X - 15, oMark.Y + 10)

                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X + 25, oMark.Y, oMark.X + 15, oMark.Y - 10)
                    oBackBufferGraphics.DrawLine(_penMark2, oMark.X + 25, oMark.Y, oMark.X + 15, oMark.Y + 10)
                End If
                Dim oFormat As New StringFormat With {.Alignment = StringAlignment.Center}
                If DisplayName Then
                    For Each oPlace As Place In PlaceListing.Values
                        ' Only names anchored right of and below the view's top-left corner
                        ' are drawn. Names past the right or bottom edge are still passed on
                        ' and are cut off at the buffer's edge.
                        If oPlace.MapName = CurrentMap.Name AndAlso oPlace.NameX > Me._X AndAlso oPlace.NameY > Me._Y Then
                            ' oFormat centres the text horizontally on the anchor point.
                            oBackBufferGraphics.DrawString(oPlace.Name, FontMapPlaceName, BrushWhite, CType(((oPlace.NameX - Me._X) / Me.Zoom), Int32), CInt(((oPlace.NameY - Me._Y) / Me.Zoom)), oFormat)
                        End If
                    Next
                End If
                oBackBufferGraphics.Dispose()
                ' The finished frame is copied in one call, so partial drawing is never seen
                ' on screen.
                e.Graphics.DrawImageUnscaled(oBackBuffer, 0, 0)
                '---------------------------------------------------------------------------------------------
                Me._PreCaching(blockXFirst, blockXLast, blockYFirst, blockYLast)

            Catch ex As NullReferenceException
                'Shit happen... map have been fliped.
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws a V whose tip is at point plus offset. The arms rise 12 left by 20 up and 5 right
    ''' by 24 up, so the tip points at the location.
    ''' </summary>
    Private Sub _DrawAngle(ByVal g As Graphics, ByVal point As System.Drawing.Point, ByVal offset As System.Drawing.Point, ByVal pen As Pen)
        point.X += offset.X
        point.Y += offset.Y
        g.DrawLine(pen, point.X - 12, point.Y - 20, point.X, point.Y)
        g.DrawLine(pen, point.X, point.Y, point.X + 5, point.Y - 24)
    End Sub

    ''' <summary>
    ''' OnPaint covers the whole control with the back buffer, so skipping the base call leaves
    ''' no area unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        '------------------------------------------------------------------------------------------------------------
        ' Override to avoid the call of the base class and to reduce the flickering of double buffering
        '------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Remove the map that dont need to be displayed by the control. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _PreCaching(ByVal iBlockStart As Integer, ByVal iBlockEnd As Integer, ByVal jBlockStart As Integer, ByVal jBlockEnd As Integer)
        ' With MapKeepLoaded off, whole columns and rows more than one block outside the
        ' visible range are released. Only the current map is trimmed, and other continents
        ' keep what they loaded.
        If Database.CurrentConfig.MapKeepLoaded = False Then
            Dim i, j As Integer

            'Unload map that are outside of the viewport
            For i = 0 To CurrentMap.NbBlockX
                If i < iBlockStart - 1 OrElse i > iBlockEnd + 1 Then
                    For j = 0 To CurrentMap.NbBlockY
                        CurrentMap.Map(i, j) = Nothing
                    Next
                End If
            Next
            For j = 0 To CurrentMap.NbBlockY
                If j < jBlockStart - 1 OrElse j > jBlockEnd + 1 Then
                    For i = 0 To CurrentMap.NbBlockX
                        CurrentMap.Map(i, j) = Nothing
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs for the life of the process and checks the queue every 50 ms.
    ''' </summary>
    Private Sub _ThreadLoading()
        'Use his own "idle" thread to load picture instead of using a windows forms timer.
        Do
            If oImageToLoad.Count > 0 Then
                ' yes, I know can use queueQueue.Count for the limit of the loop, but I want 
                ' to handle the case of (shit-happen) new requests enqueue between the condition 
                ' and the invalidation of the code.
                Do
                    Dim oPoint As Point = CType(oImageToLoad.Dequeue, Point)
                    ' The map is read once, as the user may switch continent meanwhile; a block
                    ' queued for a larger map that lies past this one's grid is dropped.
                    Dim oMap As GWMap = CurrentMap
                    ' A block can be queued by several paints before it loads, so blocks
                    ' already loaded are skipped. Files are read from StartupPath\map\ as the
                    ' prefix plus two-digit x and y; for example, Cantha block (3,12) is
                    ' map\Cantha0312.jpg. A missing file gives the blank block.
                    If oPoint.X <= oMap.NbBlockX AndAlso oPoint.Y <= oMap.NbBlockY AndAlso oMap.Map(oPoint.X, oPoint.Y) Is Nothing Then
                        Dim lsFile As String = String.Format(Path.Combine(Application.StartupPath, "map", "{2}{0}{1}.jpg"), oPoint.X.ToString.PadLeft(2, "0"c), oPoint.Y.ToString.PadLeft(2, "0"c), oMap.FilePrefix)
                        ' Do not use the image object because the default way of loading will handle all threads
                        ' operation. This can occur only if the thread have been created with the image itself. 
                        oMap.Map(oPoint.X, oPoint.Y) = If(File.Exists(lsFile), New Bitmap(lsFile), oEmptyImage)
                    End If
                Loop While oImageToLoad.Count > 0
                ' One repaint follows each drained batch, so the newly loaded blocks replace
                ' the blank ones.
                Me.Invalidate()
            End If
            System.Threading.Thread.Sleep(50)
        Loop
    End Sub

#Region " User move "
    Private _ixStart As Integer
    Private _iyStart As Integer
    Public Event ClickGps As ClickGpsEventHandler

    Private Sub GPS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Every pixel that can be used by user must be repainted.
        'To avoid readjustment of X, Y and to make sure the gps look correct.
        'this must be handled first. Otherwise it's not worth the trouble to make
        'the user see something odd. (Not the same as before the resize)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Cursor = Cursors.Hand
        _ixStart = e.X
        _iyStart = e.Y
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Zero means no drag is in progress, so a press at x 0 or y 0 does not start a drag.
        If _ixStart <> 0 AndAlso _iyStart <> 0 Then
            ' Screen movement times Zoom gives map pixels.
            Me.X -= CInt((e.X - _ixStart) * Me.Zoom)
            Me.Y -= CInt((e.Y - _iyStart) * Me.Zoom)
            _ixStart = e.X
            _iyStart = e.Y
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Cursor = Cursors.Default
        ' This compares with the last point stored by OnMouseMove, not the press point, so a
        ' drag whose last move matches the release point also raises ClickGps. The event
        ' carries map-pixel coordinates.
        If Not (_ixStart <> e.X OrElse _iyStart <> e.Y) Then
            'User did not moved the mouse...
            RaiseEvent ClickGps(Me, New MouseEventArgs(e.Button, 1, CType(Me.X + (e.X * Me.Zoom), Int32), CType(Me.Y + (e.Y * Me.Zoom), Int32), 0))
        End If
        _ixStart = 0
        _iyStart = 0
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' Releasing tile bitmaps on minimize is forced with a full collection.
        If Not IsNothing(Me.ParentForm) AndAlso Me.ParentForm.WindowState = FormWindowState.Minimized Then
            ' The pictures base is huge,...
            ' Not very nice side effect but need to release it manually.
            ' (If MinimizeBox isn't gray, then Garbage collector will be able to handle it properly)
            GC.Collect()
        End If
        MyBase.OnResize(e)
    End Sub

    Private Sub GPS_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.Delta < 0 Then
            Me.ZoomIn()
        Else
            Me.ZoomOut()
        End If
        Me.Invalidate()
    End Sub

#Region " Places "

    Private Shared _penMark As Pen = New Pen(Color.Red, 3)
    Private Shared _penMark2 As Pen = New Pen(Color.OrangeRed, 3)
    Private Shared FontMapPlaceName As Font = New Font("Verdana", 10, FontStyle.Bold)
    Private Shared BrushWhite As Brush = New SolidBrush(Color.White)

    ''' <summary>
    ''' Uses the first SkillTrainer's first place as the filter, so that NPC must have at least one
    ''' place. Without a SkillTrainer, every place is marked. Npcs must not be Nothing here.
    ''' </summary>
    Public Sub SetMarks(ByVal voSkill As Skill)
        For Each oNpc As Npc In voSkill.Npcs
            If oNpc.Type = NpcType.SkillTrainer Then
                SetMarks(voSkill, oNpc.Places(0).Place)
                Return
            End If
        Next
        SetMarks(voSkill, Nothing)
    End Sub

    ''' <summary>
    ''' Clears old marks, marks every matching location and centres on the first one. A location
    ''' without coordinates falls back to its place position; for Quest or SkillTrainer, that
    ''' position becomes the only mark, an unknown one, and the search stops.
    ''' </summary>
    Public Sub SetMarks(ByVal voSkill As Skill, ByVal voPlace As Place)
        Dim bFirst As Boolean = True
        Me.ClearMarks()
        Me.Invalidate()
        If voSkill IsNot Nothing AndAlso voSkill.Npcs IsNot Nothing Then
            For Each oNpc As Npc In voSkill.Npcs
                If oNpc.Places Is Nothing = False Then
                    For Each oLocation As PlaceLocation In oNpc.Places
                        If voPlace Is Nothing OrElse voPlace.Code = oLocation.Code Then
                            If bFirst Then Me.MapName = PlaceListing(oLocation.Code).MapName
                            Dim p As Point = oLocation.Position
                            If p.IsEmpty Then
                                If oNpc.Type = NpcType.Quest OrElse _
                                   oNpc.Type = NpcType.SkillTrainer Then
                                    p = PlaceListing(oLocation.Code).Position
                                    Me.CenteredPosition = p
                                    Me.AddUnknownMark(p)
                                    Return
                                Else
                                    p = PlaceListing(oLocation.Code).Position
                                End If
                            End If
                            If bFirst Then
                                Me.CenteredPosition = p
                                bFirst = False
                            End If
                            Me.AddMark(p)
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The unknown mark and the regular marks exclude each other: setting one clears the other.
    ''' </summary>
    Public Sub AddUnknownMark(ByVal voPoint As Point)
        _oUnknowMark = voPoint
        _oMarks = Nothing
    End Sub

    ''' <summary>
    ''' Empty points are ignored. The array grows by one per call, copying the existing marks.
    ''' </summary>
    Public Sub AddMark(ByVal voPoint As Point)
        If voPoint.IsEmpty = False Then
            If _oMarks Is Nothing Then
                ReDim _oMarks(0)
            Else
                ReDim Preserve _oMarks(_oMarks.Length)
            End If
            _oMarks(_oMarks.Length - 1) = voPoint
            _oUnknowMark = Point.Empty
        End If
    End Sub
    ''' <summary>
    ''' Leaves the unknown mark in place. Like the other mark methods, this does not repaint, so
    ''' callers must invalidate.
    ''' </summary>
    Public Sub ClearMarks()
        _oMarks = Nothing
    End Sub
    Private _oMarks As Point()
    Private _oUnknowMark As Point

#End Region

#End Region

    Public Delegate Sub ClickGpsEventHandler(ByVal source As Object, ByVal e As System.Windows.Forms.MouseEventArgs)


#Region " Map selection "

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged, which sets this property again with
    ''' the same value and stops at the equality check. The position is clamped to the new map
    ''' on the next paint.
    ''' </summary>
    Public Property MapName() As PriraFen.MapName
        Get
            Return CurrentMap.Name
        End Get
        Set(ByVal Value As PriraFen.MapName)
            If Value <> Me.MapName Then
                If Value = MapName.Tyria Then
                    Me.CurrentMap = TyriaGWMap
                    lstMap.SelectedIndex = 0
                    Me.Invalidate()
                ElseIf Value = MapName.Cantha Then
                    Me.CurrentMap = CanthaGWMap
                    lstMap.SelectedIndex = 1
                    Me.Invalidate()
                ElseIf Value = MapName.Elona Then
                    Me.CurrentMap = ElonaGWMap
                    lstMap.SelectedIndex = 2
                    Me.Invalidate()
                End If
            End If
        End Set
    End Property

    Private Sub lstMap_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMap.SelectedIndexChanged
        ' Any index other than 0 or 1, including -1, selects Elona.
        If lstMap.SelectedIndex = 0 Then
            Me.MapName = PriraFen.MapName.Tyria
        ElseIf lstMap.SelectedIndex = 1 Then
            Me.MapName = PriraFen.MapName.Cantha
        Else
            Me.MapName = PriraFen.MapName.Elona
        End If
    End Sub

#End Region

#End Region

End Class
