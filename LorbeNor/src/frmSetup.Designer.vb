<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents imgTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopCenter As System.Windows.Forms.PictureBox
    Friend WithEvents imgLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottom As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtomLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtonRight As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents lblAccountName As System.Windows.Forms.Label
    Friend WithEvents txtAccountName As System.Windows.Forms.TextBox
    Friend WithEvents lblInstruction As System.Windows.Forms.Label
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents oRadMontly As System.Windows.Forms.RadioButton
    Friend WithEvents oRadWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents oRadDay As System.Windows.Forms.RadioButton
    Friend WithEvents oRadNever As System.Windows.Forms.RadioButton
    Friend WithEvents oGroupUpdate As System.Windows.Forms.GroupBox
    Friend WithEvents lstLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetup))
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgTopCenter = New System.Windows.Forms.PictureBox
        Me.imgLeft = New System.Windows.Forms.PictureBox
        Me.imgRight = New System.Windows.Forms.PictureBox
        Me.imgBottom = New System.Windows.Forms.PictureBox
        Me.imgButtomLeft = New System.Windows.Forms.PictureBox
        Me.imgButtonRight = New System.Windows.Forms.PictureBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.txtAccountName = New System.Windows.Forms.TextBox
        Me.lblAccountName = New System.Windows.Forms.Label
        Me.lblInstruction = New System.Windows.Forms.Label
        Me.lblWarning = New System.Windows.Forms.Label
        Me.oGroupUpdate = New System.Windows.Forms.GroupBox
        Me.oRadMontly = New System.Windows.Forms.RadioButton
        Me.oRadWeekly = New System.Windows.Forms.RadioButton
        Me.oRadDay = New System.Windows.Forms.RadioButton
        Me.oRadNever = New System.Windows.Forms.RadioButton
        Me.lstLanguage = New System.Windows.Forms.ComboBox
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.oGroupUpdate.SuspendLayout()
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
        Me.imgTopRight.Location = New System.Drawing.Point(279, 0)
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
        Me.imgTopCenter.Size = New System.Drawing.Size(48, 35)
        Me.imgTopCenter.TabIndex = 2
        Me.imgTopCenter.TabStop = False
        '
        'imgLeft
        '
        Me.imgLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.imgLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgLeft.Name = "imgLeft"
        Me.imgLeft.Size = New System.Drawing.Size(18, 416)
        Me.imgLeft.TabIndex = 10
        Me.imgLeft.TabStop = False
        '
        'imgRight
        '
        Me.imgRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.imgRight.Location = New System.Drawing.Point(280, 24)
        Me.imgRight.Name = "imgRight"
        Me.imgRight.Size = New System.Drawing.Size(17, 384)
        Me.imgRight.TabIndex = 10
        Me.imgRight.TabStop = False
        '
        'imgBottom
        '
        Me.imgBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.imgBottom.Location = New System.Drawing.Point(0, 397)
        Me.imgBottom.Name = "imgBottom"
        Me.imgBottom.Size = New System.Drawing.Size(288, 17)
        Me.imgBottom.TabIndex = 11
        Me.imgBottom.TabStop = False
        '
        'imgButtomLeft
        '
        Me.imgButtomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgButtomLeft.Location = New System.Drawing.Point(0, 396)
        Me.imgButtomLeft.Name = "imgButtomLeft"
        Me.imgButtomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgButtomLeft.TabIndex = 12
        Me.imgButtomLeft.TabStop = False
        '
        'imgButtonRight
        '
        Me.imgButtonRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.imgButtonRight.Location = New System.Drawing.Point(279, 396)
        Me.imgButtonRight.Name = "imgButtonRight"
        Me.imgButtonRight.Size = New System.Drawing.Size(18, 18)
        Me.imgButtonRight.TabIndex = 13
        Me.imgButtonRight.TabStop = False
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(192, 360)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 15
        Me.cmdOk.Text = "Ok"
        '
        'imgTitle
        '
        Me.imgTitle.Location = New System.Drawing.Point(30, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(122, 8)
        Me.imgTitle.TabIndex = 20
        Me.imgTitle.TabStop = False
        '
        'txtAccountName
        '
        Me.txtAccountName.Location = New System.Drawing.Point(128, 144)
        Me.txtAccountName.Name = "txtAccountName"
        Me.txtAccountName.Size = New System.Drawing.Size(144, 20)
        Me.txtAccountName.TabIndex = 21
        Me.txtAccountName.Text = "MyAccount"
        '
        'lblAccountName
        '
        Me.lblAccountName.Location = New System.Drawing.Point(32, 144)
        Me.lblAccountName.Name = "lblAccountName"
        Me.lblAccountName.Size = New System.Drawing.Size(96, 16)
        Me.lblAccountName.TabIndex = 22
        Me.lblAccountName.Text = "Account name:"
        '
        'lblInstruction
        '
        Me.lblInstruction.Location = New System.Drawing.Point(32, 56)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(240, 40)
        Me.lblInstruction.TabIndex = 23
        Me.lblInstruction.Text = "Welcome to LorbeNor tools. This first time setup will configure your base options" & _
            "."
        '
        'lblWarning
        '
        Me.lblWarning.Location = New System.Drawing.Point(32, 176)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(240, 56)
        Me.lblWarning.TabIndex = 24
        Me.lblWarning.Text = "Do not put your guildwars account email here. Choose another name to represent you" & _
            "r account in the tool."
        '
        'oGroupUpdate
        '
        Me.oGroupUpdate.Controls.Add(Me.oRadMontly)
        Me.oGroupUpdate.Controls.Add(Me.oRadWeekly)
        Me.oGroupUpdate.Controls.Add(Me.oRadDay)
        Me.oGroupUpdate.Controls.Add(Me.oRadNever)
        Me.oGroupUpdate.Location = New System.Drawing.Point(32, 256)
        Me.oGroupUpdate.Name = "oGroupUpdate"
        Me.oGroupUpdate.Size = New System.Drawing.Size(152, 128)
        Me.oGroupUpdate.TabIndex = 25
        Me.oGroupUpdate.TabStop = False
        Me.oGroupUpdate.Text = "Ask for update"
        '
        'oRadMontly
        '
        Me.oRadMontly.Location = New System.Drawing.Point(16, 72)
        Me.oRadMontly.Name = "oRadMontly"
        Me.oRadMontly.Size = New System.Drawing.Size(128, 24)
        Me.oRadMontly.TabIndex = 3
        Me.oRadMontly.Text = "Montly"
        '
        'oRadWeekly
        '
        Me.oRadWeekly.Location = New System.Drawing.Point(16, 48)
        Me.oRadWeekly.Name = "oRadWeekly"
        Me.oRadWeekly.Size = New System.Drawing.Size(128, 24)
        Me.oRadWeekly.TabIndex = 2
        Me.oRadWeekly.Text = "Weekly"
        '
        'oRadDay
        '
        Me.oRadDay.Location = New System.Drawing.Point(16, 24)
        Me.oRadDay.Name = "oRadDay"
        Me.oRadDay.Size = New System.Drawing.Size(128, 24)
        Me.oRadDay.TabIndex = 1
        Me.oRadDay.Text = "Daily"
        '
        'oRadNever
        '
        Me.oRadNever.Location = New System.Drawing.Point(16, 96)
        Me.oRadNever.Name = "oRadNever"
        Me.oRadNever.Size = New System.Drawing.Size(128, 24)
        Me.oRadNever.TabIndex = 3
        Me.oRadNever.Text = "Never"
        '
        'lstLanguage
        '
        Me.lstLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstLanguage.Location = New System.Drawing.Point(128, 104)
        Me.lstLanguage.Name = "lstLanguage"
        Me.lstLanguage.Size = New System.Drawing.Size(144, 21)
        Me.lstLanguage.TabIndex = 26
        '
        'lblLanguage
        '
        Me.lblLanguage.Location = New System.Drawing.Point(32, 104)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(88, 23)
        Me.lblLanguage.TabIndex = 27
        Me.lblLanguage.Text = "Language:"
        '
        'frmSetup
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(296, 413)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.lstLanguage)
        Me.Controls.Add(Me.oGroupUpdate)
        Me.Controls.Add(Me.lblInstruction)
        Me.Controls.Add(Me.lblAccountName)
        Me.Controls.Add(Me.txtAccountName)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.imgButtonRight)
        Me.Controls.Add(Me.imgButtomLeft)
        Me.Controls.Add(Me.imgBottom)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgTopCenter)
        Me.Controls.Add(Me.imgLeft)
        Me.Controls.Add(Me.imgRight)
        Me.Controls.Add(Me.lblWarning)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(304, 440)
        Me.MinimumSize = New System.Drawing.Size(304, 440)
        Me.Name = "frmSetup"
        Me.Text = "First time setup"
        Me.oGroupUpdate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
