''' <summary>
''' The update service jobs through the client of WebService.GetWebService, against the stand-in
''' under stubs/ (its build output, with the notes.xml and release/ it serves).
''' </summary>
Public Class Issue5Tests
    ''' <summary>
    ''' Climbs four folders up from the test output to the stub project's build folder, where
    ''' UpdateStub.exe and its release folder are.
    ''' </summary>
    Private Shared ReadOnly STUB_FOLDER As String = Path.GetFullPath(Path.Combine(System.Windows.Forms.Application.StartupPath, "..", "..", "..", "..", "stubs", "bin", "Debug", "net48"))

    ''' <summary>
    ''' Starts UpdateStub.exe on a free port and points the program's client at it.
    ''' </summary>
    Private Function _StartStub(ByRef roStub As Process) As ws.LorbeNorWS
        ' Port 0 lets the system choose a free loopback port. The listener is stopped so that the
        ' stub process can bind that port.
        Dim loListener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        loListener.Start()
        Dim liPort As Integer = CType(loListener.LocalEndpoint, System.Net.IPEndPoint).Port
        loListener.Stop()
        roStub = Process.Start(New ProcessStartInfo(Path.Combine(STUB_FOLDER, "UpdateStub.exe"), liPort.ToString) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the stub writes its first line, so no call is sent before that.
        roStub.StandardOutput.ReadLine()
        Dim loWs As ws.LorbeNorWS = WebService.GetWebService()
        ' The client from GetWebService is kept, and only its URL is pointed at the local port.
        loWs.Url = "http://127.0.0.1:" & liPort & "/ws.asmx"
        Return loWs
    End Function

    <Fact>
    Public Sub UpdateNoteGivesTheNotesNewerThanTheDate()
        Dim loStub As Process = Nothing
        Try
            Dim loWs As ws.LorbeNorWS = _StartStub(loStub)
            ' Notes dated after the given date are returned. A date after the newest note gives
            ' the "No patch notes since" answer instead.
            Dim lsNotes As String = loWs.UpdateNote(#11/1/2026#, "en", "2.3")
            Assert.Contains("2026-12-01" & vbCrLf & "Export for forums", lsNotes)
            Assert.DoesNotContain("2026-10-02", lsNotes)
            Assert.StartsWith("No patch notes since", loWs.UpdateNote(#12/2/2026#, "en", "2.3"))
        Finally
            ' Killing in Finally ends the stub even when an assert fails. The ?. covers a start
            ' that failed and left the variable Nothing.
            loStub?.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CurrentFilesListsAChangedFileAndDeliversIt()
        Dim loStub As Process = Nothing
        Try
            Dim loWs As ws.LorbeNorWS = _StartStub(loStub)
            Dim loRelease As New DirectoryInfo(Path.Combine(STUB_FOLDER, "release"))
            ' The list as frmUpdaterProgressBar._AddFiles makes it: name, size and date, no folder.
            Dim loList As ws.FileSizeDate() = loRelease.GetFiles("*", SearchOption.AllDirectories).Select(Function(o) New ws.FileSizeDate With {.FileName = o.Name, .Size = o.Length, .CreatedDate = o.LastWriteTime}).ToArray()
            ' A list identical to the release folder is answered with the up-to-date message.
            Assert.Equal("Your version is up to date: no file has changed.", loWs.CurrentFiles(loList))

            ' A size of 0 makes update.txt differ from the release. CurrentFiles then returns a
            ' URL whose body is an XML array holding only that file.
            loList.First(Function(o) o.FileName = "update.txt").Size = 0
            Dim loResponse As System.Net.WebResponse = System.Net.WebRequest.Create(loWs.CurrentFiles(loList)).GetResponse()
            Assert.Equal("application/octetstream", loResponse.ContentType)
            Dim loFile As FileSizeDate = Assert.Single(CType(New System.Xml.Serialization.XmlSerializer(GetType(FileSizeDate())).Deserialize(loResponse.GetResponseStream()), FileSizeDate()))
            ' The name is given relative to the release folder, with a leading backslash.
            Assert.Equal("\update.txt", loFile.FolderAndFileName)
            Assert.Equal(File.ReadAllBytes(Path.Combine(loRelease.FullName, "update.txt")), loFile.GetData())
        Finally
            loStub?.Kill()
        End Try
    End Sub
End Class
