' Opens a web address in the system's default handler on a background thread.
Imports System.Runtime.InteropServices
Imports System.Threading


Public Class Link
    Private oThread As Thread
    Private sUrl As String

    ''' <summary>
    ''' Construction is the whole action: the thread starts at once, so the caller does not wait for
    ''' the browser to launch.
    ''' </summary>
    Public Sub New(ByVal vsUrl As String)
        sUrl = vsUrl
        oThread = New Thread(New ThreadStart(AddressOf _OpenLink))
        oThread.Start()
    End Sub

    Public Sub _OpenLink()
        ' The shell picks the program registered for the URL; under Linux xdg-open does.
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", sUrl) Else Process.Start(sUrl)
    End Sub

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Long, ByVal lpOperation As String, _
        ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
End Class
