Partial Public Class frmOption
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imgTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopCenter As System.Windows.Forms.PictureBox
    Friend WithEvents imgLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottom As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtomLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtonRight As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents oRadMontly As System.Windows.Forms.RadioButton
    Friend WithEvents oRadWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents oRadDay As System.Windows.Forms.RadioButton
    Friend WithEvents oRadAlways As System.Windows.Forms.RadioButton
    Friend WithEvents oRadNever As System.Windows.Forms.RadioButton
    Friend WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents oGroupUpdate As System.Windows.Forms.GroupBox
    Friend WithEvents chkDisplayInfoMouseOver As System.Windows.Forms.CheckBox
    Friend WithEvents oGroupTab As System.Windows.Forms.GroupBox
    Friend WithEvents chkKeepLoaded As System.Windows.Forms.CheckBox
    Friend WithEvents oTabMap As System.Windows.Forms.GroupBox
    Friend WithEvents lblMapInfo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTemplateArenaNetFolder As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOption))
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgTopCenter = New System.Windows.Forms.PictureBox
        Me.imgLeft = New System.Windows.Forms.PictureBox
        Me.imgRight = New System.Windows.Forms.PictureBox
        Me.imgBottom = New System.Windows.Forms.PictureBox
        Me.imgButtomLeft = New System.Windows.Forms.PictureBox
        Me.imgButtonRight = New System.Windows.Forms.PictureBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.oGroupUpdate = New System.Windows.Forms.GroupBox
        Me.oRadMontly = New System.Windows.Forms.RadioButton
        Me.oRadWeekly = New System.Windows.Forms.RadioButton
        Me.oRadDay = New System.Windows.Forms.RadioButton
        Me.oRadAlways = New System.Windows.Forms.RadioButton
        Me.oRadNever = New System.Windows.Forms.RadioButton
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.chkDisplayInfoMouseOver = New System.Windows.Forms.CheckBox
        Me.oGroupTab = New System.Windows.Forms.GroupBox
        Me.oTabMap = New System.Windows.Forms.GroupBox
        Me.chkKeepLoaded = New System.Windows.Forms.CheckBox
        Me.lblMapInfo = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkTemplateArenaNetFolder = New System.Windows.Forms.CheckBox
        Me.oGroupUpdate.SuspendLayout()
        Me.oGroupTab.SuspendLayout()
        Me.oTabMap.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.imgTopRight.Location = New System.Drawing.Point(457, 0)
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
        Me.imgTopCenter.Size = New System.Drawing.Size(274, 35)
        Me.imgTopCenter.TabIndex = 2
        Me.imgTopCenter.TabStop = False
        '
        'imgLeft
        '
        Me.imgLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgLeft.Name = "imgLeft"
        Me.imgLeft.Size = New System.Drawing.Size(18, 322)
        Me.imgLeft.TabIndex = 10
        Me.imgLeft.TabStop = False
        '
        'imgRight
        '
        Me.imgRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRight.Location = New System.Drawing.Point(458, 24)
        Me.imgRight.Name = "imgRight"
        Me.imgRight.Size = New System.Drawing.Size(17, 290)
        Me.imgRight.TabIndex = 10
        Me.imgRight.TabStop = False
        '
        'imgBottom
        '
        Me.imgBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottom.Location = New System.Drawing.Point(0, 303)
        Me.imgBottom.Name = "imgBottom"
        Me.imgBottom.Size = New System.Drawing.Size(466, 17)
        Me.imgBottom.TabIndex = 11
        Me.imgBottom.TabStop = False
        '
        'imgButtomLeft
        '
        Me.imgButtomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgButtomLeft.Location = New System.Drawing.Point(0, 302)
        Me.imgButtomLeft.Name = "imgButtomLeft"
        Me.imgButtomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgButtomLeft.TabIndex = 12
        Me.imgButtomLeft.TabStop = False
        '
        'imgButtonRight
        '
        Me.imgButtonRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgButtonRight.Location = New System.Drawing.Point(457, 302)
        Me.imgButtonRight.Name = "imgButtonRight"
        Me.imgButtonRight.Size = New System.Drawing.Size(18, 18)
        Me.imgButtonRight.TabIndex = 13
        Me.imgButtonRight.TabStop = False
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(376, 272)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.TabIndex = 15
        Me.cmdOk.Text = "Ok"
        '
        'oGroupUpdate
        '
        Me.oGroupUpdate.Controls.Add(Me.oRadMontly)
        Me.oGroupUpdate.Controls.Add(Me.oRadWeekly)
        Me.oGroupUpdate.Controls.Add(Me.oRadDay)
        Me.oGroupUpdate.Controls.Add(Me.oRadAlways)
        Me.oGroupUpdate.Controls.Add(Me.oRadNever)
        Me.oGroupUpdate.Location = New System.Drawing.Point(35, 48)
        Me.oGroupUpdate.Name = "oGroupUpdate"
        Me.oGroupUpdate.Size = New System.Drawing.Size(141, 152)
        Me.oGroupUpdate.TabIndex = 14
        Me.oGroupUpdate.TabStop = False
        Me.oGroupUpdate.Text = "Ask for update"
        '
        'oRadMontly
        '
        Me.oRadMontly.Location = New System.Drawing.Point(16, 96)
        Me.oRadMontly.Name = "oRadMontly"
        Me.oRadMontly.Size = New System.Drawing.Size(120, 24)
        Me.oRadMontly.TabIndex = 3
        Me.oRadMontly.Text = "Montly"
        '
        'oRadWeekly
        '
        Me.oRadWeekly.Location = New System.Drawing.Point(16, 72)
        Me.oRadWeekly.Name = "oRadWeekly"
        Me.oRadWeekly.Size = New System.Drawing.Size(120, 24)
        Me.oRadWeekly.TabIndex = 2
        Me.oRadWeekly.Text = "Weekly"
        '
        'oRadDay
        '
        Me.oRadDay.Location = New System.Drawing.Point(16, 48)
        Me.oRadDay.Name = "oRadDay"
        Me.oRadDay.Size = New System.Drawing.Size(120, 24)
        Me.oRadDay.TabIndex = 1
        Me.oRadDay.Text = "Daily"
        '
        'oRadAlways
        '
        Me.oRadAlways.Location = New System.Drawing.Point(16, 24)
        Me.oRadAlways.Name = "oRadAlways"
        Me.oRadAlways.Size = New System.Drawing.Size(120, 24)
        Me.oRadAlways.TabIndex = 0
        Me.oRadAlways.Text = "Always"
        '
        'oRadNever
        '
        Me.oRadNever.Location = New System.Drawing.Point(16, 120)
        Me.oRadNever.Name = "oRadNever"
        Me.oRadNever.Size = New System.Drawing.Size(120, 24)
        Me.oRadNever.TabIndex = 3
        Me.oRadNever.Text = "Never"
        '
        'imgTitle
        '
        Me.imgTitle.Location = New System.Drawing.Point(30, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(154, 8)
        Me.imgTitle.TabIndex = 20
        Me.imgTitle.TabStop = False
        '
        'chkDisplayInfoMouseOver
        '
        Me.chkDisplayInfoMouseOver.Location = New System.Drawing.Point(16, 16)
        Me.chkDisplayInfoMouseOver.Name = "chkDisplayInfoMouseOver"
        Me.chkDisplayInfoMouseOver.Size = New System.Drawing.Size(240, 40)
        Me.chkDisplayInfoMouseOver.TabIndex = 21
        Me.chkDisplayInfoMouseOver.Text = "Display info on mouse over"
        '
        'oGroupTab
        '
        Me.oGroupTab.Controls.Add(Me.chkDisplayInfoMouseOver)
        Me.oGroupTab.Location = New System.Drawing.Point(184, 48)
        Me.oGroupTab.Name = "oGroupTab"
        Me.oGroupTab.Size = New System.Drawing.Size(264, 64)
        Me.oGroupTab.TabIndex = 22
        Me.oGroupTab.TabStop = False
        Me.oGroupTab.Text = "Skill Tab"
        '
        'oTabMap
        '
        Me.oTabMap.Controls.Add(Me.chkKeepLoaded)
        Me.oTabMap.Controls.Add(Me.lblMapInfo)
        Me.oTabMap.Location = New System.Drawing.Point(184, 120)
        Me.oTabMap.Name = "oTabMap"
        Me.oTabMap.Size = New System.Drawing.Size(264, 80)
        Me.oTabMap.TabIndex = 22
        Me.oTabMap.TabStop = False
        Me.oTabMap.Text = "Map Tab"
        '
        'chkKeepLoaded
        '
        Me.chkKeepLoaded.Location = New System.Drawing.Point(16, 16)
        Me.chkKeepLoaded.Name = "chkKeepLoaded"
        Me.chkKeepLoaded.Size = New System.Drawing.Size(240, 32)
        Me.chkKeepLoaded.TabIndex = 21
        '
        'lblMapInfo
        '
        Me.lblMapInfo.Location = New System.Drawing.Point(16, 48)
        Me.lblMapInfo.Name = "lblMapInfo"
        Me.lblMapInfo.Size = New System.Drawing.Size(240, 23)
        Me.lblMapInfo.TabIndex = 22
        Me.lblMapInfo.Text = "Takes more memory but faster."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkTemplateArenaNetFolder)
        Me.GroupBox1.Location = New System.Drawing.Point(184, 208)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 56)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Template"
        '
        'chkTemplateArenaNetFolder
        '
        Me.chkTemplateArenaNetFolder.Location = New System.Drawing.Point(16, 16)
        Me.chkTemplateArenaNetFolder.Name = "chkTemplateArenaNetFolder"
        Me.chkTemplateArenaNetFolder.Size = New System.Drawing.Size(240, 32)
        Me.chkTemplateArenaNetFolder.TabIndex = 21
        Me.chkTemplateArenaNetFolder.Text = "Save template in Guild Wars also"
        '
        'frmOption
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(474, 312)
        Me.Controls.Add(Me.oGroupTab)
        Me.Controls.Add(Me.imgButtomLeft)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.imgButtonRight)
        Me.Controls.Add(Me.imgBottom)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.oGroupUpdate)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgTopCenter)
        Me.Controls.Add(Me.imgLeft)
        Me.Controls.Add(Me.imgRight)
        Me.Controls.Add(Me.oTabMap)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(482, 346)
        Me.MinimumSize = New System.Drawing.Size(482, 346)
        Me.Name = "frmOption"
        Me.Text = "Option"
        Me.oGroupUpdate.ResumeLayout(False)
        Me.oGroupTab.ResumeLayout(False)
        Me.oTabMap.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
