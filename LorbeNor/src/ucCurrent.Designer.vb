<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCurrent
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label
        Me.lblAccount = New System.Windows.Forms.Label
        Me.lblPrimaryValue = New System.Windows.Forms.Label
        Me.lblPrimary = New System.Windows.Forms.Label
        Me.lblSecondaryValue = New System.Windows.Forms.Label
        Me.lblSecondary = New System.Windows.Forms.Label
        Me.lblLevelValue = New System.Windows.Forms.Label
        Me.lblLevel = New System.Windows.Forms.Label
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.cmdSwitchMode = New System.Windows.Forms.Button
        Me.lblSwitchMode = New System.Windows.Forms.Label
        Me.txtAccountValue = New System.Windows.Forms.TextBox
        Me.txtNameValue = New System.Windows.Forms.ComboBox
        Me.imgBarHealth = New System.Windows.Forms.PictureBox
        Me.imgBarEnergy = New System.Windows.Forms.PictureBox
        Me.lblHealth = New System.Windows.Forms.Label
        Me.lblEnergy = New System.Windows.Forms.Label
        Me.imgArrowEnergyPlus1 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus2 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus3 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus4 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus5 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus1 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus1 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus6 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus7 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus8 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus9 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyPlus10 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus3 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus2 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus4 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus5 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus6 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus7 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus8 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus9 = New System.Windows.Forms.PictureBox
        Me.imgArrowEnergyMinus10 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus2 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus4 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus5 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus6 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus7 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus8 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus9 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus10 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthPlus3 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus1 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus2 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus3 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus4 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus5 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus6 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus7 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus8 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus9 = New System.Windows.Forms.PictureBox
        Me.imgArrowHealthMinus10 = New System.Windows.Forms.PictureBox
        Me.lblUnlock = New System.Windows.Forms.Label
        Me.txtArenaNetTemplate = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(24, 91)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(72, 16)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAccount
        '
        Me.lblAccount.Location = New System.Drawing.Point(24, 66)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(72, 16)
        Me.lblAccount.TabIndex = 3
        Me.lblAccount.Text = "Account:"
        Me.lblAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryValue
        '
        Me.lblPrimaryValue.Location = New System.Drawing.Point(112, 112)
        Me.lblPrimaryValue.Name = "lblPrimaryValue"
        Me.lblPrimaryValue.Size = New System.Drawing.Size(120, 16)
        Me.lblPrimaryValue.TabIndex = 6
        Me.lblPrimaryValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimary
        '
        Me.lblPrimary.Location = New System.Drawing.Point(24, 112)
        Me.lblPrimary.Name = "lblPrimary"
        Me.lblPrimary.Size = New System.Drawing.Size(72, 16)
        Me.lblPrimary.TabIndex = 5
        Me.lblPrimary.Text = "Primary:"
        Me.lblPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryValue
        '
        Me.lblSecondaryValue.Location = New System.Drawing.Point(112, 128)
        Me.lblSecondaryValue.Name = "lblSecondaryValue"
        Me.lblSecondaryValue.Size = New System.Drawing.Size(120, 16)
        Me.lblSecondaryValue.TabIndex = 12
        Me.lblSecondaryValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondary
        '
        Me.lblSecondary.Location = New System.Drawing.Point(24, 128)
        Me.lblSecondary.Name = "lblSecondary"
        Me.lblSecondary.Size = New System.Drawing.Size(72, 16)
        Me.lblSecondary.TabIndex = 11
        Me.lblSecondary.Text = "Secondary:"
        Me.lblSecondary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLevelValue
        '
        Me.lblLevelValue.Location = New System.Drawing.Point(112, 152)
        Me.lblLevelValue.Name = "lblLevelValue"
        Me.lblLevelValue.Size = New System.Drawing.Size(120, 16)
        Me.lblLevelValue.TabIndex = 10
        Me.lblLevelValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLevel
        '
        Me.lblLevel.Location = New System.Drawing.Point(24, 152)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(72, 16)
        Me.lblLevel.TabIndex = 9
        Me.lblLevel.Text = "Level:"
        Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgTitle
        '
        Me.imgTitle.BackColor = System.Drawing.SystemColors.Desktop
        Me.imgTitle.Location = New System.Drawing.Point(20, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(172, 6)
        Me.imgTitle.TabIndex = 15
        Me.imgTitle.TabStop = False
        '
        'cmdSwitchMode
        '
        Me.cmdSwitchMode.Location = New System.Drawing.Point(112, 38)
        Me.cmdSwitchMode.Name = "cmdSwitchMode"
        Me.cmdSwitchMode.TabIndex = 16
        '
        'lblSwitchMode
        '
        Me.lblSwitchMode.Location = New System.Drawing.Point(24, 39)
        Me.lblSwitchMode.Name = "lblSwitchMode"
        Me.lblSwitchMode.Size = New System.Drawing.Size(88, 26)
        Me.lblSwitchMode.TabIndex = 17
        Me.lblSwitchMode.Text = "Switch Mode:"
        '
        'txtAccountValue
        '
        Me.txtAccountValue.Location = New System.Drawing.Point(112, 64)
        Me.txtAccountValue.Name = "txtAccountValue"
        Me.txtAccountValue.Size = New System.Drawing.Size(120, 20)
        Me.txtAccountValue.TabIndex = 18
        Me.txtAccountValue.Text = ""
        '
        'txtNameValue
        '
        Me.txtNameValue.Location = New System.Drawing.Point(112, 89)
        Me.txtNameValue.Name = "txtNameValue"
        Me.txtNameValue.Size = New System.Drawing.Size(120, 21)
        Me.txtNameValue.TabIndex = 19
        '
        'imgBarHealth
        '
        Me.imgBarHealth.Location = New System.Drawing.Point(32, 208)
        Me.imgBarHealth.Name = "imgBarHealth"
        Me.imgBarHealth.Size = New System.Drawing.Size(191, 12)
        Me.imgBarHealth.TabIndex = 20
        Me.imgBarHealth.TabStop = False
        '
        'imgBarEnergy
        '
        Me.imgBarEnergy.Location = New System.Drawing.Point(32, 224)
        Me.imgBarEnergy.Name = "imgBarEnergy"
        Me.imgBarEnergy.Size = New System.Drawing.Size(191, 12)
        Me.imgBarEnergy.TabIndex = 21
        Me.imgBarEnergy.TabStop = False
        '
        'lblHealth
        '
        Me.lblHealth.Location = New System.Drawing.Point(110, 208)
        Me.lblHealth.Name = "lblHealth"
        Me.lblHealth.Size = New System.Drawing.Size(34, 16)
        Me.lblHealth.TabIndex = 22
        Me.lblHealth.Text = "1200"
        Me.lblHealth.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblEnergy
        '
        Me.lblEnergy.Location = New System.Drawing.Point(110, 224)
        Me.lblEnergy.Name = "lblEnergy"
        Me.lblEnergy.Size = New System.Drawing.Size(34, 16)
        Me.lblEnergy.TabIndex = 23
        Me.lblEnergy.Text = "1200"
        Me.lblEnergy.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgArrowEnergyPlus1
        '
        Me.imgArrowEnergyPlus1.Location = New System.Drawing.Point(145, 224)
        Me.imgArrowEnergyPlus1.Name = "imgArrowEnergyPlus1"
        Me.imgArrowEnergyPlus1.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus1.TabIndex = 24
        Me.imgArrowEnergyPlus1.TabStop = False
        '
        'imgArrowEnergyPlus2
        '
        Me.imgArrowEnergyPlus2.Location = New System.Drawing.Point(152, 224)
        Me.imgArrowEnergyPlus2.Name = "imgArrowEnergyPlus2"
        Me.imgArrowEnergyPlus2.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus2.TabIndex = 25
        Me.imgArrowEnergyPlus2.TabStop = False
        '
        'imgArrowEnergyPlus3
        '
        Me.imgArrowEnergyPlus3.Location = New System.Drawing.Point(159, 224)
        Me.imgArrowEnergyPlus3.Name = "imgArrowEnergyPlus3"
        Me.imgArrowEnergyPlus3.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus3.TabIndex = 26
        Me.imgArrowEnergyPlus3.TabStop = False
        '
        'imgArrowEnergyPlus4
        '
        Me.imgArrowEnergyPlus4.Location = New System.Drawing.Point(166, 224)
        Me.imgArrowEnergyPlus4.Name = "imgArrowEnergyPlus4"
        Me.imgArrowEnergyPlus4.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus4.TabIndex = 27
        Me.imgArrowEnergyPlus4.TabStop = False
        '
        'imgArrowEnergyPlus5
        '
        Me.imgArrowEnergyPlus5.Location = New System.Drawing.Point(173, 224)
        Me.imgArrowEnergyPlus5.Name = "imgArrowEnergyPlus5"
        Me.imgArrowEnergyPlus5.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus5.TabIndex = 28
        Me.imgArrowEnergyPlus5.TabStop = False
        '
        'imgArrowHealthPlus1
        '
        Me.imgArrowHealthPlus1.Location = New System.Drawing.Point(145, 208)
        Me.imgArrowHealthPlus1.Name = "imgArrowHealthPlus1"
        Me.imgArrowHealthPlus1.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus1.TabIndex = 29
        Me.imgArrowHealthPlus1.TabStop = False
        '
        'imgArrowEnergyMinus1
        '
        Me.imgArrowEnergyMinus1.Location = New System.Drawing.Point(100, 224)
        Me.imgArrowEnergyMinus1.Name = "imgArrowEnergyMinus1"
        Me.imgArrowEnergyMinus1.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus1.TabIndex = 30
        Me.imgArrowEnergyMinus1.TabStop = False
        '
        'imgArrowEnergyPlus6
        '
        Me.imgArrowEnergyPlus6.Location = New System.Drawing.Point(180, 224)
        Me.imgArrowEnergyPlus6.Name = "imgArrowEnergyPlus6"
        Me.imgArrowEnergyPlus6.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus6.TabIndex = 31
        Me.imgArrowEnergyPlus6.TabStop = False
        '
        'imgArrowEnergyPlus7
        '
        Me.imgArrowEnergyPlus7.Location = New System.Drawing.Point(187, 224)
        Me.imgArrowEnergyPlus7.Name = "imgArrowEnergyPlus7"
        Me.imgArrowEnergyPlus7.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus7.TabIndex = 32
        Me.imgArrowEnergyPlus7.TabStop = False
        '
        'imgArrowEnergyPlus8
        '
        Me.imgArrowEnergyPlus8.Location = New System.Drawing.Point(194, 224)
        Me.imgArrowEnergyPlus8.Name = "imgArrowEnergyPlus8"
        Me.imgArrowEnergyPlus8.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus8.TabIndex = 33
        Me.imgArrowEnergyPlus8.TabStop = False
        '
        'imgArrowEnergyPlus9
        '
        Me.imgArrowEnergyPlus9.Location = New System.Drawing.Point(201, 224)
        Me.imgArrowEnergyPlus9.Name = "imgArrowEnergyPlus9"
        Me.imgArrowEnergyPlus9.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus9.TabIndex = 34
        Me.imgArrowEnergyPlus9.TabStop = False
        '
        'imgArrowEnergyPlus10
        '
        Me.imgArrowEnergyPlus10.Location = New System.Drawing.Point(208, 224)
        Me.imgArrowEnergyPlus10.Name = "imgArrowEnergyPlus10"
        Me.imgArrowEnergyPlus10.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyPlus10.TabIndex = 35
        Me.imgArrowEnergyPlus10.TabStop = False
        '
        'imgArrowEnergyMinus3
        '
        Me.imgArrowEnergyMinus3.Location = New System.Drawing.Point(86, 224)
        Me.imgArrowEnergyMinus3.Name = "imgArrowEnergyMinus3"
        Me.imgArrowEnergyMinus3.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus3.TabIndex = 36
        Me.imgArrowEnergyMinus3.TabStop = False
        '
        'imgArrowEnergyMinus2
        '
        Me.imgArrowEnergyMinus2.Location = New System.Drawing.Point(93, 224)
        Me.imgArrowEnergyMinus2.Name = "imgArrowEnergyMinus2"
        Me.imgArrowEnergyMinus2.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus2.TabIndex = 37
        Me.imgArrowEnergyMinus2.TabStop = False
        '
        'imgArrowEnergyMinus4
        '
        Me.imgArrowEnergyMinus4.Location = New System.Drawing.Point(79, 224)
        Me.imgArrowEnergyMinus4.Name = "imgArrowEnergyMinus4"
        Me.imgArrowEnergyMinus4.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus4.TabIndex = 38
        Me.imgArrowEnergyMinus4.TabStop = False
        '
        'imgArrowEnergyMinus5
        '
        Me.imgArrowEnergyMinus5.Location = New System.Drawing.Point(72, 224)
        Me.imgArrowEnergyMinus5.Name = "imgArrowEnergyMinus5"
        Me.imgArrowEnergyMinus5.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus5.TabIndex = 39
        Me.imgArrowEnergyMinus5.TabStop = False
        '
        'imgArrowEnergyMinus6
        '
        Me.imgArrowEnergyMinus6.Location = New System.Drawing.Point(65, 224)
        Me.imgArrowEnergyMinus6.Name = "imgArrowEnergyMinus6"
        Me.imgArrowEnergyMinus6.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus6.TabIndex = 40
        Me.imgArrowEnergyMinus6.TabStop = False
        '
        'imgArrowEnergyMinus7
        '
        Me.imgArrowEnergyMinus7.Location = New System.Drawing.Point(58, 224)
        Me.imgArrowEnergyMinus7.Name = "imgArrowEnergyMinus7"
        Me.imgArrowEnergyMinus7.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus7.TabIndex = 41
        Me.imgArrowEnergyMinus7.TabStop = False
        '
        'imgArrowEnergyMinus8
        '
        Me.imgArrowEnergyMinus8.Location = New System.Drawing.Point(51, 224)
        Me.imgArrowEnergyMinus8.Name = "imgArrowEnergyMinus8"
        Me.imgArrowEnergyMinus8.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus8.TabIndex = 42
        Me.imgArrowEnergyMinus8.TabStop = False
        '
        'imgArrowEnergyMinus9
        '
        Me.imgArrowEnergyMinus9.Location = New System.Drawing.Point(44, 224)
        Me.imgArrowEnergyMinus9.Name = "imgArrowEnergyMinus9"
        Me.imgArrowEnergyMinus9.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus9.TabIndex = 43
        Me.imgArrowEnergyMinus9.TabStop = False
        '
        'imgArrowEnergyMinus10
        '
        Me.imgArrowEnergyMinus10.Location = New System.Drawing.Point(37, 224)
        Me.imgArrowEnergyMinus10.Name = "imgArrowEnergyMinus10"
        Me.imgArrowEnergyMinus10.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowEnergyMinus10.TabIndex = 44
        Me.imgArrowEnergyMinus10.TabStop = False
        '
        'imgArrowHealthPlus2
        '
        Me.imgArrowHealthPlus2.Location = New System.Drawing.Point(152, 208)
        Me.imgArrowHealthPlus2.Name = "imgArrowHealthPlus2"
        Me.imgArrowHealthPlus2.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus2.TabIndex = 45
        Me.imgArrowHealthPlus2.TabStop = False
        '
        'imgArrowHealthPlus4
        '
        Me.imgArrowHealthPlus4.Location = New System.Drawing.Point(166, 208)
        Me.imgArrowHealthPlus4.Name = "imgArrowHealthPlus4"
        Me.imgArrowHealthPlus4.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus4.TabIndex = 46
        Me.imgArrowHealthPlus4.TabStop = False
        '
        'imgArrowHealthPlus5
        '
        Me.imgArrowHealthPlus5.Location = New System.Drawing.Point(173, 208)
        Me.imgArrowHealthPlus5.Name = "imgArrowHealthPlus5"
        Me.imgArrowHealthPlus5.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus5.TabIndex = 47
        Me.imgArrowHealthPlus5.TabStop = False
        '
        'imgArrowHealthPlus6
        '
        Me.imgArrowHealthPlus6.Location = New System.Drawing.Point(180, 208)
        Me.imgArrowHealthPlus6.Name = "imgArrowHealthPlus6"
        Me.imgArrowHealthPlus6.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus6.TabIndex = 48
        Me.imgArrowHealthPlus6.TabStop = False
        '
        'imgArrowHealthPlus7
        '
        Me.imgArrowHealthPlus7.Location = New System.Drawing.Point(187, 208)
        Me.imgArrowHealthPlus7.Name = "imgArrowHealthPlus7"
        Me.imgArrowHealthPlus7.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus7.TabIndex = 49
        Me.imgArrowHealthPlus7.TabStop = False
        '
        'imgArrowHealthPlus8
        '
        Me.imgArrowHealthPlus8.Location = New System.Drawing.Point(194, 208)
        Me.imgArrowHealthPlus8.Name = "imgArrowHealthPlus8"
        Me.imgArrowHealthPlus8.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus8.TabIndex = 50
        Me.imgArrowHealthPlus8.TabStop = False
        '
        'imgArrowHealthPlus9
        '
        Me.imgArrowHealthPlus9.Location = New System.Drawing.Point(201, 208)
        Me.imgArrowHealthPlus9.Name = "imgArrowHealthPlus9"
        Me.imgArrowHealthPlus9.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus9.TabIndex = 51
        Me.imgArrowHealthPlus9.TabStop = False
        '
        'imgArrowHealthPlus10
        '
        Me.imgArrowHealthPlus10.Location = New System.Drawing.Point(208, 208)
        Me.imgArrowHealthPlus10.Name = "imgArrowHealthPlus10"
        Me.imgArrowHealthPlus10.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus10.TabIndex = 52
        Me.imgArrowHealthPlus10.TabStop = False
        '
        'imgArrowHealthPlus3
        '
        Me.imgArrowHealthPlus3.Location = New System.Drawing.Point(159, 208)
        Me.imgArrowHealthPlus3.Name = "imgArrowHealthPlus3"
        Me.imgArrowHealthPlus3.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthPlus3.TabIndex = 54
        Me.imgArrowHealthPlus3.TabStop = False
        '
        'imgArrowHealthMinus1
        '
        Me.imgArrowHealthMinus1.Location = New System.Drawing.Point(100, 208)
        Me.imgArrowHealthMinus1.Name = "imgArrowHealthMinus1"
        Me.imgArrowHealthMinus1.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus1.TabIndex = 55
        Me.imgArrowHealthMinus1.TabStop = False
        '
        'imgArrowHealthMinus2
        '
        Me.imgArrowHealthMinus2.Location = New System.Drawing.Point(93, 208)
        Me.imgArrowHealthMinus2.Name = "imgArrowHealthMinus2"
        Me.imgArrowHealthMinus2.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus2.TabIndex = 56
        Me.imgArrowHealthMinus2.TabStop = False
        '
        'imgArrowHealthMinus3
        '
        Me.imgArrowHealthMinus3.Location = New System.Drawing.Point(86, 208)
        Me.imgArrowHealthMinus3.Name = "imgArrowHealthMinus3"
        Me.imgArrowHealthMinus3.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus3.TabIndex = 57
        Me.imgArrowHealthMinus3.TabStop = False
        '
        'imgArrowHealthMinus4
        '
        Me.imgArrowHealthMinus4.Location = New System.Drawing.Point(79, 208)
        Me.imgArrowHealthMinus4.Name = "imgArrowHealthMinus4"
        Me.imgArrowHealthMinus4.Size = New System.Drawing.Size(8, 12)
        Me.imgArrowHealthMinus4.TabIndex = 58
        Me.imgArrowHealthMinus4.TabStop = False
        '
        'imgArrowHealthMinus5
        '
        Me.imgArrowHealthMinus5.Location = New System.Drawing.Point(72, 208)
        Me.imgArrowHealthMinus5.Name = "imgArrowHealthMinus5"
        Me.imgArrowHealthMinus5.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus5.TabIndex = 59
        Me.imgArrowHealthMinus5.TabStop = False
        '
        'imgArrowHealthMinus6
        '
        Me.imgArrowHealthMinus6.Location = New System.Drawing.Point(65, 208)
        Me.imgArrowHealthMinus6.Name = "imgArrowHealthMinus6"
        Me.imgArrowHealthMinus6.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus6.TabIndex = 60
        Me.imgArrowHealthMinus6.TabStop = False
        '
        'imgArrowHealthMinus7
        '
        Me.imgArrowHealthMinus7.Location = New System.Drawing.Point(58, 208)
        Me.imgArrowHealthMinus7.Name = "imgArrowHealthMinus7"
        Me.imgArrowHealthMinus7.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus7.TabIndex = 61
        Me.imgArrowHealthMinus7.TabStop = False
        '
        'imgArrowHealthMinus8
        '
        Me.imgArrowHealthMinus8.Location = New System.Drawing.Point(51, 208)
        Me.imgArrowHealthMinus8.Name = "imgArrowHealthMinus8"
        Me.imgArrowHealthMinus8.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus8.TabIndex = 62
        Me.imgArrowHealthMinus8.TabStop = False
        '
        'imgArrowHealthMinus9
        '
        Me.imgArrowHealthMinus9.Location = New System.Drawing.Point(44, 208)
        Me.imgArrowHealthMinus9.Name = "imgArrowHealthMinus9"
        Me.imgArrowHealthMinus9.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus9.TabIndex = 63
        Me.imgArrowHealthMinus9.TabStop = False
        '
        'imgArrowHealthMinus10
        '
        Me.imgArrowHealthMinus10.Location = New System.Drawing.Point(37, 208)
        Me.imgArrowHealthMinus10.Name = "imgArrowHealthMinus10"
        Me.imgArrowHealthMinus10.Size = New System.Drawing.Size(7, 12)
        Me.imgArrowHealthMinus10.TabIndex = 64
        Me.imgArrowHealthMinus10.TabStop = False
        '
        'lblUnlock
        '
        Me.lblUnlock.Location = New System.Drawing.Point(24, 176)
        Me.lblUnlock.Name = "lblUnlock"
        Me.lblUnlock.Size = New System.Drawing.Size(208, 32)
        Me.lblUnlock.TabIndex = 65
        '
        'txtArenaNetTemplate
        '
        Me.txtArenaNetTemplate.Location = New System.Drawing.Point(32, 240)
        Me.txtArenaNetTemplate.Name = "txtArenaNetTemplate"
        Me.txtArenaNetTemplate.Size = New System.Drawing.Size(200, 20)
        Me.txtArenaNetTemplate.TabIndex = 66
        Me.txtArenaNetTemplate.Text = ""
        '
        'ucCurrent
        '
        Me.Controls.Add(Me.txtArenaNetTemplate)
        Me.Controls.Add(Me.lblUnlock)
        Me.Controls.Add(Me.imgArrowHealthMinus10)
        Me.Controls.Add(Me.imgArrowHealthMinus9)
        Me.Controls.Add(Me.imgArrowHealthMinus8)
        Me.Controls.Add(Me.imgArrowHealthMinus7)
        Me.Controls.Add(Me.imgArrowHealthMinus6)
        Me.Controls.Add(Me.imgArrowHealthMinus5)
        Me.Controls.Add(Me.imgArrowHealthMinus4)
        Me.Controls.Add(Me.imgArrowHealthMinus3)
        Me.Controls.Add(Me.imgArrowHealthMinus2)
        Me.Controls.Add(Me.imgArrowHealthMinus1)
        Me.Controls.Add(Me.imgArrowHealthPlus3)
        Me.Controls.Add(Me.imgArrowHealthPlus10)
        Me.Controls.Add(Me.imgArrowHealthPlus9)
        Me.Controls.Add(Me.imgArrowHealthPlus8)
        Me.Controls.Add(Me.imgArrowHealthPlus7)
        Me.Controls.Add(Me.imgArrowHealthPlus6)
        Me.Controls.Add(Me.imgArrowHealthPlus5)
        Me.Controls.Add(Me.imgArrowHealthPlus4)
        Me.Controls.Add(Me.imgArrowHealthPlus2)
        Me.Controls.Add(Me.imgArrowEnergyMinus10)
        Me.Controls.Add(Me.imgArrowEnergyMinus9)
        Me.Controls.Add(Me.imgArrowEnergyMinus8)
        Me.Controls.Add(Me.imgArrowEnergyMinus7)
        Me.Controls.Add(Me.imgArrowEnergyMinus6)
        Me.Controls.Add(Me.imgArrowEnergyMinus5)
        Me.Controls.Add(Me.imgArrowEnergyMinus4)
        Me.Controls.Add(Me.imgArrowEnergyMinus2)
        Me.Controls.Add(Me.imgArrowEnergyMinus3)
        Me.Controls.Add(Me.imgArrowEnergyPlus10)
        Me.Controls.Add(Me.imgArrowEnergyPlus9)
        Me.Controls.Add(Me.imgArrowEnergyPlus8)
        Me.Controls.Add(Me.imgArrowEnergyPlus7)
        Me.Controls.Add(Me.imgArrowEnergyPlus6)
        Me.Controls.Add(Me.imgArrowEnergyMinus1)
        Me.Controls.Add(Me.imgArrowHealthPlus1)
        Me.Controls.Add(Me.imgArrowEnergyPlus5)
        Me.Controls.Add(Me.imgArrowEnergyPlus4)
        Me.Controls.Add(Me.imgArrowEnergyPlus3)
        Me.Controls.Add(Me.imgArrowEnergyPlus2)
        Me.Controls.Add(Me.imgArrowEnergyPlus1)
        Me.Controls.Add(Me.lblEnergy)
        Me.Controls.Add(Me.lblHealth)
        Me.Controls.Add(Me.imgBarEnergy)
        Me.Controls.Add(Me.imgBarHealth)
        Me.Controls.Add(Me.txtNameValue)
        Me.Controls.Add(Me.txtAccountValue)
        Me.Controls.Add(Me.cmdSwitchMode)
        Me.Controls.Add(Me.lblSwitchMode)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.lblSecondaryValue)
        Me.Controls.Add(Me.lblSecondary)
        Me.Controls.Add(Me.lblLevelValue)
        Me.Controls.Add(Me.lblLevel)
        Me.Controls.Add(Me.lblPrimaryValue)
        Me.Controls.Add(Me.lblPrimary)
        Me.Controls.Add(Me.lblAccount)
        Me.Controls.Add(Me.lblName)
        Me.Name = "ucCurrent"
        Me.Size = New System.Drawing.Size(255, 281)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Friend WithEvents lblPrimary As System.Windows.Forms.Label
    Friend WithEvents lblSecondary As System.Windows.Forms.Label
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryValue As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryValue As System.Windows.Forms.Label
    Friend WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents lblLevelValue As System.Windows.Forms.Label
    Friend WithEvents cmdSwitchMode As System.Windows.Forms.Button
    Friend WithEvents lblSwitchMode As System.Windows.Forms.Label
    Friend WithEvents imgArrowEnergyPlus9 As System.Windows.Forms.PictureBox
    Friend WithEvents txtAccountValue As System.Windows.Forms.TextBox
    Friend WithEvents txtNameValue As System.Windows.Forms.ComboBox
    Friend WithEvents imgBarHealth As System.Windows.Forms.PictureBox
    Friend WithEvents imgBarEnergy As System.Windows.Forms.PictureBox
    Friend WithEvents lblHealth As System.Windows.Forms.Label
    Friend WithEvents lblEnergy As System.Windows.Forms.Label
    Friend WithEvents imgArrowHealthMinus5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyPlus7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus9 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus10 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthPlus1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus10 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus9 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus9 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus10 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowHealthMinus8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgArrowEnergyMinus2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblUnlock As System.Windows.Forms.Label
    Friend WithEvents imgArrowEnergyPlus10 As System.Windows.Forms.PictureBox
    Friend WithEvents txtArenaNetTemplate As System.Windows.Forms.TextBox

End Class
