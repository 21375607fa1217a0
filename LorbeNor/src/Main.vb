Imports System.Globalization
Imports PriraFen
Imports System.Threading

Module Main
    Dim _mtx As Mutex
    Dim _oLock As IO.FileStream

    Private Sub _StartLorbeNor(ByVal voIdSession As Guid)
        Database.PreLoadXml(False)

        Current.LoadLang()
        ' The main window opens whether or not setup completes.
        If Database.LastAccount().Count = 0 Then
            Dim newSetup As New frmSetup
            newSetup.ShowDialog()
        End If

        Dim f As New frmMain
        Application.Run(f)
    End Sub

    Private Function _LockInstance() As Boolean
        Try
            _oLock = New IO.FileStream(Application.StartupPath & "\LorbeNor.lock", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            ' A copy that is closing, such as the updater that starts the program again, may still
            ' hold the lock: it is asked for again for five seconds before this copy gives up.
            For liTry As Integer = 1 To 20
                Try
                    _oLock.Lock(0, 1)
                    Return True
                Catch ex As IO.IOException
                    Thread.Sleep(250)
                End Try
            Next
            Return False
        Catch ex As IO.IOException
            Return False
        End Try
    End Function

    <STAThread()>
    Public Sub Main(ByVal arg() As String)
        Dim oIdSession As Guid
        Try
            _mtx = New Mutex(False, "LorbeNor.com")
            GC.KeepAlive(_mtx)

            ' False means another process holds this named mutex, so this copy exits. Mono keeps a
            ' named mutex inside its process, so a lock on a file beside the exe, which another
            ' process cannot take, is held as well.
            If _mtx.WaitOne(0, False) AndAlso _LockInstance() Then
                ' Set before any data loads, so culture-sensitive parsing ignores the user's
                ' regional settings.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

                ' True skips startup entirely.
                If Not Updater.CheckForUpdate(arg) Then
                    _StartLorbeNor(oIdSession)
                End If
            Else
                MsgBox("Another instance of LorbeNor is already running.")
            End If

            GC.Collect(GC.GetGeneration(_mtx))
        Catch ex As Exception
            [Global].LogError("Error in application startup", ex)
            MsgBox("Error has occur, check on http://www.guildtools.example for lastest version of the tool." & ControlChars.CrLf & ex.Message)
        End Try
    End Sub
End Module
