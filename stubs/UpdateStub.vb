' Stand-in for the update web service (ws.LorbeNorWS): SOAP 1.1 UpdateNote and CurrentFiles on 127.0.0.1, and the changed files at the URL CurrentFiles answers.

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

    Private _sDataFolder As String

    ''' <summary>
    ''' UpdateStub.exe [port] [data folder]: the data folder holds notes.xml and release/ and is the
    ''' program's own folder by default (the build copies them there).
    ''' </summary>
    Public Sub Main(ByVal vsArgs() As String)
        Dim iPort As Integer = If(vsArgs.Length > 0, Integer.Parse(vsArgs(0)), 8731)
        _sDataFolder = Path.GetFullPath(If(vsArgs.Length > 1, vsArgs(1), AppDomain.CurrentDomain.BaseDirectory))

        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & iPort & "/")
        oListener.Start()
        Console.WriteLine("Update service stand-in at http://127.0.0.1:{0}/ws.asmx, data in {1}", iPort, _sDataFolder)
        Do
            Dim oContext As HttpListenerContext = oListener.GetContext()
            Try
                If oContext.Request.HttpMethod = "POST" Then
                    _AnswerSoap(oContext)
                Else
                    _AnswerFiles(oContext)
                End If
            Catch ex As Exception
                Console.WriteLine(ex)
                oContext.Response.Abort()
            End Try
        Loop
    End Sub

#Region " SOAP "
    ''' <summary>
    ''' Answers a UpdateNote or CurrentFiles call, or a soap:Fault with the error's message.
    ''' </summary>
    Private Sub _AnswerSoap(ByVal voContext As HttpListenerContext)
        Dim oNs As New XmlNamespaceManager(New NameTable)
        oNs.AddNamespace("soap", SOAP_NAMESPACE)
        oNs.AddNamespace("u", WS_NAMESPACE)
        Dim sMethod As String = Nothing
        Dim sResult As String
        Try
            Dim oDoc As New XmlDocument
            oDoc.Load(voContext.Request.InputStream)
            Dim oCall As XmlElement = DirectCast(oDoc.SelectSingleNode("/soap:Envelope/soap:Body/u:*", oNs), XmlElement)
            Select Case oCall.LocalName
                Case "UpdateNote"
                    sResult = _UpdateNote(XmlConvert.ToDateTime(oCall("vdtDateLastUpdate", WS_NAMESPACE).InnerText, XmlDateTimeSerializationMode.Local), oCall("vsLanguage", WS_NAMESPACE).InnerText)
                Case "CurrentFiles"
                    sResult = _CurrentFiles(oCall.SelectNodes("u:oFileSizeDates/u:FileSizeDate", oNs), "http://" & voContext.Request.Url.Authority)
                Case Else
                    Throw New NotSupportedException(oCall.LocalName & " is not served by this stand-in.")
            End Select
            sMethod = oCall.LocalName
        Catch ex As Exception
            sResult = ex.Message
        End Try
        _Write(voContext, If(sMethod Is Nothing, 500, 200), "text/xml; charset=utf-8", _Envelope(sMethod, sResult))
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
    ''' The notes of notes.xml in the language dated after vdtSince, newest first.
    ''' </summary>
    Private Function _UpdateNote(ByVal vdtSince As Date, ByVal vsLanguage As String) As String
        Dim oDoc As New XmlDocument
        oDoc.Load(Path.Combine(_sDataFolder, "notes.xml"))
        Dim oText As New StringBuilder
        For Each oNote As XmlElement In oDoc.SelectNodes("/Notes/Note").Cast(Of XmlElement)().Where(Function(o) o.GetAttribute("language") = vsLanguage AndAlso _NoteDate(o) > vdtSince).OrderByDescending(AddressOf _NoteDate)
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
    ''' A release file is unchanged when the client lists its name with the same size and date (to
    ''' 2 seconds; the client sends no folder). The URL of the others names them in its query.
    ''' </summary>
    Private Function _CurrentFiles(ByVal voClientFiles As XmlNodeList, ByVal vsBaseUrl As String) As String
        Dim sRelease As String = Path.Combine(_sDataFolder, "release")
        Dim oChanged As New List(Of String)
        For Each oInfo As FileInfo In New DirectoryInfo(sRelease).GetFiles("*", SearchOption.AllDirectories)
            If Not voClientFiles.Cast(Of XmlElement)().Any(Function(o) o("FileName", WS_NAMESPACE).InnerText = oInfo.Name _
                AndAlso Long.Parse(o("Size", WS_NAMESPACE).InnerText) = oInfo.Length _
                AndAlso Math.Abs((XmlConvert.ToDateTime(o("CreatedDate", WS_NAMESPACE).InnerText, XmlDateTimeSerializationMode.Utc) - oInfo.LastWriteTimeUtc).TotalSeconds) < 2) Then
                oChanged.Add("f=" & Uri.EscapeDataString(oInfo.FullName.Substring(sRelease.Length + 1)))
            End If
        Next
        If oChanged.Count = 0 Then Return "Your version is up to date: no file has changed."
        Return vsBaseUrl & "/files?" & String.Join("&", oChanged)
    End Function

    ''' <summary>
    ''' The release files named in the query as an XmlSerializer array of FileSizeDate, the folder
    ''' as the client joins it to its own: "" or "\sub".
    ''' </summary>
    Private Sub _AnswerFiles(ByVal voContext As HttpListenerContext)
        Dim sRelease As String = Path.Combine(_sDataFolder, "release")
        Dim oResults As FileSizeDate() = voContext.Request.QueryString.GetValues("f").Select(Function(s) New FileInfo(Path.Combine(sRelease, s))).Select(Function(o) New FileSizeDate With {
            .FileName = o.Name, .Folder = o.DirectoryName.Substring(sRelease.Length).Replace("/"c, "\"c), .Size = o.Length, .CreatedDate = o.LastWriteTime,
            .Base64Data = Convert.ToBase64String(File.ReadAllBytes(o.FullName))}).ToArray()
        Dim oStream As New MemoryStream
        Call New XmlSerializer(GetType(FileSizeDate())).Serialize(oStream, oResults)
        _Write(voContext, 200, "application/octetstream", oStream.ToArray())
    End Sub
#End Region

    Private Sub _Write(ByVal voContext As HttpListenerContext, ByVal viStatus As Integer, ByVal vsContentType As String, ByVal voData() As Byte)
        voContext.Response.StatusCode = viStatus
        voContext.Response.ContentType = vsContentType
        voContext.Response.ContentLength64 = voData.Length
        voContext.Response.OutputStream.Write(voData, 0, voData.Length)
        voContext.Response.Close()
    End Sub
End Module
