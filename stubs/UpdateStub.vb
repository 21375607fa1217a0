' Stand-in for the update web service (ws.LorbeNorWS): SOAP 1.1 UpdateNote and CurrentFiles on 127.0.0.1, and the changed files at the URL CurrentFiles answers.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' The shape that frmUpdaterProgressBar._Download reads with XmlSerializer as LorbeNor.FileSizeDate().
''' </summary>
Public Class FileSizeDate
    Public FileName As String
    Public Folder As String
    Public Size As Long
    Public CreatedDate As Date
    Public Base64Data As String
End Class

Module UpdateStub
    Private Const WS_NAMESPACE As String = "http://update.lorbenor.example"
    Private Const SOAP_NAMESPACE As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const DEFAULT_PORT As Integer = 8731

    Private _sDataFolder As String
    Private ReadOnly _oDownloads As New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' UpdateStub.exe [port] [data folder]: the data folder holds notes.xml and release/ and is the
    ''' program's own folder by default (the build copies them there).
    ''' </summary>
    Public Sub Main(ByVal vsArgs() As String)
        Dim iPort As Integer = If(vsArgs.Length > 0, Integer.Parse(vsArgs(0)), DEFAULT_PORT)
        _sDataFolder = Path.GetFullPath(If(vsArgs.Length > 1, vsArgs(1), AppDomain.CurrentDomain.BaseDirectory))

        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & iPort & "/")
        oListener.Start()
        Console.WriteLine("Update service stand-in at http://127.0.0.1:{0}/ws.asmx, data in {1}", iPort, _sDataFolder)
        Do
            ThreadPool.QueueUserWorkItem(AddressOf _Handle, oListener.GetContext())
        Loop
    End Sub

    Private Sub _Handle(ByVal voState As Object)
        Dim oContext As HttpListenerContext = DirectCast(voState, HttpListenerContext)
        Dim sPath As String = oContext.Request.Url.AbsolutePath
        Try
            Console.WriteLine("{0} {1}", oContext.Request.HttpMethod, sPath)
            If oContext.Request.HttpMethod = "POST" Then
                _AnswerSoap(oContext)
            ElseIf sPath.StartsWith("/files/") Then
                _AnswerFiles(oContext, sPath.Substring("/files/".Length))
            Else
                _Write(oContext, 404, "text/plain", Encoding.UTF8.GetBytes("Not found"))
            End If
        Catch ex As Exception
            Console.WriteLine(ex)
            oContext.Response.Abort()
        End Try
    End Sub

#Region " SOAP "
    Private Sub _AnswerSoap(ByVal voContext As HttpListenerContext)
        Dim oNs As New XmlNamespaceManager(New NameTable)
        oNs.AddNamespace("soap", SOAP_NAMESPACE)
        oNs.AddNamespace("u", WS_NAMESPACE)
        Dim sMethod As String = "Unknown"
        Dim sResult As String
        Try
            Dim oDoc As New XmlDocument
            oDoc.Load(voContext.Request.InputStream)
            Dim oCall As XmlElement = DirectCast(oDoc.SelectSingleNode("/soap:Envelope/soap:Body/u:*", oNs), XmlElement)
            If oCall Is Nothing Then Throw New ArgumentException("The SOAP body holds no call in " & WS_NAMESPACE & ".")
            sMethod = oCall.LocalName
            Select Case sMethod
                Case "UpdateNote"
                    sResult = _UpdateNote(XmlConvert.ToDateTime(oCall.SelectSingleNode("u:vdtDateLastUpdate", oNs).InnerText, XmlDateTimeSerializationMode.Local),
                                          oCall.SelectSingleNode("u:vsLanguage", oNs)?.InnerText)
                Case "CurrentFiles"
                    sResult = _CurrentFiles(oCall.SelectNodes("u:oFileSizeDates/u:FileSizeDate", oNs), oNs, "http://" & voContext.Request.Url.Authority)
                Case Else
                    Throw New NotSupportedException(sMethod & " is not served by this stand-in.")
            End Select
        Catch ex As Exception
            Console.WriteLine(ex)
            _Write(voContext, 500, "text/xml; charset=utf-8", _Envelope(Nothing, ex.Message))
            Return
        End Try
        _Write(voContext, 200, "text/xml; charset=utf-8", _Envelope(sMethod, sResult))
    End Sub

    ''' <summary>
    ''' A document/literal wrapped answer (vsMethod & "Response" holding vsMethod & "Result"), or a
    ''' soap:Fault when vsMethod is Nothing. Carriage returns are kept as &amp;#xD; for the text box.
    ''' </summary>
    Private Function _Envelope(ByVal vsMethod As String, ByVal vsText As String) As Byte()
        Dim oStream As New MemoryStream
        Dim oSettings As New XmlWriterSettings With {.Encoding = New UTF8Encoding(False), .NewLineHandling = NewLineHandling.Entitize}
        Using oWriter As XmlWriter = XmlWriter.Create(oStream, oSettings)
            oWriter.WriteStartElement("soap", "Envelope", SOAP_NAMESPACE)
            oWriter.WriteStartElement("Body", SOAP_NAMESPACE)
            If vsMethod Is Nothing Then
                oWriter.WriteStartElement("Fault", SOAP_NAMESPACE)
                oWriter.WriteElementString("faultcode", "", "soap:Server")
                oWriter.WriteElementString("faultstring", "", vsText)
            Else
                oWriter.WriteStartElement(vsMethod & "Response", WS_NAMESPACE)
                oWriter.WriteElementString(vsMethod & "Result", WS_NAMESPACE, vsText)
            End If
            oWriter.WriteEndDocument()
        End Using
        Return oStream.ToArray()
    End Function
#End Region

#Region " Members "
    ''' <summary>
    ''' The notes of notes.xml dated after vdtSince in the language, newest first; English when the
    ''' file has no note at all in that language.
    ''' </summary>
    Private Function _UpdateNote(ByVal vdtSince As Date, ByVal vsLanguage As String) As String
        Dim oDoc As New XmlDocument
        oDoc.Load(Path.Combine(_sDataFolder, "notes.xml"))
        Dim oNotes As List(Of XmlElement) = oDoc.SelectNodes("/Notes/Note").Cast(Of XmlElement)().ToList()
        Dim sLanguage As String = If(vsLanguage, "en")
        If Not oNotes.Any(Function(o) String.Equals(o.GetAttribute("language"), sLanguage, StringComparison.OrdinalIgnoreCase)) Then sLanguage = "en"

        Dim oText As New StringBuilder
        For Each oNote As XmlElement In oNotes.Where(Function(o) String.Equals(o.GetAttribute("language"), sLanguage, StringComparison.OrdinalIgnoreCase) AndAlso _NoteDate(o) > vdtSince).OrderByDescending(AddressOf _NoteDate)
            If oText.Length > 0 Then oText.Append(vbCrLf)
            oText.Append(_NoteDate(oNote).ToString("yyyy-MM-dd")).Append(vbCrLf)
            For Each sLine As String In oNote.InnerText.Split(ControlChars.Lf)
                If sLine.Trim.Length > 0 Then oText.Append(sLine.Trim).Append(vbCrLf)
            Next
        Next
        If oText.Length = 0 Then Return "No patch notes since " & vdtSince.ToString("yyyy-MM-dd") & "."
        Return oText.ToString()
    End Function

    Private Function _NoteDate(ByVal voNote As XmlElement) As Date
        Return XmlConvert.ToDateTime(voNote.GetAttribute("date"), XmlDateTimeSerializationMode.Local)
    End Function

    ''' <summary>
    ''' A release file is unchanged when the client lists it with the same name, size and date (to
    ''' 2 seconds). The client may leave Folder out; such an entry then matches by name in any folder.
    ''' </summary>
    Private Function _CurrentFiles(ByVal voClientFiles As XmlNodeList, ByVal voNs As XmlNamespaceManager, ByVal vsBaseUrl As String) As String
        Dim sRelease As String = Path.Combine(_sDataFolder, "release")
        Dim oChanged As New List(Of String)
        For Each sFile As String In Directory.GetFiles(sRelease, "*", SearchOption.AllDirectories)
            Dim oInfo As New FileInfo(sFile)
            Dim bSame As Boolean = False
            For Each oClient As XmlElement In voClientFiles
                Dim sFolder As String = _NormalFolder(oClient.SelectSingleNode("u:Folder", voNs)?.InnerText)
                If String.Equals(oClient.SelectSingleNode("u:FileName", voNs)?.InnerText, oInfo.Name, StringComparison.OrdinalIgnoreCase) _
                    AndAlso (sFolder.Length = 0 OrElse String.Equals(sFolder, _Folder(sRelease, oInfo), StringComparison.OrdinalIgnoreCase)) _
                    AndAlso Long.Parse(oClient.SelectSingleNode("u:Size", voNs).InnerText) = oInfo.Length _
                    AndAlso Math.Abs((XmlConvert.ToDateTime(oClient.SelectSingleNode("u:CreatedDate", voNs).InnerText, XmlDateTimeSerializationMode.Utc) - oInfo.LastWriteTimeUtc).TotalSeconds) < 2 Then
                    bSame = True
                    Exit For
                End If
            Next
            If Not bSame Then oChanged.Add(sFile)
        Next
        If oChanged.Count = 0 Then Return "Your version is up to date: no file has changed."

        Dim sToken As String = Guid.NewGuid().ToString("N")
        SyncLock _oDownloads
            _oDownloads(sToken) = oChanged
        End SyncLock
        Return vsBaseUrl & "/files/" & sToken
    End Function

    ''' <summary>
    ''' The files of one CurrentFiles answer as an XmlSerializer array of FileSizeDate.
    ''' </summary>
    Private Sub _AnswerFiles(ByVal voContext As HttpListenerContext, ByVal vsToken As String)
        Dim oFiles As List(Of String) = Nothing
        SyncLock _oDownloads
            _oDownloads.TryGetValue(vsToken, oFiles)
        End SyncLock
        If oFiles Is Nothing Then
            _Write(voContext, 404, "text/plain", Encoding.UTF8.GetBytes("No such download"))
            Return
        End If

        Dim sRelease As String = Path.Combine(_sDataFolder, "release")
        Dim oResults As FileSizeDate() = oFiles.Select(Function(s) New FileInfo(s)).Select(Function(o) New FileSizeDate With {
            .FileName = o.Name, .Folder = _Folder(sRelease, o), .Size = o.Length, .CreatedDate = o.LastWriteTime,
            .Base64Data = Convert.ToBase64String(File.ReadAllBytes(o.FullName))}).ToArray()
        Dim oStream As New MemoryStream
        Call New XmlSerializer(GetType(FileSizeDate())).Serialize(oStream, oResults)
        _Write(voContext, 200, "application/octetstream", oStream.ToArray())
    End Sub

    ''' <summary>
    ''' The folder of a release file as the client joins it to its own folder: "" or "\sub\dir".
    ''' </summary>
    Private Function _Folder(ByVal vsRelease As String, ByVal voInfo As FileInfo) As String
        Return _NormalFolder(voInfo.DirectoryName.Substring(vsRelease.Length))
    End Function

    Private Function _NormalFolder(ByVal vsFolder As String) As String
        Dim sFolder As String = If(vsFolder, "").Replace("/"c, "\"c).Trim("\"c)
        Return If(sFolder.Length = 0, "", "\" & sFolder)
    End Function
#End Region

    Private Sub _Write(ByVal voContext As HttpListenerContext, ByVal viStatus As Integer, ByVal vsContentType As String, ByVal voData() As Byte)
        voContext.Response.StatusCode = viStatus
        voContext.Response.ContentType = vsContentType
        voContext.Response.ContentLength64 = voData.Length
        voContext.Response.OutputStream.Write(voData, 0, voData.Length)
        voContext.Response.Close()
    End Sub
End Module
