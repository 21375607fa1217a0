Imports PriraFen

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imgTopLeft As PictureBox
    Friend WithEvents imgTopRight As PictureBox
    Friend WithEvents imgTopCenter As PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkEmail As LinkLabel
    Friend WithEvents imgLeft As PictureBox
    Friend WithEvents imgRight As PictureBox
    Friend WithEvents imgBottom As PictureBox
    Friend WithEvents imgButtomLeft As PictureBox
    Friend WithEvents imgButtonRight As PictureBox
    Friend WithEvents lblExtra As Label
    Friend WithEvents imgTitle As PictureBox
    Friend WithEvents lblCheckVersion As Label
    Friend WithEvents cmdCheckVersion As Button
    Friend WithEvents lnkForum As LinkLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReport))
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgTopCenter = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lnkEmail = New System.Windows.Forms.LinkLabel
        Me.lblExtra = New System.Windows.Forms.Label
        Me.imgLeft = New System.Windows.Forms.PictureBox
        Me.imgRight = New System.Windows.Forms.PictureBox
        Me.imgBottom = New System.Windows.Forms.PictureBox
        Me.imgButtomLeft = New System.Windows.Forms.PictureBox
        Me.imgButtonRight = New System.Windows.Forms.PictureBox
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.lblCheckVersion = New System.Windows.Forms.Label
        Me.lnkForum = New System.Windows.Forms.LinkLabel
        Me.cmdCheckVersion = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'imgTopLeft
        '
        Me.imgTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgTopLeft.Name = "imgTopLeft"
        Me.imgTopLeft.Size = New System.Drawing.Size(235, 35)
        Me.imgTopLeft.TabIndex = 0
        Me.imgTopLeft.TabStop = False
        '
        'imgTopRight
        '
        Me.imgTopRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTopRight.Location = New System.Drawing.Point(479, 0)
        Me.imgTopRight.Name = "imgTopRight"
        Me.imgTopRight.Size = New System.Drawing.Size(20, 35)
        Me.imgTopRight.TabIndex = 1
        Me.imgTopRight.TabStop = False
        '
        'imgTopCenter
        '
        Me.imgTopCenter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTopCenter.Location = New System.Drawing.Point(232, 0)
        Me.imgTopCenter.Name = "imgTopCenter"
        Me.imgTopCenter.Size = New System.Drawing.Size(248, 35)
        Me.imgTopCenter.TabIndex = 2
        Me.imgTopCenter.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(32, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(428, 56)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Reporting information to us is very important. Since version 2.1 users are welcom" & _
            "e to post there ideas or issues via our board."
        '
        'lnkEmail
        '
        Me.lnkEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkEmail.Location = New System.Drawing.Point(352, 224)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(128, 23)
        Me.lnkEmail.TabIndex = 8
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "support@fansite.example"
        '
        'lblExtra
        '
        Me.lblExtra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExtra.Location = New System.Drawing.Point(16, 224)
        Me.lblExtra.Name = "lblExtra"
        Me.lblExtra.Size = New System.Drawing.Size(336, 24)
        Me.lblExtra.TabIndex = 9
        Me.lblExtra.Text = "If you need to send an attachment use the email:"
        Me.lblExtra.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'imgLeft
        '
        Me.imgLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgLeft.Name = "imgLeft"
        Me.imgLeft.Size = New System.Drawing.Size(18, 288)
        Me.imgLeft.TabIndex = 10
        Me.imgLeft.TabStop = False
        '
        'imgRight
        '
        Me.imgRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRight.Location = New System.Drawing.Point(480, 24)
        Me.imgRight.Name = "imgRight"
        Me.imgRight.Size = New System.Drawing.Size(17, 256)
        Me.imgRight.TabIndex = 10
        Me.imgRight.TabStop = False
        '
        'imgBottom
        '
        Me.imgBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottom.Location = New System.Drawing.Point(0, 269)
        Me.imgBottom.Name = "imgBottom"
        Me.imgBottom.Size = New System.Drawing.Size(488, 17)
        Me.imgBottom.TabIndex = 11
        Me.imgBottom.TabStop = False
        '
        'imgButtomLeft
        '
        Me.imgButtomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgButtomLeft.Location = New System.Drawing.Point(0, 268)
        Me.imgButtomLeft.Name = "imgButtomLeft"
        Me.imgButtomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgButtomLeft.TabIndex = 12
        Me.imgButtomLeft.TabStop = False
        '
        'imgButtonRight
        '
        Me.imgButtonRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgButtonRight.Location = New System.Drawing.Point(479, 268)
        Me.imgButtonRight.Name = "imgButtonRight"
        Me.imgButtonRight.Size = New System.Drawing.Size(18, 18)
        Me.imgButtonRight.TabIndex = 13
        Me.imgButtonRight.TabStop = False
        '
        'imgTitle
        '
        Me.imgTitle.Location = New System.Drawing.Point(30, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(170, 8)
        Me.imgTitle.TabIndex = 20
        Me.imgTitle.TabStop = False
        '
        'lblCheckVersion
        '
        Me.lblCheckVersion.Location = New System.Drawing.Point(32, 112)
        Me.lblCheckVersion.Name = "lblCheckVersion"
        Me.lblCheckVersion.Size = New System.Drawing.Size(432, 23)
        Me.lblCheckVersion.TabIndex = 21
        Me.lblCheckVersion.Text = "Make sure you have the lastest version before reporting bug"
        '
        'lnkForum
        '
        Me.lnkForum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkForum.Location = New System.Drawing.Point(32, 168)
        Me.lnkForum.Name = "lnkForum"
        Me.lnkForum.Size = New System.Drawing.Size(336, 23)
        Me.lnkForum.TabIndex = 23
        Me.lnkForum.TabStop = True
        Me.lnkForum.Text = "http://forum.fansite.example"
        '
        'cmdCheckVersion
        '
        Me.cmdCheckVersion.Location = New System.Drawing.Point(32, 136)
        Me.cmdCheckVersion.Name = "cmdCheckVersion"
        Me.cmdCheckVersion.Size = New System.Drawing.Size(176, 23)
        Me.cmdCheckVersion.TabIndex = 24
        Me.cmdCheckVersion.Text = "Check Version"
        '
        'frmReport
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 285)
        Me.Controls.Add(Me.cmdCheckVersion)
        Me.Controls.Add(Me.lnkForum)
        Me.Controls.Add(Me.lblCheckVersion)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.imgButtonRight)
        Me.Controls.Add(Me.imgButtomLeft)
        Me.Controls.Add(Me.imgBottom)
        Me.Controls.Add(Me.lnkEmail)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgTopCenter)
        Me.Controls.Add(Me.imgLeft)
        Me.Controls.Add(Me.imgRight)
        Me.Controls.Add(Me.lblExtra)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReport"
        Me.Text = "Report bugs/comments"
        Me.ResumeLayout(False)

    End Sub

End Class
