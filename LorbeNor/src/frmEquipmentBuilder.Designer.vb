<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEquipmentBuilder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblModifier As System.Windows.Forms.Label
    Friend WithEvents lblBase As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents ucMod1 As LorbeNor.ucEquipmentModifier
    Friend WithEvents ucMod2 As LorbeNor.ucEquipmentModifier
    Friend WithEvents ucMod3 As LorbeNor.ucEquipmentModifier
    Friend WithEvents lstWeaponType As System.Windows.Forms.ComboBox
    Friend WithEvents ucMod0 As LorbeNor.ucEquipmentModifier
    Friend WithEvents ucMod4 As LorbeNor.ucEquipmentModifier
    Friend WithEvents ucMod5 As LorbeNor.ucEquipmentModifier
    Friend WithEvents lstRarety As System.Windows.Forms.ComboBox
    Friend WithEvents lblRarety As System.Windows.Forms.Label
    Friend WithEvents imgTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopCenter As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottom As System.Windows.Forms.PictureBox
    Friend WithEvents imgLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtonRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtomLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents lblOutput As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEquipmentBuilder))
        Me.Label3 = New System.Windows.Forms.Label
        Me.lstWeaponType = New System.Windows.Forms.ComboBox
        Me.lblModifier = New System.Windows.Forms.Label
        Me.lblBase = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.ucMod1 = New LorbeNor.ucEquipmentModifier
        Me.ucMod2 = New LorbeNor.ucEquipmentModifier
        Me.ucMod3 = New LorbeNor.ucEquipmentModifier
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.ucMod0 = New LorbeNor.ucEquipmentModifier
        Me.ucMod4 = New LorbeNor.ucEquipmentModifier
        Me.ucMod5 = New LorbeNor.ucEquipmentModifier
        Me.lstRarety = New System.Windows.Forms.ComboBox
        Me.lblRarety = New System.Windows.Forms.Label
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopCenter = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgBottom = New System.Windows.Forms.PictureBox
        Me.imgLeft = New System.Windows.Forms.PictureBox
        Me.imgRight = New System.Windows.Forms.PictureBox
        Me.imgButtonRight = New System.Windows.Forms.PictureBox
        Me.imgButtomLeft = New System.Windows.Forms.PictureBox
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.lblOutput = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Type"
        '
        'lstWeaponType
        '
        Me.lstWeaponType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstWeaponType.Location = New System.Drawing.Point(110, 71)
        Me.lstWeaponType.Name = "lstWeaponType"
        Me.lstWeaponType.Size = New System.Drawing.Size(224, 21)
        Me.lstWeaponType.TabIndex = 27
        '
        'lblModifier
        '
        Me.lblModifier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModifier.Location = New System.Drawing.Point(22, 207)
        Me.lblModifier.Name = "lblModifier"
        Me.lblModifier.TabIndex = 25
        Me.lblModifier.Text = "Extra Modifier"
        '
        'lblBase
        '
        Me.lblBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBase.Location = New System.Drawing.Point(22, 127)
        Me.lblBase.Name = "lblBase"
        Me.lblBase.TabIndex = 24
        Me.lblBase.Text = "Base value"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(30, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 23)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(110, 47)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(224, 20)
        Me.txtName.TabIndex = 18
        Me.txtName.Text = ""
        '
        'ucMod1
        '
        Me.ucMod1.Location = New System.Drawing.Point(22, 223)
        Me.ucMod1.Modifier = Nothing
        Me.ucMod1.Name = "ucMod1"
        Me.ucMod1.Size = New System.Drawing.Size(778, 64)
        Me.ucMod1.TabIndex = 20
        '
        'ucMod2
        '
        Me.ucMod2.Location = New System.Drawing.Point(22, 279)
        Me.ucMod2.Modifier = Nothing
        Me.ucMod2.Name = "ucMod2"
        Me.ucMod2.Size = New System.Drawing.Size(778, 64)
        Me.ucMod2.TabIndex = 22
        '
        'ucMod3
        '
        Me.ucMod3.Location = New System.Drawing.Point(22, 335)
        Me.ucMod3.Modifier = Nothing
        Me.ucMod3.Name = "ucMod3"
        Me.ucMod3.Size = New System.Drawing.Size(778, 64)
        Me.ucMod3.TabIndex = 21
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(742, 511)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 29
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(662, 511)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.TabIndex = 30
        Me.cmdSave.Text = "Save"
        '
        'ucMod0
        '
        Me.ucMod0.Location = New System.Drawing.Point(22, 143)
        Me.ucMod0.Modifier = Nothing
        Me.ucMod0.Name = "ucMod0"
        Me.ucMod0.Size = New System.Drawing.Size(778, 64)
        Me.ucMod0.TabIndex = 31
        '
        'ucMod4
        '
        Me.ucMod4.Location = New System.Drawing.Point(22, 391)
        Me.ucMod4.Modifier = Nothing
        Me.ucMod4.Name = "ucMod4"
        Me.ucMod4.Size = New System.Drawing.Size(778, 64)
        Me.ucMod4.TabIndex = 22
        '
        'ucMod5
        '
        Me.ucMod5.Location = New System.Drawing.Point(22, 447)
        Me.ucMod5.Modifier = Nothing
        Me.ucMod5.Name = "ucMod5"
        Me.ucMod5.Size = New System.Drawing.Size(778, 64)
        Me.ucMod5.TabIndex = 21
        '
        'lstRarety
        '
        Me.lstRarety.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstRarety.Location = New System.Drawing.Point(110, 95)
        Me.lstRarety.Name = "lstRarety"
        Me.lstRarety.Size = New System.Drawing.Size(152, 21)
        Me.lstRarety.TabIndex = 32
        '
        'lblRarety
        '
        Me.lblRarety.Location = New System.Drawing.Point(30, 95)
        Me.lblRarety.Name = "lblRarety"
        Me.lblRarety.Size = New System.Drawing.Size(72, 23)
        Me.lblRarety.TabIndex = 33
        Me.lblRarety.Text = "Rarety"
        '
        'imgTopLeft
        '
        Me.imgTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgTopLeft.Name = "imgTopLeft"
        Me.imgTopLeft.Size = New System.Drawing.Size(235, 35)
        Me.imgTopLeft.TabIndex = 34
        Me.imgTopLeft.TabStop = False
        '
        'imgTopCenter
        '
        Me.imgTopCenter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTopCenter.Location = New System.Drawing.Point(224, 0)
        Me.imgTopCenter.Name = "imgTopCenter"
        Me.imgTopCenter.Size = New System.Drawing.Size(616, 35)
        Me.imgTopCenter.TabIndex = 35
        Me.imgTopCenter.TabStop = False
        '
        'imgTopRight
        '
        Me.imgTopRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgTopRight.Location = New System.Drawing.Point(824, 0)
        Me.imgTopRight.Name = "imgTopRight"
        Me.imgTopRight.Size = New System.Drawing.Size(20, 35)
        Me.imgTopRight.TabIndex = 36
        Me.imgTopRight.TabStop = False
        '
        'imgBottom
        '
        Me.imgBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottom.Location = New System.Drawing.Point(0, 545)
        Me.imgBottom.Name = "imgBottom"
        Me.imgBottom.Size = New System.Drawing.Size(840, 17)
        Me.imgBottom.TabIndex = 39
        Me.imgBottom.TabStop = False
        '
        'imgLeft
        '
        Me.imgLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLeft.Location = New System.Drawing.Point(0, 8)
        Me.imgLeft.Name = "imgLeft"
        Me.imgLeft.Size = New System.Drawing.Size(18, 544)
        Me.imgLeft.TabIndex = 38
        Me.imgLeft.TabStop = False
        '
        'imgRight
        '
        Me.imgRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRight.Location = New System.Drawing.Point(825, 8)
        Me.imgRight.Name = "imgRight"
        Me.imgRight.Size = New System.Drawing.Size(17, 544)
        Me.imgRight.TabIndex = 37
        Me.imgRight.TabStop = False
        '
        'imgButtonRight
        '
        Me.imgButtonRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgButtonRight.Location = New System.Drawing.Point(824, 544)
        Me.imgButtonRight.Name = "imgButtonRight"
        Me.imgButtonRight.Size = New System.Drawing.Size(18, 18)
        Me.imgButtonRight.TabIndex = 40
        Me.imgButtonRight.TabStop = False
        '
        'imgButtomLeft
        '
        Me.imgButtomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgButtomLeft.Location = New System.Drawing.Point(0, 544)
        Me.imgButtomLeft.Name = "imgButtomLeft"
        Me.imgButtomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgButtomLeft.TabIndex = 41
        Me.imgButtomLeft.TabStop = False
        '
        'imgTitle
        '
        Me.imgTitle.Location = New System.Drawing.Point(30, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(162, 8)
        Me.imgTitle.TabIndex = 42
        Me.imgTitle.TabStop = False
        '
        'lblOutput
        '
        Me.lblOutput.Location = New System.Drawing.Point(408, 48)
        Me.lblOutput.Multiline = True
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.ReadOnly = True
        Me.lblOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblOutput.Size = New System.Drawing.Size(392, 88)
        Me.lblOutput.TabIndex = 43
        Me.lblOutput.Text = ""
        '
        'frmEquipmentBuilder
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(840, 557)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.imgButtomLeft)
        Me.Controls.Add(Me.imgButtonRight)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.lblRarety)
        Me.Controls.Add(Me.lstRarety)
        Me.Controls.Add(Me.ucMod0)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lstWeaponType)
        Me.Controls.Add(Me.lblModifier)
        Me.Controls.Add(Me.lblBase)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.ucMod1)
        Me.Controls.Add(Me.ucMod2)
        Me.Controls.Add(Me.ucMod3)
        Me.Controls.Add(Me.ucMod4)
        Me.Controls.Add(Me.ucMod5)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgLeft)
        Me.Controls.Add(Me.imgRight)
        Me.Controls.Add(Me.imgTopCenter)
        Me.Controls.Add(Me.imgBottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(848, 584)
        Me.MinimumSize = New System.Drawing.Size(848, 584)
        Me.Name = "frmEquipmentBuilder"
        Me.Text = "Equipment Builder"
        Me.ResumeLayout(False)

    End Sub

End Class
