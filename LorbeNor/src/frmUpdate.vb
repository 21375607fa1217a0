Imports System.Threading

Public Class frmUpdate

    Public Sub New()
        MyBase.New()
        'L'appel est necessaire pour le Concepteur Windows Form
        InitializeComponent()
    End Sub

    Private Sub frmUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opening this window counts as an update check: the date is saved before the notes are
        ' fetched, so a failed download still records it.
        PriraFen.Database.CurrentConfig.LastUpdate = Now.Date
        PriraFen.Database.SaveConfig()
        Me.imgTopLeft.Image = PriraFen.ImageManager.GetImage("box_information_title")
        Me.imgTopCenter.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_title_top")
        Me.imgTopRight.Image = PriraFen.ImageManager.GetImage("box_information_title_right")
        Me.imgLeft.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_left")
        Me.imgRight.BackgroundImage = PriraFen.ImageManager.GetImage("box_information_right")
        Me.imgButtomLeft.Image = PriraFen.ImageManager.GetImage("box_main_c_bLeft")
        Me.imgBottom.BackgroundImage = PriraFen.ImageManager.GetImage("box_main_bot")
        Me.imgButtonRight.Image = PriraFen.ImageManager.GetImage("box_main_c_bRight")
        SetFormBaseColor(Me.Controls)

        Me.imgTitle.Image = PriraFen.ImageManager.GetImage("title_update")
        ' Fit the box to the title image; the designer size is only 170x8.
        Me.imgTitle.Width = Me.imgTitle.Image.Width
        Me.imgTitle.Height = Me.imgTitle.Image.Height

        Me.BackColor = BackColorBox
        Me.AutoScale = False
        Me.lblVersion.Text = Current.Version

        oDownloadThread = New Thread(AddressOf _DownloadPatchNote)
        oDownloadThread.Name = "Download patch note"
        oDownloadThread.Priority = ThreadPriority.BelowNormal
        ' Background, so a download still running does not keep the process alive after the window
        ' closes.
        oDownloadThread.IsBackground = True
        oDownloadThread.Start()
    End Sub
    Private oDownloadThread As Thread

    Private Sub _DownloadPatchNote()
        Try
            _ShowPatchNote("Downloading patch note...")
            Dim oWs As ws.LorbeNorWS = WebService.GetWebService

            ' Asks for notes from one month back.
            _ShowPatchNote(oWs.UpdateNote(Date.Now.AddMonths(-1), "en", "2.3"))
            oWs.Dispose()
            oWs = Nothing
        Catch ex As Exception
            _ShowPatchNote("Error while downloading patch note" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The download thread hands the text to the window's own thread; a window already closed takes none.
    ''' </summary>
    Private Sub _ShowPatchNote(ByVal vsText As String)
        If Me.IsHandleCreated Then Me.BeginInvoke(New Action(Of String)(Sub(vs As String) Me.txtPathNotes.Text = vs), vsText)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Updater.Update()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
