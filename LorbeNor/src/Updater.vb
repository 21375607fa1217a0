' Updates by relaunching under another name. Update copies the executable to APP_COPY_NAME and
' starts the copy with the argument "Update". The copy's CheckForUpdate sees that argument, shows
' the progress form, then starts LorbeNor.exe again.
Imports System.IO

Public Class Updater
    Private Const APP_NAME As String = "LorbeNor.exe"
    Public Const APP_COPY_NAME As String = "GWUpdate.exe"

    Public Shared Function Update() As Boolean
        Dim sPath As String = System.Windows.Forms.Application.StartupPath
        Dim sApp As String = sPath & "\" & APP_COPY_NAME

        ' File.Copy without overwrite throws if the target exists, so an old copy is removed
        ' first.
        If File.Exists(sApp) Then
            File.Delete(sApp)
        End If

        File.Copy(sPath & "\" & APP_NAME, sApp)

        Process.Start(sPath & "\" & APP_COPY_NAME, "Update")
        Application.Exit()
    End Function

    Public Shared Function CheckForUpdate(ByVal arg() As String) As Boolean
        If Not arg Is Nothing AndAlso arg.Length > 0 AndAlso arg(0) = "Update" Then
            Try
                Dim frm As New frmUpdaterProgressBar
                frm.ShowDialog()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error while updating")
            End Try

            Process.Start(Path.Combine(System.Windows.Forms.Application.StartupPath, APP_NAME))

            Return True
        End If
        Return False
    End Function
End Class
