' Skins the report window when it loads, using ImageManager images for the frame and title and
' shared color and font settings. Its handlers pass link targets to Link and open the update form
' modally.
Imports PriraFen
Imports System.Drawing

Public Class frmReport
    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        imgTopLeft.Image = ImageManager.GetImage("box_information_title")
        imgTopCenter.BackgroundImage = ImageManager.GetImage("box_information_title_top")
        imgTopRight.Image = ImageManager.GetImage("box_information_title_right")
        imgLeft.BackgroundImage = ImageManager.GetImage("box_main_left")
        imgRight.BackgroundImage = ImageManager.GetImage("box_information_right")
        imgButtomLeft.Image = ImageManager.GetImage("box_main_c_bLeft")
        imgBottom.BackgroundImage = ImageManager.GetImage("box_main_bot")
        imgButtonRight.Image = ImageManager.GetImage("box_main_c_bRight")
        imgTitle.Image = ImageManager.GetImage("title_report")
        ' The title box is resized to its image's own pixel size, so swapping the title picture
        ' resizes the control.
        imgTitle.Width = imgTitle.Image.Width
        imgTitle.Height = imgTitle.Image.Height

        SetFormBaseColor(Me.Controls)
        Me.BackColor = BackColorBox
        ' All three link states are white, so the links keep one colour before, during and after a
        ' click.
        lnkEmail.ActiveLinkColor = Color.White
        lnkEmail.LinkColor = Color.White
        lnkEmail.VisitedLinkColor = Color.White
        lnkForum.ActiveLinkColor = Color.White
        lnkForum.LinkColor = Color.White
        lnkForum.VisitedLinkColor = Color.White
        lblCheckVersion.Font = LabelTextFontBold
        AutoScale = False
    End Sub

    Private Sub lnkForum_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkForum.LinkClicked
        ' The label's visible text is the target, so editing the text changes where the link
        ' points.
        Dim oLink As New Link(lnkForum.Text)
    End Sub

    Private Sub lnkEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        Dim oLink As New Link("mailto:support@fansite.example")
    End Sub

    Private Sub cmdCheckVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckVersion.Click
        ' Using disposes the update form as soon as the modal ShowDialog call returns.
        Using frm As New frmUpdate
            frm.ShowDialog()
        End Using
    End Sub
End Class
