<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucEquipmentModifier
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtValue2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lstPlayerAttributeType As System.Windows.Forms.ComboBox
    Friend WithEvents lstDamageType As System.Windows.Forms.ComboBox
    Friend WithEvents txtReqLevel As System.Windows.Forms.NumericUpDown
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBonusType = New System.Windows.Forms.Label()
        Me.lstModifierType = New System.Windows.Forms.ComboBox()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.lblPlayerAttributeType = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.NumericUpDown()
        Me.txtValue2 = New System.Windows.Forms.NumericUpDown()
        Me.lstPlayerAttributeType = New System.Windows.Forms.ComboBox()
        Me.lblDamageType = New System.Windows.Forms.Label()
        Me.lstDamageType = New System.Windows.Forms.ComboBox()
        Me.lblReqLevel = New System.Windows.Forms.Label()
        Me.txtReqLevel = New System.Windows.Forms.NumericUpDown()
        Me.lstCharacterState = New System.Windows.Forms.ComboBox()
        Me.lblCharacterState = New System.Windows.Forms.Label()
        Me.lblValue2 = New System.Windows.Forms.Label()
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReqLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBonusType
        '
        Me.lblBonusType.Location = New System.Drawing.Point(8, 8)
        Me.lblBonusType.Name = "lblBonusType"
        Me.lblBonusType.TabIndex = 2
        Me.lblBonusType.Text = "Bonus  Type"
        '
        'lstModifierType
        '
        Me.lstModifierType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstModifierType.Location = New System.Drawing.Point(8, 32)
        Me.lstModifierType.Name = "lstModifierType"
        Me.lstModifierType.Size = New System.Drawing.Size(208, 21)
        Me.lstModifierType.TabIndex = 0
        '
        'lblValue
        '
        Me.lblValue.Location = New System.Drawing.Point(224, 8)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(48, 23)
        Me.lblValue.TabIndex = 4
        Me.lblValue.Text = "Value"
        '
        'lblPlayerAttributeType
        '
        Me.lblPlayerAttributeType.Location = New System.Drawing.Point(376, 8)
        Me.lblPlayerAttributeType.Name = "lblPlayerAttributeType"
        Me.lblPlayerAttributeType.TabIndex = 6
        Me.lblPlayerAttributeType.Text = "Attribute"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(224, 32)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(48, 20)
        Me.txtValue.TabIndex = 1
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(280, 32)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(48, 20)
        Me.txtValue2.TabIndex = 3
        '
        'lstPlayerAttributeType
        '
        Me.lstPlayerAttributeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstPlayerAttributeType.Location = New System.Drawing.Point(376, 32)
        Me.lstPlayerAttributeType.Name = "lstPlayerAttributeType"
        Me.lstPlayerAttributeType.Size = New System.Drawing.Size(120, 21)
        Me.lstPlayerAttributeType.TabIndex = 5
        '
        'lblDamageType
        '
        Me.lblDamageType.Location = New System.Drawing.Point(504, 8)
        Me.lblDamageType.Name = "lblDamageType"
        Me.lblDamageType.TabIndex = 8
        Me.lblDamageType.Text = "Damage Type"
        '
        'lstDamageType
        '
        Me.lstDamageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstDamageType.Location = New System.Drawing.Point(504, 32)
        Me.lstDamageType.Name = "lstDamageType"
        Me.lstDamageType.Size = New System.Drawing.Size(121, 21)
        Me.lstDamageType.TabIndex = 6
        '
        'lblReqLevel
        '
        Me.lblReqLevel.Location = New System.Drawing.Point(328, 8)
        Me.lblReqLevel.Name = "lblReqLevel"
        Me.lblReqLevel.Size = New System.Drawing.Size(40, 23)
        Me.lblReqLevel.TabIndex = 10
        Me.lblReqLevel.Text = "Req."
        '
        'txtReqLevel
        '
        Me.txtReqLevel.Location = New System.Drawing.Point(328, 32)
        Me.txtReqLevel.Name = "txtReqLevel"
        Me.txtReqLevel.Size = New System.Drawing.Size(40, 20)
        Me.txtReqLevel.TabIndex = 4
        '
        'lstCharacterState
        '
        Me.lstCharacterState.DisplayMember = "Name"
        Me.lstCharacterState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstCharacterState.Location = New System.Drawing.Point(632, 32)
        Me.lstCharacterState.Name = "lstCharacterState"
        Me.lstCharacterState.Size = New System.Drawing.Size(121, 21)
        Me.lstCharacterState.TabIndex = 7
        '
        'lblCharacterState
        '
        Me.lblCharacterState.Location = New System.Drawing.Point(632, 8)
        Me.lblCharacterState.Name = "lblCharacterState"
        Me.lblCharacterState.Size = New System.Drawing.Size(128, 23)
        Me.lblCharacterState.TabIndex = 15
        Me.lblCharacterState.Text = "While/CharacterState"
        '
        'lblValue2
        '
        Me.lblValue2.Location = New System.Drawing.Point(280, 8)
        Me.lblValue2.Name = "lblValue2"
        Me.lblValue2.Size = New System.Drawing.Size(48, 23)
        Me.lblValue2.TabIndex = 16
        Me.lblValue2.Text = "Value"
        '
        'ucEquipmentModifier
        '
        Me.Controls.Add(Me.lblValue2)
        Me.Controls.Add(Me.lblCharacterState)
        Me.Controls.Add(Me.lstCharacterState)
        Me.Controls.Add(Me.txtReqLevel)
        Me.Controls.Add(Me.lblReqLevel)
        Me.Controls.Add(Me.lstDamageType)
        Me.Controls.Add(Me.lblDamageType)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.lblPlayerAttributeType)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.lstModifierType)
        Me.Controls.Add(Me.lblBonusType)
        Me.Controls.Add(Me.txtValue2)
        Me.Controls.Add(Me.lstPlayerAttributeType)
        Me.Name = "ucEquipmentModifier"
        Me.Size = New System.Drawing.Size(778, 64)
        CType(Me.txtValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReqLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBonusType As System.Windows.Forms.Label
    Friend WithEvents lstModifierType As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblValue2 As System.Windows.Forms.Label
    Friend WithEvents lblDamageType As System.Windows.Forms.Label
    Friend WithEvents lblCharacterState As System.Windows.Forms.Label
    Friend WithEvents lstCharacterState As System.Windows.Forms.ComboBox
    Friend WithEvents lblPlayerAttributeType As System.Windows.Forms.Label
    Friend WithEvents lblReqLevel As System.Windows.Forms.Label

End Class
