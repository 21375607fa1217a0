<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

#Region "Appel automatique Windows Form Designer "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmExport))
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgTopCenter = New System.Windows.Forms.PictureBox
        Me.imgLeft = New System.Windows.Forms.PictureBox
        Me.imgRight = New System.Windows.Forms.PictureBox
        Me.imgBottom = New System.Windows.Forms.PictureBox
        Me.imgButtomLeft = New System.Windows.Forms.PictureBox
        Me.imgButtonRight = New System.Windows.Forms.PictureBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkLinkSkill = New System.Windows.Forms.CheckBox
        Me.chk2ndToolbar = New System.Windows.Forms.CheckBox
        Me.chkIncludeNotes = New System.Windows.Forms.CheckBox
        Me.chkIncludeDescription = New System.Windows.Forms.CheckBox
        Me.oGroupExportFormat = New System.Windows.Forms.GroupBox
        Me.radVbNoColor = New System.Windows.Forms.RadioButton
        Me.lnkthelair = New System.Windows.Forms.LinkLabel
        Me.lnkmondespersistants = New System.Windows.Forms.LinkLabel
        Me.lnkgwgamonade = New System.Windows.Forms.LinkLabel
        Me.lnkmmorpgs = New System.Windows.Forms.LinkLabel
        Me.lnkFranceGw = New System.Windows.Forms.LinkLabel
        Me.radPunBB = New System.Windows.Forms.RadioButton
        Me.radHtml = New System.Windows.Forms.RadioButton
        Me.radPlainText = New System.Windows.Forms.RadioButton
        Me.lnkRpgStar = New System.Windows.Forms.LinkLabel
        Me.radvBcode = New System.Windows.Forms.RadioButton
        Me.lnkgwonline = New System.Windows.Forms.LinkLabel
        Me.lnkGuildHall = New System.Windows.Forms.LinkLabel
        Me.lnkOgaming = New System.Windows.Forms.LinkLabel
        Me.radPhpbb = New System.Windows.Forms.RadioButton
        Me.lnkVnBoard = New System.Windows.Forms.LinkLabel
        Me.radVNBoard = New System.Windows.Forms.RadioButton
        Me.lnkphotics = New System.Windows.Forms.LinkLabel
        Me.lnkGuru = New System.Windows.Forms.LinkLabel
        Me.radgwBBCode = New System.Windows.Forms.RadioButton
        Me.lnkgwshackus = New System.Windows.Forms.LinkLabel
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.oGroupExportScope = New System.Windows.Forms.GroupBox
        Me.radScopeTeam = New System.Windows.Forms.RadioButton
        Me.radScopeAccount = New System.Windows.Forms.RadioButton
        Me.radScopePlayer = New System.Windows.Forms.RadioButton
        Me.GroupBox2.SuspendLayout()
        Me.oGroupExportFormat.SuspendLayout()
        Me.oGroupExportScope.SuspendLayout()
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
        Me.imgTopRight.Location = New System.Drawing.Point(695, 0)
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
        Me.imgTopCenter.Size = New System.Drawing.Size(464, 35)
        Me.imgTopCenter.TabIndex = 2
        Me.imgTopCenter.TabStop = False
        '
        'imgLeft
        '
        Me.imgLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgLeft.Name = "imgLeft"
        Me.imgLeft.Size = New System.Drawing.Size(18, 584)
        Me.imgLeft.TabIndex = 10
        Me.imgLeft.TabStop = False
        '
        'imgRight
        '
        Me.imgRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRight.Location = New System.Drawing.Point(696, 24)
        Me.imgRight.Name = "imgRight"
        Me.imgRight.Size = New System.Drawing.Size(17, 552)
        Me.imgRight.TabIndex = 10
        Me.imgRight.TabStop = False
        '
        'imgBottom
        '
        Me.imgBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottom.Location = New System.Drawing.Point(0, 565)
        Me.imgBottom.Name = "imgBottom"
        Me.imgBottom.Size = New System.Drawing.Size(704, 17)
        Me.imgBottom.TabIndex = 11
        Me.imgBottom.TabStop = False
        '
        'imgButtomLeft
        '
        Me.imgButtomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgButtomLeft.Location = New System.Drawing.Point(0, 564)
        Me.imgButtomLeft.Name = "imgButtomLeft"
        Me.imgButtomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgButtomLeft.TabIndex = 12
        Me.imgButtomLeft.TabStop = False
        '
        'imgButtonRight
        '
        Me.imgButtonRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgButtonRight.Location = New System.Drawing.Point(695, 564)
        Me.imgButtonRight.Name = "imgButtonRight"
        Me.imgButtonRight.Size = New System.Drawing.Size(18, 18)
        Me.imgButtonRight.TabIndex = 13
        Me.imgButtonRight.TabStop = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(608, 528)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 18
        Me.cmdClose.Text = "Close"
        '
        'txtOutput
        '
        Me.txtOutput.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutput.Location = New System.Drawing.Point(24, 408)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutput.Size = New System.Drawing.Size(656, 112)
        Me.txtOutput.TabIndex = 17
        Me.txtOutput.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.chkLinkSkill)
        Me.GroupBox2.Controls.Add(Me.chk2ndToolbar)
        Me.GroupBox2.Controls.Add(Me.chkIncludeNotes)
        Me.GroupBox2.Controls.Add(Me.chkIncludeDescription)
        Me.GroupBox2.Location = New System.Drawing.Point(24, 328)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(664, 72)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Export Option"
        '
        'chkLinkSkill
        '
        Me.chkLinkSkill.Location = New System.Drawing.Point(264, 40)
        Me.chkLinkSkill.Name = "chkLinkSkill"
        Me.chkLinkSkill.Size = New System.Drawing.Size(216, 24)
        Me.chkLinkSkill.TabIndex = 4
        Me.chkLinkSkill.Text = "Link skills to LorbeNor web site"
        '
        'chk2ndToolbar
        '
        Me.chk2ndToolbar.Location = New System.Drawing.Point(16, 40)
        Me.chk2ndToolbar.Name = "chk2ndToolbar"
        Me.chk2ndToolbar.Size = New System.Drawing.Size(184, 24)
        Me.chk2ndToolbar.TabIndex = 3
        Me.chk2ndToolbar.Text = "Export 2nd toolbar "
        '
        'chkIncludeNotes
        '
        Me.chkIncludeNotes.Location = New System.Drawing.Point(264, 16)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.TabIndex = 1
        Me.chkIncludeNotes.Text = "Include notes"
        '
        'chkIncludeDescription
        '
        Me.chkIncludeDescription.Checked = True
        Me.chkIncludeDescription.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeDescription.Location = New System.Drawing.Point(16, 16)
        Me.chkIncludeDescription.Name = "chkIncludeDescription"
        Me.chkIncludeDescription.Size = New System.Drawing.Size(184, 24)
        Me.chkIncludeDescription.TabIndex = 0
        Me.chkIncludeDescription.Text = "Include skill description"
        '
        'oGroupExportFormat
        '
        Me.oGroupExportFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupExportFormat.Controls.Add(Me.radVbNoColor)
        Me.oGroupExportFormat.Controls.Add(Me.lnkthelair)
        Me.oGroupExportFormat.Controls.Add(Me.lnkmondespersistants)
        Me.oGroupExportFormat.Controls.Add(Me.lnkgwgamonade)
        Me.oGroupExportFormat.Controls.Add(Me.lnkmmorpgs)
        Me.oGroupExportFormat.Controls.Add(Me.lnkFranceGw)
        Me.oGroupExportFormat.Controls.Add(Me.radPunBB)
        Me.oGroupExportFormat.Controls.Add(Me.radHtml)
        Me.oGroupExportFormat.Controls.Add(Me.radPlainText)
        Me.oGroupExportFormat.Controls.Add(Me.lnkRpgStar)
        Me.oGroupExportFormat.Controls.Add(Me.radvBcode)
        Me.oGroupExportFormat.Controls.Add(Me.lnkgwonline)
        Me.oGroupExportFormat.Controls.Add(Me.lnkGuildHall)
        Me.oGroupExportFormat.Controls.Add(Me.lnkOgaming)
        Me.oGroupExportFormat.Controls.Add(Me.radPhpbb)
        Me.oGroupExportFormat.Controls.Add(Me.lnkVnBoard)
        Me.oGroupExportFormat.Controls.Add(Me.radVNBoard)
        Me.oGroupExportFormat.Controls.Add(Me.lnkphotics)
        Me.oGroupExportFormat.Controls.Add(Me.lnkGuru)
        Me.oGroupExportFormat.Controls.Add(Me.radgwBBCode)
        Me.oGroupExportFormat.Controls.Add(Me.lnkgwshackus)
        Me.oGroupExportFormat.Location = New System.Drawing.Point(24, 96)
        Me.oGroupExportFormat.Name = "oGroupExportFormat"
        Me.oGroupExportFormat.Size = New System.Drawing.Size(664, 232)
        Me.oGroupExportFormat.TabIndex = 15
        Me.oGroupExportFormat.TabStop = False
        Me.oGroupExportFormat.Text = "Export format"
        '
        'radVbNoColor
        '
        Me.radVbNoColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radVbNoColor.Location = New System.Drawing.Point(248, 128)
        Me.radVbNoColor.Name = "radVbNoColor"
        Me.radVbNoColor.Size = New System.Drawing.Size(280, 24)
        Me.radVbNoColor.TabIndex = 20
        Me.radVbNoColor.Text = "bbCode (no color)"
        '
        'lnkthelair
        '
        Me.lnkthelair.Location = New System.Drawing.Point(456, 40)
        Me.lnkthelair.Name = "lnkthelair"
        Me.lnkthelair.Size = New System.Drawing.Size(80, 23)
        Me.lnkthelair.TabIndex = 18
        Me.lnkthelair.TabStop = True
        Me.lnkthelair.Text = "thelair.it"
        '
        'lnkmondespersistants
        '
        Me.lnkmondespersistants.Location = New System.Drawing.Point(456, 88)
        Me.lnkmondespersistants.Name = "lnkmondespersistants"
        Me.lnkmondespersistants.Size = New System.Drawing.Size(144, 23)
        Me.lnkmondespersistants.TabIndex = 17
        Me.lnkmondespersistants.TabStop = True
        Me.lnkmondespersistants.Text = "mondespersistants.com"
        '
        'lnkgwgamonade
        '
        Me.lnkgwgamonade.Location = New System.Drawing.Point(456, 64)
        Me.lnkgwgamonade.Name = "lnkgwgamonade"
        Me.lnkgwgamonade.Size = New System.Drawing.Size(136, 23)
        Me.lnkgwgamonade.TabIndex = 16
        Me.lnkgwgamonade.TabStop = True
        Me.lnkgwgamonade.Text = "gw.gamona.de"
        '
        'lnkmmorpgs
        '
        Me.lnkmmorpgs.Location = New System.Drawing.Point(264, 64)
        Me.lnkmmorpgs.Name = "lnkmmorpgs"
        Me.lnkmmorpgs.Size = New System.Drawing.Size(112, 23)
        Me.lnkmmorpgs.TabIndex = 15
        Me.lnkmmorpgs.TabStop = True
        Me.lnkmmorpgs.Text = "mmorpgs.info"
        '
        'lnkFranceGw
        '
        Me.lnkFranceGw.Location = New System.Drawing.Point(32, 160)
        Me.lnkFranceGw.Name = "lnkFranceGw"
        Me.lnkFranceGw.Size = New System.Drawing.Size(168, 23)
        Me.lnkFranceGw.TabIndex = 14
        Me.lnkFranceGw.TabStop = True
        Me.lnkFranceGw.Text = "france-guildwars.com"
        '
        'radPunBB
        '
        Me.radPunBB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radPunBB.Location = New System.Drawing.Point(16, 64)
        Me.radPunBB.Name = "radPunBB"
        Me.radPunBB.Size = New System.Drawing.Size(152, 24)
        Me.radPunBB.TabIndex = 13
        Me.radPunBB.Text = "PunBB"
        '
        'radHtml
        '
        Me.radHtml.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radHtml.Location = New System.Drawing.Point(16, 40)
        Me.radHtml.Name = "radHtml"
        Me.radHtml.Size = New System.Drawing.Size(72, 24)
        Me.radHtml.TabIndex = 2
        Me.radHtml.Text = "Html"
        '
        'radPlainText
        '
        Me.radPlainText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radPlainText.Location = New System.Drawing.Point(16, 16)
        Me.radPlainText.Name = "radPlainText"
        Me.radPlainText.Size = New System.Drawing.Size(80, 24)
        Me.radPlainText.TabIndex = 1
        Me.radPlainText.Text = "Plain Text"
        '
        'lnkRpgStar
        '
        Me.lnkRpgStar.Location = New System.Drawing.Point(264, 88)
        Me.lnkRpgStar.Name = "lnkRpgStar"
        Me.lnkRpgStar.Size = New System.Drawing.Size(120, 23)
        Me.lnkRpgStar.TabIndex = 11
        Me.lnkRpgStar.TabStop = True
        Me.lnkRpgStar.Text = "rpgstars.com"
        '
        'radvBcode
        '
        Me.radvBcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radvBcode.Location = New System.Drawing.Point(248, 16)
        Me.radvBcode.Name = "radvBcode"
        Me.radvBcode.Size = New System.Drawing.Size(160, 24)
        Me.radvBcode.TabIndex = 5
        Me.radvBcode.Text = "bbCode"
        '
        'lnkgwonline
        '
        Me.lnkgwonline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkgwonline.Location = New System.Drawing.Point(264, 152)
        Me.lnkgwonline.Name = "lnkgwonline"
        Me.lnkgwonline.Size = New System.Drawing.Size(96, 23)
        Me.lnkgwonline.TabIndex = 6
        Me.lnkgwonline.TabStop = True
        Me.lnkgwonline.Text = "gwonline.net"
        '
        'lnkGuildHall
        '
        Me.lnkGuildHall.Location = New System.Drawing.Point(264, 40)
        Me.lnkGuildHall.Name = "lnkGuildHall"
        Me.lnkGuildHall.Size = New System.Drawing.Size(112, 23)
        Me.lnkGuildHall.TabIndex = 10
        Me.lnkGuildHall.TabStop = True
        Me.lnkGuildHall.Text = "guild-hall.net"
        '
        'lnkOgaming
        '
        Me.lnkOgaming.Location = New System.Drawing.Point(264, 112)
        Me.lnkOgaming.Name = "lnkOgaming"
        Me.lnkOgaming.Size = New System.Drawing.Size(128, 23)
        Me.lnkOgaming.TabIndex = 8
        Me.lnkOgaming.TabStop = True
        Me.lnkOgaming.Text = "ogaming.com"
        '
        'radPhpbb
        '
        Me.radPhpbb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radPhpbb.Location = New System.Drawing.Point(16, 136)
        Me.radPhpbb.Name = "radPhpbb"
        Me.radPhpbb.Size = New System.Drawing.Size(192, 24)
        Me.radPhpbb.TabIndex = 2
        Me.radPhpbb.Text = "phpBB"
        '
        'lnkVnBoard
        '
        Me.lnkVnBoard.Location = New System.Drawing.Point(32, 112)
        Me.lnkVnBoard.Name = "lnkVnBoard"
        Me.lnkVnBoard.Size = New System.Drawing.Size(128, 23)
        Me.lnkVnBoard.TabIndex = 7
        Me.lnkVnBoard.TabStop = True
        Me.lnkVnBoard.Text = "vnboards.ign.com"
        '
        'radVNBoard
        '
        Me.radVNBoard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radVNBoard.Location = New System.Drawing.Point(16, 88)
        Me.radVNBoard.Name = "radVNBoard"
        Me.radVNBoard.TabIndex = 4
        Me.radVNBoard.Text = "VN Board"
        '
        'lnkphotics
        '
        Me.lnkphotics.Location = New System.Drawing.Point(456, 112)
        Me.lnkphotics.Name = "lnkphotics"
        Me.lnkphotics.Size = New System.Drawing.Size(120, 23)
        Me.lnkphotics.TabIndex = 8
        Me.lnkphotics.TabStop = True
        Me.lnkphotics.Text = "photics.com"
        '
        'lnkGuru
        '
        Me.lnkGuru.Location = New System.Drawing.Point(264, 176)
        Me.lnkGuru.Name = "lnkGuru"
        Me.lnkGuru.Size = New System.Drawing.Size(160, 23)
        Me.lnkGuru.TabIndex = 8
        Me.lnkGuru.TabStop = True
        Me.lnkGuru.Text = "guildwarsguru.com"
        '
        'radgwBBCode
        '
        Me.radgwBBCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radgwBBCode.Location = New System.Drawing.Point(16, 176)
        Me.radgwBBCode.Name = "radgwBBCode"
        Me.radgwBBCode.Size = New System.Drawing.Size(192, 24)
        Me.radgwBBCode.TabIndex = 2
        Me.radgwBBCode.Text = "gwBBCode"
        '
        'lnkgwshackus
        '
        Me.lnkgwshackus.Location = New System.Drawing.Point(32, 200)
        Me.lnkgwshackus.Name = "lnkgwshackus"
        Me.lnkgwshackus.Size = New System.Drawing.Size(168, 23)
        Me.lnkgwshackus.TabIndex = 14
        Me.lnkgwshackus.TabStop = True
        Me.lnkgwshackus.Text = "gwshack.us"
        '
        'imgTitle
        '
        Me.imgTitle.Location = New System.Drawing.Point(30, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(154, 8)
        Me.imgTitle.TabIndex = 19
        Me.imgTitle.TabStop = False
        '
        'oGroupExportScope
        '
        Me.oGroupExportScope.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupExportScope.Controls.Add(Me.radScopeTeam)
        Me.oGroupExportScope.Controls.Add(Me.radScopeAccount)
        Me.oGroupExportScope.Controls.Add(Me.radScopePlayer)
        Me.oGroupExportScope.Location = New System.Drawing.Point(24, 48)
        Me.oGroupExportScope.Name = "oGroupExportScope"
        Me.oGroupExportScope.Size = New System.Drawing.Size(664, 48)
        Me.oGroupExportScope.TabIndex = 20
        Me.oGroupExportScope.TabStop = False
        Me.oGroupExportScope.Text = "Export scope"
        '
        'radScopeTeam
        '
        Me.radScopeTeam.Location = New System.Drawing.Point(352, 16)
        Me.radScopeTeam.Name = "radScopeTeam"
        Me.radScopeTeam.TabIndex = 2
        Me.radScopeTeam.Text = "Team"
        '
        'radScopeAccount
        '
        Me.radScopeAccount.Location = New System.Drawing.Point(176, 16)
        Me.radScopeAccount.Name = "radScopeAccount"
        Me.radScopeAccount.TabIndex = 1
        Me.radScopeAccount.Text = "Account"
        '
        'radScopePlayer
        '
        Me.radScopePlayer.Checked = True
        Me.radScopePlayer.Location = New System.Drawing.Point(16, 16)
        Me.radScopePlayer.Name = "radScopePlayer"
        Me.radScopePlayer.TabIndex = 0
        Me.radScopePlayer.TabStop = True
        Me.radScopePlayer.Text = "Player"
        '
        'frmExport
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 581)
        Me.Controls.Add(Me.oGroupExportScope)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.oGroupExportFormat)
        Me.Controls.Add(Me.imgButtonRight)
        Me.Controls.Add(Me.imgButtomLeft)
        Me.Controls.Add(Me.imgBottom)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgTopCenter)
        Me.Controls.Add(Me.imgLeft)
        Me.Controls.Add(Me.imgRight)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(720, 608)
        Me.Name = "frmExport"
        Me.Text = "Export character template"
        Me.GroupBox2.ResumeLayout(False)
        Me.oGroupExportFormat.ResumeLayout(False)
        Me.oGroupExportScope.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents imgTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopCenter As System.Windows.Forms.PictureBox
    Friend WithEvents imgLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgRight As System.Windows.Forms.PictureBox
    Friend WithEvents radgwBBCode As System.Windows.Forms.RadioButton
    Friend WithEvents imgBottom As System.Windows.Forms.PictureBox
    Friend WithEvents lnkgwshackus As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFranceGw As System.Windows.Forms.LinkLabel
    Friend WithEvents chkLinkSkill As System.Windows.Forms.CheckBox
    Friend WithEvents lnkRpgStar As System.Windows.Forms.LinkLabel
    Friend WithEvents radvBcode As System.Windows.Forms.RadioButton
    Friend WithEvents lnkGuildHall As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkOgaming As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkVnBoard As System.Windows.Forms.LinkLabel
    Friend WithEvents chk2ndToolbar As System.Windows.Forms.CheckBox
    Friend WithEvents oGroupExportFormat As System.Windows.Forms.GroupBox
    Friend WithEvents lnkgwonline As System.Windows.Forms.LinkLabel
    Friend WithEvents radVbNoColor As System.Windows.Forms.RadioButton
    Friend WithEvents imgButtomLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtonRight As System.Windows.Forms.PictureBox
    Friend WithEvents radScopeTeam As System.Windows.Forms.RadioButton
    Friend WithEvents radVNBoard As System.Windows.Forms.RadioButton
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents oGroupExportScope As System.Windows.Forms.GroupBox
    Friend WithEvents radScopePlayer As System.Windows.Forms.RadioButton
    Friend WithEvents radScopeAccount As System.Windows.Forms.RadioButton
    Friend WithEvents lnkGuru As System.Windows.Forms.LinkLabel
    Friend WithEvents radPunBB As System.Windows.Forms.RadioButton
    Friend WithEvents lnkphotics As System.Windows.Forms.LinkLabel
    Friend WithEvents radPlainText As System.Windows.Forms.RadioButton
    Friend WithEvents radPhpbb As System.Windows.Forms.RadioButton
    Friend WithEvents lnkmondespersistants As System.Windows.Forms.LinkLabel
    Friend WithEvents radHtml As System.Windows.Forms.RadioButton
    Friend WithEvents lnkmmorpgs As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkgwgamonade As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkthelair As System.Windows.Forms.LinkLabel
    Friend WithEvents chkIncludeDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeNotes As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
End Class
