''' <summary>
''' The self-updater's window (frmUpdaterProgressBar, as `LorbeNor.exe Update` shows it) against the
''' stand-in under stubs/, with cross-thread control access checked as under a debugger, and the
''' transport of the update service client.
''' </summary>
Public Class Issue5UpdateTests
    Private Shared ReadOnly STUB_FOLDER As String = Path.GetFullPath(Path.Combine(System.Windows.Forms.Application.StartupPath, "..", "..", "..", "..", "stubs", "bin", "Debug", "net48"))
    Private Const FILE_NAME As String = "Issue5UpdateTests.txt"

    Private Function _FreePort() As Integer
        Dim loListener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        loListener.Start()
        Dim liPort As Integer = CType(loListener.LocalEndpoint, System.Net.IPEndPoint).Port
        loListener.Stop()
        Return liPort
    End Function

    ''' <summary>
    ''' Runs a window (vsRun: a member of UpdaterRun) in an application domain of its own, whose
    ''' config file names the service (UpdateServiceUrl) as LorbeNor.exe.config does for the program.
    ''' </summary>
    Private Function _RunUpdater(ByVal vsServiceUrl As String, Optional ByVal vsRun As String = "Run") As Object
        Dim lsConfig As String = Path.GetTempFileName()
        Dim loDomain As AppDomain = Nothing
        Try
            File.WriteAllText(lsConfig, "<?xml version=""1.0"" encoding=""utf-8""?><configuration><appSettings><add key=""UpdateServiceUrl"" value=""" & vsServiceUrl & """ /></appSettings></configuration>")
            loDomain = AppDomain.CreateDomain("Issue5UpdateTests", Nothing, New AppDomainSetup With {.ApplicationBase = System.Windows.Forms.Application.StartupPath, .ConfigurationFile = lsConfig})
            Dim loRun As UpdaterRun = CType(loDomain.CreateInstanceAndUnwrap(GetType(UpdaterRun).Assembly.FullName, GetType(UpdaterRun).FullName), UpdaterRun)
            Return CallByName(loRun, vsRun, CallType.Method)
        Finally
            If loDomain IsNot Nothing Then AppDomain.Unload(loDomain)
            File.Delete(lsConfig)
        End Try
    End Function

    ''' <summary>
    ''' Shows the updater window until it closes, with cross-thread control access checked, closing
    ''' each message box it shows.
    ''' </summary>
    Public Class UpdaterRun
        Inherits MarshalByRefObject

        <Serializable>
        Public Class Result
            ''' <summary>False when the window did not close within 30 seconds and the run closed it.</summary>
            Public ClosedItself As Boolean = True
            Public Boxes As New List(Of String)
            Public MaxValue As Integer
            Public CurrentValue As Integer
            Public CoverHeight As Integer
            Public BarHeight As Integer
        End Class

        ''' <summary>
        ''' Mono's web services client puts a configuration system of its own in place, which reads
        ''' the config of the entry assembly (LorbeNor.exe for the program, none here); the client
        ''' one, which reads this domain's config file, is put back once that is done.
        ''' </summary>
        Private Sub _Setup()
            Dim loManager As Type = Type.GetType("System.Configuration.ConfigurationManager, System.Configuration, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")
            Call New ws.LorbeNorWS().Dispose()
            loManager.GetField("configSystem", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).SetValue(Nothing, Activator.CreateInstance(loManager.Assembly.GetType("System.Configuration.ClientConfigurationSystem"), True))
            Windows.Forms.Control.CheckForIllegalCrossThreadCalls = True
        End Sub

        ''' <summary>
        ''' Tools > Updates: the text of the patch-note box once the download thread has set it
        ''' (within 30 seconds), or "" when the window closed before.
        ''' </summary>
        Public Function PatchNotes() As String
            Dim lsNotes As String = ""
            Dim ldtEnd As Date = Now.AddSeconds(30)
            _Setup()
            Using loForm As New frmUpdate, loTimer As New Windows.Forms.Timer With {.Interval = 100}
                Dim loBox As Windows.Forms.Control = loForm.Controls.Find("txtPathNotes", True)(0)
                AddHandler loTimer.Tick, Sub()
                                             If loBox.Text.Length > 0 AndAlso loBox.Text <> "Downloading patch note..." Then lsNotes = loBox.Text
                                             If lsNotes.Length > 0 OrElse Now > ldtEnd Then loForm.Close()
                                         End Sub
                loTimer.Start()
                loForm.ShowDialog()
                loTimer.Stop()
            End Using
            Return lsNotes
        End Function

        Public Function Run() As Result
            Dim loResult As New Result
            Dim ldtEnd As Date = Now.AddSeconds(30)
            Dim loSeen As New List(Of Windows.Forms.Form)
            _Setup()
            Using loForm As New frmUpdaterProgressBar, loTimer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler loTimer.Tick, Sub()
                                             Try
                                                 For Each loBox As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().ToArray()
                                                     If loBox.GetType().Name = "MessageBoxForm" AndAlso Not loSeen.Contains(loBox) Then
                                                         loSeen.Add(loBox)
                                                         loResult.Boxes.Add(loBox.Text)
                                                         loBox.BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf loBox.Close))
                                                     End If
                                                 Next
                                             Catch ex As InvalidOperationException
                                                 ' The list of open windows changed meanwhile; the next tick looks again.
                                             End Try
                                             If Now > ldtEnd Then
                                                 loResult.ClosedItself = False
                                                 loForm.Close()
                                             End If
                                         End Sub
                loTimer.Start()
                loForm.ShowDialog()
                loTimer.Stop()
                loResult.MaxValue = loForm.MaxValue
                loResult.CurrentValue = loForm.CurrentValue
                loResult.CoverHeight = loForm.Controls("imgBackground").Height
                loResult.BarHeight = loForm.Controls("imgStatus").Height
            End Using
            Return loResult
        End Function
    End Class

    <Fact>
    Public Sub UpdaterDownloadsAChangedFileMovesTheBarAndClosesItself()
        Dim lsData As String = Path.Combine(Path.GetTempPath(), "Issue5UpdateTests-" & Guid.NewGuid().ToString("N"))
        Dim lsTarget As String = Path.Combine(System.Windows.Forms.Application.StartupPath, FILE_NAME)
        Dim loStub As Process = Nothing
        Try
            ' A release of one changed file, several times the updater's 1 KB read.
            Directory.CreateDirectory(Path.Combine(lsData, "release"))
            Dim loData As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, Enumerable.Range(1, 800).Select(Function(i) "Line " & i)))
            File.WriteAllBytes(Path.Combine(lsData, "release", FILE_NAME), loData)
            Dim liPort As Integer = _FreePort()
            loStub = Process.Start(New ProcessStartInfo(Path.Combine(STUB_FOLDER, "UpdateStub.exe"), liPort & " """ & lsData & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            loStub.StandardOutput.ReadLine()

            Dim loResult As UpdaterRun.Result = CType(_RunUpdater("http://127.0.0.1:" & liPort & "/ws.asmx"), UpdaterRun.Result)
            Assert.True(loResult.ClosedItself, "The updater window did not close itself.")
            Assert.Empty(loResult.Boxes)
            Assert.Equal(loData, File.ReadAllBytes(lsTarget))
            ' The bar reached its end: the whole answer was counted and the cover moved off the bar.
            Assert.True(loResult.MaxValue > 1024)
            Assert.Equal(loResult.MaxValue, loResult.CurrentValue)
            Assert.True(loResult.CoverHeight < loResult.BarHeight)
        Finally
            loStub?.Kill()
            File.Delete(lsTarget)
            Directory.Delete(lsData, True)
        End Try
    End Sub

    <Fact>
    Public Sub UpdaterWithoutAServerTellsTheErrorAndClosesItself()
        ' Nothing listens on the port: the service call fails on the update thread.
        Dim loResult As UpdaterRun.Result = CType(_RunUpdater("http://127.0.0.1:" & _FreePort() & "/ws.asmx"), UpdaterRun.Result)
        Assert.True(loResult.ClosedItself, "The updater window did not close itself.")
        Assert.Equal(New String() {"Error while updating"}, loResult.Boxes.ToArray())
    End Sub

    <Fact>
    Public Sub UpdatesWindowShowsThePatchNotes()
        Dim lsConfig As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "config.xml")
        Dim loConfig As Byte() = If(File.Exists(lsConfig), File.ReadAllBytes(lsConfig), Nothing)
        Dim loStub As Process = Nothing
        Try
            Dim liPort As Integer = _FreePort()
            loStub = Process.Start(New ProcessStartInfo(Path.Combine(STUB_FOLDER, "UpdateStub.exe"), liPort.ToString) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            loStub.StandardOutput.ReadLine()
            ' The notes of the month before today, from the stand-in's notes.xml, or its answer that there are none.
            Dim lsNotes As String = CStr(_RunUpdater("http://127.0.0.1:" & liPort & "/ws.asmx", "PatchNotes"))
            Assert.True(lsNotes.StartsWith("No patch notes since") OrElse lsNotes Like "####-##-##*", lsNotes)
        Finally
            loStub?.Kill()
            ' Opening the window saves the date of the check in config.xml; the file is put back.
            If loConfig Is Nothing Then File.Delete(lsConfig) Else File.WriteAllBytes(lsConfig, loConfig)
        End Try
    End Sub

    <Fact>
    Public Sub ServiceClientSendsItsCallsOverHttps()
        ' Login and Subscribe send an email and a password: the client's own URL is https.
        Using loWs As New ws.LorbeNorWS
            Assert.StartsWith("https://", loWs.Url)
        End Using
    End Sub
End Class
