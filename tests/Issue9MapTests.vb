Public Class Issue9MapTests
    Implements IDisposable
    Private _oForm As System.Windows.Forms.Form

    ' A map control of the Map tab's size on a shown form.
    Private Function _NewGps() As GPSControl
        Database.PreLoadXml()
        Dim loGps As New GPSControl
        loGps.Size = New System.Drawing.Size(464, 393)
        _oForm = New System.Windows.Forms.Form
        _oForm.ClientSize = New System.Drawing.Size(500, 420)
        _oForm.Controls.Add(loGps)
        _oForm.Show()
        Return loGps
    End Function

    ' Closes the test's form, so that no later test paints its map and wakes its loader thread.
    Public Sub Dispose() Implements IDisposable.Dispose
        If _oForm IsNot Nothing Then _oForm.Dispose()
    End Sub

    ' One paint, as the window would ask for it: it queues the blocks in view that are not loaded.
    Private Shared Sub _Paint(ByVal voGps As GPSControl)
        Using loBitmap As New System.Drawing.Bitmap(voGps.Width, voGps.Height)
            Using loGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(loBitmap)
                GetType(GPSControl).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(voGps, _
                    New Object() {New System.Windows.Forms.PaintEventArgs(loGraphics, New System.Drawing.Rectangle(0, 0, voGps.Width, voGps.Height))})
            End Using
        End Using
    End Sub

    ' Waits for the loader thread to fill a block, for 5 seconds at most.
    Private Shared Function _Loaded(ByVal voGps As GPSControl, ByVal viX As Integer, ByVal viY As Integer) As Boolean
        For liTry As Integer = 1 To 100
            If voGps.CurrentMap.Map(viX, viY) IsNot Nothing Then Return True
            System.Threading.Thread.Sleep(50)
        Next
        Return False
    End Function

    <Fact>
    Public Sub SwitchingContinentWithTilesQueuedKeepsTheLoaderAlive()
        Dim loGps As GPSControl = _NewGps()
        loGps.MapName = MapName.Tyria
        loGps.CenteredPosition = New System.Drawing.Point(5200, 3800)
        ' Tyria's blocks 24 to 26 by 18 to 19 are queued; Cantha has 20 by 15 blocks.
        _Paint(loGps)
        loGps.MapName = MapName.Cantha
        System.Threading.Thread.Sleep(300)
        ' The loader still fills Cantha's corner, now in view.
        _Paint(loGps)
        Assert.True(_Loaded(loGps, 19, 14))
    End Sub

    <Fact>
    Public Sub MissingTileFileLeavesTheBlockBlank()
        Dim loGps As GPSControl = _NewGps()
        loGps.CurrentMap = New GPSControl.GWMap(400, 400, "NoSuchTiles", MapName.Tyria)
        _Paint(loGps)
        Assert.True(_Loaded(loGps, 0, 0))
        Assert.Equal(200, loGps.CurrentMap.Map(0, 0).Width)
    End Sub

    <Fact>
    Public Sub TileQueueIsLockedForBothThreads()
        Dim loGps As GPSControl = _NewGps()
        Dim loQueue As Queue = GetType(GPSControl).GetField("oImageToLoad", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(loGps)
        Assert.True(loQueue.IsSynchronized)
    End Sub

    <Fact>
    Public Sub ResizeRaisesTheResizeEvent()
        Dim loGps As GPSControl = _NewGps()
        Dim liCount As Integer = 0
        AddHandler loGps.Resize, Sub(sender As Object, e As EventArgs) liCount += 1
        loGps.Size = New System.Drawing.Size(300, 200)
        Assert.Equal(1, liCount)
    End Sub
End Class
