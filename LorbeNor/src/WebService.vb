Public Class WebService
    Public Shared Function GetWebService() As ws.LorbeNorWS
        ' Uses the system's default proxy settings for every web service call.
        Dim oWs As New ws.LorbeNorWS
        oWs.Proxy = System.Net.WebProxy.GetDefaultProxy()
        ' UpdateServiceUrl in the appSettings of LorbeNor.exe.config points the client at another
        ' server (such as the stand-in under stubs/); without it the URL of ws.LorbeNorWS stays.
        Dim sUrl As String = System.Configuration.ConfigurationSettings.AppSettings("UpdateServiceUrl")
        If Not String.IsNullOrEmpty(sUrl) Then oWs.Url = sUrl
        Return oWs
    End Function
End Class
