Imports PriraFen

Public Class WebService
    Public Shared Function GetWebService() As ws.LorbeNorWS
        ' Uses the system's default proxy settings for every web service call.
        Dim oWs As New ws.LorbeNorWS
        oWs.Proxy = System.Net.WebProxy.GetDefaultProxy()
        Return oWs
    End Function
End Class
