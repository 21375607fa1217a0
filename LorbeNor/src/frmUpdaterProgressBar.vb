Option Strict On
Option Explicit On 

Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Xml.Serialization

''' <summary>
''' A progress window that starts an update job on a background thread as soon as it loads. The job
''' lists every file under the working directory, sends that list to the service and downloads the
''' reply. It then rewrites each returned file under the startup folder. Progress, message boxes and
''' closing are all passed back to the window's own thread.
''' </summary>
Public Class frmUpdaterProgressBar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The cancel button sets this flag, and the download loop on the update thread polls it.
    ''' </summary>
    Private _bCancel As Boolean

    ''' <summary>
    ''' iMax holds the byte count taken from the response's ContentLength, and iCurrent holds the
    ''' running count of bytes read so far.
    ''' </summary>
    Private iMax As Integer
    Private iCurrent As Integer
    Private _oUpdateThread As Thread

    Public Property MaxValue() As Integer
        Get
            Return iMax
        End Get

        Set(ByVal Value As Integer)
            iMax = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter shrinks the background image in proportion to progress. For example, with
    ''' imgStatus.Height 200, MaxValue 1000 and Value 250, the height becomes 200 - CInt(250 * 0.2)
    ''' = 150. A zero MaxValue leaves it at full height instead of dividing by zero.
    ''' </summary>
    Public Property CurrentValue() As Integer
        Get
            Return iCurrent
        End Get

        Set(ByVal Value As Integer)
            iCurrent = Value
            If MaxValue = 0 Then
                imgBackground.Height = imgStatus.Height
            Else
                imgBackground.Height = imgStatus.Height - CInt(Value * (imgStatus.Height / MaxValue))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The flag is set before the thread check. Only when a thread exists is it aborted and the
    ''' window closed.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _bCancel = True
        If Not IsNothing(_oUpdateThread) Then
            _oUpdateThread.Abort()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The job runs as a background thread, so it does not keep the process alive. Its below-normal
    ''' priority leaves the window responsive.
    ''' </summary>
    Private Sub frmUpdaterProgressBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _oUpdateThread = New Thread(AddressOf _UpdateFilesJob)

        _oUpdateThread.Name = "Ws Update thread"
        _oUpdateThread.IsBackground = True
        _oUpdateThread.Priority = ThreadPriority.BelowNormal

        _oUpdateThread.Start()
    End Sub

    ''' <summary>
    ''' If any step throws, a critical message box is shown. The Finally block asks for the window
    ''' to close whether the job succeeded or not.
    ''' </summary>
    Private Sub _UpdateFilesJob()
        Try
            Dim oWebService As ws.LorbeNorWS
            Dim oList As ArrayList
            Dim oDirectory As DirectoryInfo

            oWebService = WebService.GetWebService()

            oList = New ArrayList
            oDirectory = New DirectoryInfo(".")

            _AddFiles(oDirectory, oList)

            ' ToArray with the element type builds a typed array, which is then cast to
            ' FileSizeDate(). The string that CurrentFiles returns is used as the download
            ' address, and the service's own Url decides whether plain http is accepted.
            _Download(oWebService.CurrentFiles(CType(oList.ToArray(GetType(LorbeNor.ws.FileSizeDate)), LorbeNor.ws.FileSizeDate())), oWebService.Url)
            oWebService.Dispose()
            oWebService = Nothing
        Catch oEx As Exception
            _MsgBox(oEx.Message, MsgBoxStyle.Critical, "Error while updating")
        Finally
            _Close()
        End Try
    End Sub

    ' The update thread hands the closing to the window's own thread; a window already closed takes none.
    Private Sub _Close()
        If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    ' Message boxes of the update thread are shown on the window's own thread, which owns the window they disable.
    Private Function _MsgBox(ByVal vsPrompt As String, Optional ByVal viButtons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal vsTitle As String = Nothing) As MsgBoxResult
        If Not Me.IsHandleCreated Then Return MsgBox(vsPrompt, viButtons, vsTitle)
        Return CType(Me.Invoke(New Func(Of MsgBoxResult)(Function() MsgBox(vsPrompt, viButtons, vsTitle))), MsgBoxResult)
    End Function

    ''' <summary>
    ''' Walks depth-first through the folders and appends to the one shared list. Only the bare file
    ''' name is recorded, without its folder.
    ''' </summary>
    Private Sub _AddFiles(ByVal voDirectory As DirectoryInfo, ByVal voList As ArrayList)
        Dim oFile As FileInfo
        Dim oFileSizeDate As ws.FileSizeDate

        For Each oFile In voDirectory.GetFiles
            oFileSizeDate = New LorbeNor.ws.FileSizeDate
            oFileSizeDate.FileName = oFile.Name
            oFileSizeDate.Size = oFile.Length
            ' The last write time is stored as CreatedDate. The download later writes that field
            ' back as the last write time, so the two stay aligned.
            oFileSizeDate.CreatedDate = oFile.LastWriteTime
            voList.Add(oFileSizeDate)
        Next oFile

        Dim oSubDir As DirectoryInfo

        For Each oSubDir In voDirectory.GetDirectories
            _AddFiles(oSubDir, voList)
        Next oSubDir
    End Sub

    Private Sub _Download(ByVal vsUrl As String, ByVal vsServiceUrl As String)
        Dim oMemoryStream As MemoryStream
        Dim oBuffer As Byte()
        Dim iRead As Integer
        Dim oWriter As BinaryWriter
        Dim oWebResponse As WebResponse

        ' The buffer holds 1 KB. iRead starts at 1 so the read loop runs at least once.
        oBuffer = New Byte(1023) {}
        iRead = 1

        Try
            Dim oWebRequest As System.Net.WebRequest
            Dim oReadStream As BufferedStream

            ' The files come over https; plain http only from a service itself reached over plain http
            ' (such as the stand-in that UpdateServiceUrl names in LorbeNor.exe.config).
            If Not (vsUrl.StartsWith("https://") OrElse vsUrl.StartsWith("http://") AndAlso vsServiceUrl.StartsWith("http://")) Then
                ' A reply that is not an accepted URL is shown as text, and nothing is downloaded.
                ' In the test, AndAlso binds tighter than OrElse.
                _MsgBox(vsUrl, MsgBoxStyle.Exclamation, "Server message")
                Return
            End If

            oWebRequest = WebRequest.Create(vsUrl)
            oWebRequest.Timeout = 20000

            oWebResponse = oWebRequest.GetResponse
            oWebRequest = Nothing

            ' Only octet-stream responses are read. Upper-casing both sides makes the match
            ' case-insensitive.
            If oWebResponse.ContentType.ToUpper.IndexOf("application/octetstream".ToUpper) <> -1 Then
                oReadStream = New BufferedStream(oWebResponse.GetResponseStream)
                Me.MaxValue = CType(oWebResponse.ContentLength, Integer)

                oMemoryStream = New MemoryStream

                ' The loop ends when Read returns 0. That last pass writes and posts zero bytes,
                ' which changes nothing.
                Do While iRead > 0
                    iRead = oReadStream.Read(oBuffer, 0, oBuffer.Length)
                    oMemoryStream.Write(oBuffer, 0, iRead)

                    ' The bar is moved on the window's own thread, which keeps drawing it meanwhile.
                    If Me.IsHandleCreated Then Me.BeginInvoke(New Action(Of Integer)(Sub(viRead As Integer) Me.CurrentValue += viRead), iRead)

                    If _bCancel = True Then
                        _Close()
                    End If
                Loop
            End If

            Dim oDeserializer As XmlSerializer
            Dim oResults As FileSizeDate()

            oDeserializer = New XmlSerializer(GetType(FileSizeDate()))
            ' Writing left the position at the end of the stream, so it must be rewound before the
            ' deserializer can read the data.
            oMemoryStream.Seek(0, SeekOrigin.Begin)

            oResults = CType(oDeserializer.Deserialize(oMemoryStream), FileSizeDate())

            ' If the window has already been hidden or closed, for example through cancel, no
            ' files are written.
            If Me.Visible = True Then
                Dim oFile As FileSizeDate
                Dim sFilePath As String

                For Each oFile In oResults
                    ' FolderAndFileName is appended straight to StartupPath, with no separator
                    ' added.
                    sFilePath = Application.StartupPath & oFile.FolderAndFileName

                    Try
                        If oFile.Folder.Length > 0 AndAlso Not Directory.Exists(Application.StartupPath & oFile.Folder) Then
                            System.IO.Directory.CreateDirectory(Application.StartupPath & oFile.Folder)
                        End If

                        If File.Exists(sFilePath) Then
                            ' Clearing the attributes removes read-only, so FileMode.Create can
                            ' overwrite the file and truncate it.
                            File.SetAttributes(sFilePath, FileAttributes.Normal)
                        End If

                        oWriter = New BinaryWriter(File.Open(sFilePath, FileMode.Create))
                        oWriter.Write(oFile.GetData)

                    Catch oEx As UnauthorizedAccessException
                        ' A file that cannot be written keeps its date and the other files go on.
                        Continue For
                    Catch oEx As Exception
                        ' Any other write error shows its message and asks for the window to
                        ' close.
                        _MsgBox(oEx.Message)
                        _Close()
                    Finally
                        If Not IsNothing(oWriter) Then
                            oWriter.Close()
                        End If
                    End Try

                    ' Puts the server's date back on the file, so the next scan reports that same
                    ' date.
                    File.SetLastWriteTime(sFilePath, oFile.CreatedDate)
                Next
            End If

        Catch oEx As Exception
            ' Cancel asks for the window to close right away. Either way, the caller's Finally
            ' block closes it afterwards.
            If _MsgBox(oEx.Message, MsgBoxStyle.OkCancel, "Cannot download files from updater") = MsgBoxResult.Cancel Then
                _Close()
            End If
        Finally
            ' The stream and the response are closed whether or not the download finished.
            If Not IsNothing(oMemoryStream) Then
                oMemoryStream.Close()
            End If
            If Not IsNothing(oWebResponse) Then
                oWebResponse.Close()
            End If
        End Try
    End Sub
End Class
