Partial Class ucInformations
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  Friend WithEvents lblEnergyValue As System.Windows.Forms.Label
  Friend WithEvents lblCastValue As System.Windows.Forms.Label
  Friend WithEvents lblRechargeValue As System.Windows.Forms.Label
  Friend WithEvents lblAttributeValue As System.Windows.Forms.Label
  Friend WithEvents imgEnergy As System.Windows.Forms.PictureBox
  Friend WithEvents imgCast As System.Windows.Forms.PictureBox
  Friend WithEvents imgRecharge As System.Windows.Forms.PictureBox
  Friend WithEvents lstPlace As System.Windows.Forms.ListBox
  Friend WithEvents lblLocations As System.Windows.Forms.Label
  Friend WithEvents txtAttributeLevel As System.Windows.Forms.NumericUpDown
  Friend WithEvents imgEnergyHolding As System.Windows.Forms.PictureBox
  Friend WithEvents lblDescriptionValue As System.Windows.Forms.RichTextBox
  Friend WithEvents lblNameValue As System.Windows.Forms.TextBox
  Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.lblEnergyValue = New System.Windows.Forms.Label
    Me.lblCastValue = New System.Windows.Forms.Label
    Me.lblRechargeValue = New System.Windows.Forms.Label
    Me.lblAttributeValue = New System.Windows.Forms.Label
    Me.imgEnergy = New System.Windows.Forms.PictureBox
    Me.imgCast = New System.Windows.Forms.PictureBox
    Me.imgRecharge = New System.Windows.Forms.PictureBox
    Me.lstPlace = New System.Windows.Forms.ListBox
    Me.lblLocations = New System.Windows.Forms.Label
    Me.txtAttributeLevel = New System.Windows.Forms.NumericUpDown
    Me.imgEnergyHolding = New System.Windows.Forms.PictureBox
    Me.lblDescriptionValue = New System.Windows.Forms.RichTextBox
    Me.lblNameValue = New System.Windows.Forms.TextBox
    Me.oContextMenu = New System.Windows.Forms.ContextMenu
    CType(Me.txtAttributeLevel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblEnergyValue
    '
    Me.lblEnergyValue.Location = New System.Drawing.Point(21, 58)
    Me.lblEnergyValue.Name = "lblEnergyValue"
    Me.lblEnergyValue.Size = New System.Drawing.Size(64, 16)
    Me.lblEnergyValue.TabIndex = 4
    Me.lblEnergyValue.Text = "12.5 (15)"
    '
    'lblCastValue
    '
    Me.lblCastValue.Location = New System.Drawing.Point(96, 58)
    Me.lblCastValue.Name = "lblCastValue"
    Me.lblCastValue.Size = New System.Drawing.Size(72, 16)
    Me.lblCastValue.TabIndex = 5
    Me.lblCastValue.Text = "0.75 (0.50)"
    '
    'lblRechargeValue
    '
    Me.lblRechargeValue.Location = New System.Drawing.Point(184, 58)
    Me.lblRechargeValue.Name = "lblRechargeValue"
    Me.lblRechargeValue.Size = New System.Drawing.Size(32, 16)
    Me.lblRechargeValue.TabIndex = 6
    Me.lblRechargeValue.Text = "120"
    '
    'lblAttributeValue
    '
    Me.lblAttributeValue.Location = New System.Drawing.Point(52, 31)
    Me.lblAttributeValue.Name = "lblAttributeValue"
    Me.lblAttributeValue.Size = New System.Drawing.Size(156, 16)
    Me.lblAttributeValue.TabIndex = 10
    '
    'imgEnergy
    '
    Me.imgEnergy.Location = New System.Drawing.Point(5, 58)
    Me.imgEnergy.Name = "imgEnergy"
    Me.imgEnergy.Size = New System.Drawing.Size(16, 16)
    Me.imgEnergy.TabIndex = 12
    Me.imgEnergy.TabStop = False
    '
    'imgCast
    '
    Me.imgCast.Location = New System.Drawing.Point(80, 58)
    Me.imgCast.Name = "imgCast"
    Me.imgCast.Size = New System.Drawing.Size(16, 16)
    Me.imgCast.TabIndex = 13
    Me.imgCast.TabStop = False
    '
    'imgRecharge
    '
    Me.imgRecharge.Location = New System.Drawing.Point(168, 58)
    Me.imgRecharge.Name = "imgRecharge"
    Me.imgRecharge.Size = New System.Drawing.Size(16, 16)
    Me.imgRecharge.TabIndex = 14
    Me.imgRecharge.TabStop = False
    '
    'lstPlace
    '
    Me.lstPlace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
          Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lstPlace.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lstPlace.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
    Me.lstPlace.IntegralHeight = False
    Me.lstPlace.ItemHeight = 42
    Me.lstPlace.Location = New System.Drawing.Point(8, 208)
    Me.lstPlace.Name = "lstPlace"
    Me.lstPlace.Size = New System.Drawing.Size(200, 72)
    Me.lstPlace.TabIndex = 15
    '
    'lblLocations
    '
    Me.lblLocations.Location = New System.Drawing.Point(8, 192)
    Me.lblLocations.Name = "lblLocations"
    Me.lblLocations.Size = New System.Drawing.Size(72, 16)
    Me.lblLocations.TabIndex = 16
    Me.lblLocations.Text = "Locations:"
    '
    'txtAttributeLevel
    '
    Me.txtAttributeLevel.Location = New System.Drawing.Point(8, 29)
    Me.txtAttributeLevel.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
    Me.txtAttributeLevel.Name = "txtAttributeLevel"
    Me.txtAttributeLevel.Size = New System.Drawing.Size(40, 20)
    Me.txtAttributeLevel.TabIndex = 17
    Me.txtAttributeLevel.Value = New Decimal(New Integer() {12, 0, 0, 0})
    '
    'imgEnergyHolding
    '
    Me.imgEnergyHolding.Location = New System.Drawing.Point(48, 58)
    Me.imgEnergyHolding.Name = "imgEnergyHolding"
    Me.imgEnergyHolding.Size = New System.Drawing.Size(13, 13)
    Me.imgEnergyHolding.TabIndex = 18
    Me.imgEnergyHolding.TabStop = False
    '
    'lblDescriptionValue
    '
    Me.lblDescriptionValue.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblDescriptionValue.Location = New System.Drawing.Point(8, 80)
    Me.lblDescriptionValue.Name = "lblDescriptionValue"
    Me.lblDescriptionValue.ReadOnly = True
    Me.lblDescriptionValue.Size = New System.Drawing.Size(200, 112)
    Me.lblDescriptionValue.TabIndex = 19
    Me.lblDescriptionValue.Text = ""
    '
    'lblNameValue
    '
    Me.lblNameValue.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lblNameValue.Location = New System.Drawing.Point(8, 8)
    Me.lblNameValue.Name = "lblNameValue"
    Me.lblNameValue.Size = New System.Drawing.Size(200, 13)
    Me.lblNameValue.TabIndex = 20
    Me.lblNameValue.Text = ""
    '
    'ucInformations
    '
    Me.Controls.Add(Me.lblNameValue)
    Me.Controls.Add(Me.lblDescriptionValue)
    Me.Controls.Add(Me.imgEnergyHolding)
    Me.Controls.Add(Me.txtAttributeLevel)
    Me.Controls.Add(Me.lstPlace)
    Me.Controls.Add(Me.imgCast)
    Me.Controls.Add(Me.imgRecharge)
    Me.Controls.Add(Me.imgEnergy)
    Me.Controls.Add(Me.lblAttributeValue)
    Me.Controls.Add(Me.lblRechargeValue)
    Me.Controls.Add(Me.lblCastValue)
    Me.Controls.Add(Me.lblEnergyValue)
    Me.Controls.Add(Me.lblLocations)
    Me.Name = "ucInformations"
    Me.Size = New System.Drawing.Size(218, 288)
    CType(Me.txtAttributeLevel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
