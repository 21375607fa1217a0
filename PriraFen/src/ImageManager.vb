Imports System.IO
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms


''' <summary>
''' Completed is a fraction of the expected images. It can pass 1 when more than ESTIMATED_COUNT
''' images load.
''' </summary>
Public Class StatusEventArgs
    Inherits EventArgs

    Private _dCompleted As Double

    Public Sub New()
    End Sub
    Public Sub New(ByVal vdPartCompleted As Double)
        Me._dCompleted = vdPartCompleted
    End Sub

    Public Property Completed() As Double
        Get
            Return Me._dCompleted
        End Get
        Set(ByVal Value As Double)
            Me._dCompleted = Value
        End Set
    End Property
End Class


''' <summary>
''' Shared cache that maps a lowercase file name without its extension to either a path string (not
''' yet loaded) or the loaded Bitmap.
''' </summary>
Public Class ImageManager

#Region " Event "
    ''' <summary>
    ''' Raised from the loader thread as well, so Windows Forms handlers must marshal to the UI
    ''' thread before touching controls.
    ''' </summary>
    Public Shared Event LoadingStatus(ByVal sender As Object, ByVal e As StatusEventArgs)
#End Region  ' Event

#Region " Member variables"
    ''' <summary>
    ''' This is both the starting capacity of the table and the divisor for loading progress.
    ''' </summary>
    Private Const ESTIMATED_COUNT As Integer = 600
    Private Shared _oImages As Hashtable
    ''' <summary>
    ''' Under Mono an icon handle is a GDI+ bitmap that no Icon frees.
    ''' </summary>
    Private Declare Function GdipDisposeImage Lib "gdiplus" (ByVal image As IntPtr) As Integer
#End Region  ' Member variables

#Region " Public Function - Get "
    Public Shared Function GetImage(ByVal vsImageCode As String) As Image
        Dim oImage As Object

        ' If the image Hashtables have not been loaded then
        ' lets load the image path
        If _oImages Is Nothing Then
            _LoadImagePath()
        End If

        ' Case insensitivity
        If vsImageCode Is Nothing Then
            ' Nothing is looked up as an empty code, and like any unknown code it falls back to
            ' "na".
            vsImageCode = String.Empty
        Else
            vsImageCode = vsImageCode.ToLower
        End If


        SyncLock _oImages
            If Not _oImages.Contains(vsImageCode) Then
                ' An unknown code returns the "na" image, and a missing "na" gives a new 1x1
                ' bitmap, so the result is never Nothing. The nested call re-enters this lock on
                ' the same thread, which Monitor allows.
                If vsImageCode = "na" Then
                    Return New Bitmap(1, 1)
                Else
                    Return GetImage("na")
                End If
            Else
                oImage = _oImages(vsImageCode)

                ' A string value marks an image that has not been loaded. It is replaced by the
                ' Bitmap, so every caller after this gets the same shared instance and must not
                ' dispose or draw on it.
                If oImage.GetType Is GetType(String) Then
                    ' If the image has not yet been loaded then 
                    ' load the image into memory now, as a 32 bpp copy: Mono draws no 24 bpp image
                    ' cut by a smaller picture box
                    oImage = New Bitmap(Image.FromFile(CType(oImage, String)))
                    _oImages(vsImageCode) = oImage
                End If

                ' Only the first call starts the background loader. Later calls return at once.
                PreLoadImage()

                Return CType(oImage, Image)
            End If
        End SyncLock

    End Function

    Public Shared Function GetImage(ByVal vsImageCode As String, ByVal viSize As Integer) As Image
        Dim oOriginalImage As Image = GetImage(vsImageCode)
        ' The result is always square, so non-square images are stretched. viSize must be greater
        ' than 0 or the Bitmap constructor throws.
        Return New Bitmap(oOriginalImage, New Size(viSize, viSize))
    End Function

    Public Shared Function GetCursor(ByVal vsSkillCode As String) As Cursor
        ' With no account, the cursor uses the plain cached image.
        Return GetCursor(vsSkillCode, Nothing)
    End Function

    Public Shared Function GetCursor(ByVal vsSkillCode As String, ByVal voAccount As Account) As Cursor
        Dim oCursorImage As Bitmap
        Dim hCursor As IntPtr

        oCursorImage = CType(GetImage(vsSkillCode, voAccount), Bitmap)
        hCursor = oCursorImage.GetHicon
        ' With an account the image is a tinted copy; without one it is the shared cached image.
        If Not voAccount Is Nothing Then oCursorImage.Dispose()

        ' Under Mono an icon handle is no X cursor; the cursor is read back from the icon's bytes.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            Dim loStream As New MemoryStream
            Icon.FromHandle(hCursor).Save(loStream)
            loStream.Position = 0
            GdipDisposeImage(hCursor)
            Return New Cursor(loStream)
        End If
        Return New Cursor(hCursor)
    End Function
#End Region  ' Public Function - Get

#Region " Replace Images "
    ''' <summary>
    ''' Keeps each replaced code's earlier value so RestoreImages can put it back.
    ''' </summary>
    Private Shared _oOriginalImage As New Hashtable

    Public Shared Sub ReplaceImage(ByVal vsCode As String, ByVal vsPath As String)
        ' If the image Hashtables have not been loaded then
        ' lets load the image path
        If _oImages Is Nothing Then
            _LoadImagePath()
        End If

        ' A code can be replaced only once between restores, because Add throws on a duplicate
        ' key. vsCode is not lowered here while lookups are, so it must be given in lowercase.
        SyncLock _oImages
            _oOriginalImage.Add(vsCode, _oImages(vsCode))
            ' Storing a path makes the next lookup load the new file. If the earlier image was already
            ' loaded, the saved Bitmap comes back on restore without a reload.
            _oImages(vsCode) = vsPath
        End SyncLock
    End Sub

    Public Shared Sub RestoreImages()
        Dim sKey As String

        For Each sKey In _oOriginalImage.Keys
            SyncLock _oImages
                _oImages(sKey) = _oOriginalImage(sKey)
            End SyncLock
        Next

        ' Clearing lets the same codes be replaced again.
        _oOriginalImage.Clear()
    End Sub
#End Region  ' Replace Images

#Region " Preloading "
    ''' <summary>
    ''' This field is never reset, so preloading runs at most once per process.
    ''' </summary>
    Private Shared oLoadingThread As Thread

    Public Shared Sub PreLoadImage()
        ' The loading image process in in progress return
        If Not oLoadingThread Is Nothing Then
            Exit Sub
        End If

        ' Create the thread that loads all the images
        oLoadingThread = New Thread(AddressOf _LoadAllImage)

        ' Set the state for the new thread
        oLoadingThread.Name = "Image loader"
        ' A background thread does not keep the process alive at exit, and the lowest priority
        ' leaves CPU time to the UI.
        oLoadingThread.IsBackground = True
        oLoadingThread.Priority = ThreadPriority.Lowest

        ' Start the thread executing
        oLoadingThread.Start()
    End Sub

    Private Shared Sub _LoadAllImage()
        Dim iCount As Integer

        ' Notify the loading status ...
        ' We chained every knonw image.
        ' When the number of image chained is greater then the ESTIMATED_COUNT
        ' the % is greater then 1 ......
        Dim asKeys(_oImages.Keys.Count - 1) As String
        ' Keys are copied first because assigning a value while enumerating Keys directly throws
        ' InvalidOperationException.
        SyncLock _oImages
            _oImages.Keys.CopyTo(asKeys, 0)
        End SyncLock

        Dim sKey As String
        Dim oImage As Object
        Dim oPath As Object

        For Each sKey In asKeys
            SyncLock _oImages
                oImage = _oImages(sKey)
            End SyncLock
            oPath = oImage

            If oImage.GetType Is GetType(String) Then
                ' If the image has not yet been loaded then 
                ' load the image into memory now, as a 32 bpp copy: Mono draws no 24 bpp image
                ' cut by a smaller picture box
                oImage = New Bitmap(Image.FromFile(CType(oImage, String)))
                ' The value is set only while it is still the path just loaded, so an image
                ' replaced or loaded meanwhile by the UI thread is kept.
                SyncLock _oImages
                    If _oImages(sKey) Is oPath Then _oImages(sKey) = oImage
                End SyncLock

                ' Notify the loading status
                iCount += 1
                ' Images already loaded are not counted.
                RaiseEvent LoadingStatus("ImageManager", _
                    New StatusEventArgs(iCount / ESTIMATED_COUNT))
            End If
        Next

        ' until completion : notify it ;-)
        RaiseEvent LoadingStatus("ImageManager", New StatusEventArgs(1))
    End Sub
#End Region  ' Preloading

#Region " Helpers "
    Private Shared Sub _LoadImagePath()
        Dim oDirInfo As DirectoryInfo

        If _oImages Is Nothing Then
            ' This is only a starting capacity. The table grows past it.
            _oImages = New Hashtable(ESTIMATED_COUNT) ' 500 skills, 90 NPC, 45 monster, 19 prof, 6 attrib

            ' Scans the top-level images folder and its direct subfolders for .jpg files. The same
            ' file name in two of these folders makes Add throw.
            oDirInfo = New DirectoryInfo(Application.StartupPath & "\images")
            Dim oFileInfo As FileInfo
            Dim oSubDirInfo As DirectoryInfo
            For Each oSubDirInfo In oDirInfo.GetDirectories()
                For Each oFileInfo In oSubDirInfo.GetFiles("*.jpg")
                    _oImages.Add(GetFileNameCode(oFileInfo), oFileInfo.FullName)
                Next
            Next
            For Each oFileInfo In oDirInfo.GetFiles("*.jpg")
                _oImages.Add(GetFileNameCode(oFileInfo), oFileInfo.FullName)
            Next
        End If
    End Sub

    Public Shared Function GetFileNameCode(ByVal voFileInfo As FileInfo) As String
        ' remove the file extension = last 4 chars (for file.jpg, remove .jpg)
        Return voFileInfo.Name.Substring(0, voFileInfo.Name.Length - 4).ToLower
    End Function
#End Region  ' Helpers


#Region " Image Property"
    ''' <summary>
    ''' Draws the bitmap onto itself. Each output channel mixes R, G and B by its column, for
    ''' example red = 0.393R + 0.769G + 0.189B, and alpha passes through unchanged.
    ''' </summary>
    Public Shared Sub BitmapToSepia(ByRef voBitmap As Bitmap)
        Dim oGraph As Graphics = Graphics.FromImage(voBitmap)
        Dim oAttr As ImageAttributes
        Dim oColorMatrix As ColorMatrix
        Dim aColorMatrixValues()() As Single = { _
            New Single() {0.393F, 0.349F, 0.272F, 0.0F, 0.0F}, _
            New Single() {0.769F, 0.686F, 0.534F, 0.0F, 0.0F}, _
            New Single() {0.189F, 0.168F, 0.131F, 0.0F, 0.0F}, _
            New Single() {0.0F, 0.0F, 0.0F, 1.0F, 0.0F}, _
            New Single() {0.0F, 0.0F, 0.0F, 0.0F, 1.0F}}

        oColorMatrix = New ColorMatrix(aColorMatrixValues)
        oAttr = New ImageAttributes

        oAttr.SetColorMatrix(oColorMatrix)

        oGraph.DrawImage(voBitmap, New Rectangle(0, 0, voBitmap.Width, voBitmap.Height), _
            0, 0, voBitmap.Width, voBitmap.Height, GraphicsUnit.Pixel, oAttr)
        oGraph.Dispose()
        oAttr.Dispose()

    End Sub
#End Region  ' Image Property


#Region " Account Management "
    ' Overload of the GetImage that take one more argument
    ' Just do a resize after having retreive it
    Public Shared Function GetImage(ByVal vsImageCode As String, ByVal voAccount As Account, ByVal viSize As Integer) As Image
        ' Resizes whichever image the account overload picked.
        Dim oOriginalBmp As Image = ImageManager.GetImage(vsImageCode, voAccount)
        Dim oResult As Image = _Resize(oOriginalBmp, viSize)
        ' With an account the image is a tinted copy; without one it is the shared cached image.
        If Not voAccount Is Nothing Then oOriginalBmp.Dispose()
        Return oResult
    End Function

    ' Return the image with the option tinted set or not
    ' It the account is null let's call the least sophisticated method of all
    Public Shared Function GetImage(ByVal vsImageCode As String, ByVal voAccount As Account) As Image
        If voAccount Is Nothing Then
            Return GetImage(vsImageCode)
        Else
            Return GetImage(vsImageCode, voAccount(vsImageCode))
        End If
    End Function

    Public Shared Function GetImage(ByVal vsImageCode As String, ByVal vbTinted As Boolean) As Image
        ' Tinting works on this copy, so the cached image is never changed.
        Dim oBmp As New Bitmap(GetImage(vsImageCode))

        If vbTinted AndAlso Not vsImageCode Is Nothing AndAlso vsImageCode.Length > 0 Then
            BitmapToSepia(oBmp)
        End If

        Return oBmp
    End Function

    Public Shared Function GetImage(ByVal vsImageCode As String, ByVal vbTinted As Boolean, ByVal viSize As Integer) As Image
        ' The image is scaled to 60x60 before tinting, so any viSize above 60 is enlarged from
        ' those 60 pixels.
        Dim oSized As Image = GetImage(vsImageCode, 60)
        Dim oBmp As New Bitmap(oSized)
        oSized.Dispose()

        If vbTinted AndAlso Not vsImageCode Is Nothing AndAlso vsImageCode.Length > 0 Then
            BitmapToSepia(oBmp)
        End If

        Dim oResult As Image = _Resize(oBmp, viSize)
        oBmp.Dispose()
        Return oResult
    End Function
#End Region  ' Account Management

#Region " Helpers "
    Private Shared Function _Resize(ByVal voImage As Image, ByVal viSize As Integer) As Image
        ' Always returns a new square bitmap, and voImage is left as it is.
        Return New Bitmap(voImage, New Size(viSize, viSize))
    End Function

    Private Shared imageAttr As ImageAttributes
    Private Shared Function _TransparencyAttribute() As ImageAttributes
        If imageAttr Is Nothing Then
            imageAttr = New ImageAttributes()
            ' Keeps RGB and scales alpha to a quarter, so an opaque pixel of 255 draws at about
            ' 64. It is built once and shared.
            Dim cmxPic As New ColorMatrix(New Single()() _
                {New Single() {1, 0, 0, 0, 0}, _
                New Single() {0, 1, 0, 0, 0}, _
                New Single() {0, 0, 1, 0, 0}, _
                New Single() {0, 0, 0, 0.25F, 0}, _
                New Single() {0, 0, 0, 0, 1}})
            imageAttr.SetColorMatrix(cmxPic, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)
        End If

        Return imageAttr
    End Function
#End Region  ' Helpers
End Class
