' Appends exception reports to a text log. Inside a web request the file is mapped from that
' request with Server.MapPath; otherwise it is a file in the current working directory. Each
' report writes a separator, the raw URL when on the web, a timestamp, the optional message, then
' the exception message and stack trace, and an inner exception follows as its own report.
Imports System.IO
Imports System.Globalization
Imports System.Web

Public Class LogFile

    Public Shared Sub Log(ByVal voEx As Exception)
        LogFile.Log(Nothing, voEx)
    End Sub

    Public Shared Sub Log(ByVal vsMessages As String, ByVal voEx As Exception)
        Dim sw As StreamWriter = Nothing

        ' Any failure while opening or writing is swallowed, so logging never throws to the
        ' caller; Finally closes the writer, and closing flushes what was written.
        Try
            If Not HttpContext.Current Is Nothing Then
                ' We are in a web environment
                sw = New StreamWriter( _
                    HttpContext.Current.Server.MapPath("trace.txt"), _
                    True)
            Else
                ' We are running the application locally
                sw = New StreamWriter("trace.log", True)
            End If
            sw.WriteLine(Environment.NewLine + " ------------------------------------------- ")
            If Not HttpContext.Current Is Nothing Then
                sw.WriteLine(HttpContext.Current.Request.RawUrl)
            End If
            ' Invariant culture keeps the timestamp format the same whatever the machine's locale.
            sw.WriteLine(DateTime.Now.ToString(CultureInfo.InvariantCulture))
            If Not vsMessages Is Nothing Then
                sw.WriteLine(vsMessages)
            End If
            sw.WriteLine(voEx.Message)
            sw.WriteLine(voEx.StackTrace)
        Catch exp As Exception
            ' If we can't log let the error go !
        Finally
            If Not sw Is Nothing Then
                sw.Close()
            End If
        End Try

        ' This runs after the writer is closed, so the recursive call can reopen the same file;
        ' each level of the chain becomes a separate report headed "Inner Exception".
        If Not voEx.InnerException Is Nothing Then
            LogFile.Log("Inner Exception", voEx.InnerException)
        End If
    End Sub

End Class
