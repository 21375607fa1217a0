<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTabCharacter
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
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lstPrimary = New System.Windows.Forms.ComboBox
        Me.lblPrimary = New System.Windows.Forms.Label
        Me.lstSecondary = New System.Windows.Forms.ComboBox
        Me.lblSecondary = New System.Windows.Forms.Label
        Me.lblLevel = New System.Windows.Forms.Label
        Me.txtLevel = New System.Windows.Forms.NumericUpDown
        Me.lblAttributePoints = New System.Windows.Forms.Label
        Me.lblAttributePointsTotal = New System.Windows.Forms.Label
        Me.chkQuest1 = New System.Windows.Forms.CheckBox
        Me.chkQuest2 = New System.Windows.Forms.CheckBox
        Me.lblPrimaryAttributesTitle = New System.Windows.Forms.Label
        Me.lblSecondaryAttributesTitle = New System.Windows.Forms.Label
        Me.lblPrimaryAttribute1 = New System.Windows.Forms.Label
        Me.lblPrimaryAttribute2 = New System.Windows.Forms.Label
        Me.lblPrimaryAttribute3 = New System.Windows.Forms.Label
        Me.lblPrimaryAttribute4 = New System.Windows.Forms.Label
        Me.lblPrimaryAttribute5 = New System.Windows.Forms.Label
        Me.txtPrimaryAttributeScore1 = New System.Windows.Forms.NumericUpDown
        Me.txtPrimaryAttributeScore2 = New System.Windows.Forms.NumericUpDown
        Me.txtPrimaryAttributeScore3 = New System.Windows.Forms.NumericUpDown
        Me.txtPrimaryAttributeScore4 = New System.Windows.Forms.NumericUpDown
        Me.txtPrimaryAttributeScore5 = New System.Windows.Forms.NumericUpDown
        Me.lblSecondaryAttribute4 = New System.Windows.Forms.Label
        Me.lblSecondaryAttribute3 = New System.Windows.Forms.Label
        Me.lblSecondaryAttribute2 = New System.Windows.Forms.Label
        Me.lblSecondaryAttribute1 = New System.Windows.Forms.Label
        Me.lblAttributePointsCurrent = New System.Windows.Forms.Label
        Me.lblPrimaryAttributeCost1 = New System.Windows.Forms.Label
        Me.lblPrimaryAttributeCost2 = New System.Windows.Forms.Label
        Me.lblPrimaryAttributeCost3 = New System.Windows.Forms.Label
        Me.lblPrimaryAttributeCost4 = New System.Windows.Forms.Label
        Me.lblPrimaryAttributeCost5 = New System.Windows.Forms.Label
        Me.lblSecondaryAttributeCost4 = New System.Windows.Forms.Label
        Me.lblSecondaryAttributeCost3 = New System.Windows.Forms.Label
        Me.lblSecondaryAttributeCost2 = New System.Windows.Forms.Label
        Me.lblSecondaryAttributeCost1 = New System.Windows.Forms.Label
        Me.txtSecondaryAttributeScore4 = New System.Windows.Forms.NumericUpDown
        Me.txtSecondaryAttributeScore3 = New System.Windows.Forms.NumericUpDown
        Me.txtSecondaryAttributeScore2 = New System.Windows.Forms.NumericUpDown
        Me.txtSecondaryAttributeScore1 = New System.Windows.Forms.NumericUpDown
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdExport = New System.Windows.Forms.Button
        Me.lblNotes = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.txtItemAttributeScore5 = New System.Windows.Forms.NumericUpDown
        Me.txtItemAttributeScore4 = New System.Windows.Forms.NumericUpDown
        Me.txtItemAttributeScore3 = New System.Windows.Forms.NumericUpDown
        Me.txtItemAttributeScore2 = New System.Windows.Forms.NumericUpDown
        Me.txtItemAttributeScore1 = New System.Windows.Forms.NumericUpDown
        Me.lblLevelPrimary = New System.Windows.Forms.Label
        Me.lblNextCostPrimary = New System.Windows.Forms.Label
        Me.lblBonusPrimary = New System.Windows.Forms.Label
        Me.lblLevelSecondary = New System.Windows.Forms.Label
        Me.lblNextCostSecondary = New System.Windows.Forms.Label
        CType(Me.txtLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryAttributeScore1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryAttributeScore2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryAttributeScore3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryAttributeScore4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrimaryAttributeScore5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryAttributeScore4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryAttributeScore3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryAttributeScore2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondaryAttributeScore1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemAttributeScore5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemAttributeScore4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemAttributeScore3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemAttributeScore2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemAttributeScore1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(150, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(160, 16)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(150, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'lstPrimary
        '
        Me.lstPrimary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstPrimary.Location = New System.Drawing.Point(160, 43)
        Me.lstPrimary.Name = "lstPrimary"
        Me.lstPrimary.Size = New System.Drawing.Size(152, 21)
        Me.lstPrimary.TabIndex = 5
        '
        'lblPrimary
        '
        Me.lblPrimary.Location = New System.Drawing.Point(8, 48)
        Me.lblPrimary.Name = "lblPrimary"
        Me.lblPrimary.Size = New System.Drawing.Size(144, 16)
        Me.lblPrimary.TabIndex = 4
        Me.lblPrimary.Text = "Primary:"
        Me.lblPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstSecondary
        '
        Me.lstSecondary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstSecondary.Location = New System.Drawing.Point(160, 71)
        Me.lstSecondary.Name = "lstSecondary"
        Me.lstSecondary.Size = New System.Drawing.Size(152, 21)
        Me.lstSecondary.TabIndex = 7
        '
        'lblSecondary
        '
        Me.lblSecondary.Location = New System.Drawing.Point(8, 80)
        Me.lblSecondary.Name = "lblSecondary"
        Me.lblSecondary.Size = New System.Drawing.Size(144, 16)
        Me.lblSecondary.TabIndex = 6
        Me.lblSecondary.Text = "Secondary:"
        Me.lblSecondary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLevel
        '
        Me.lblLevel.Location = New System.Drawing.Point(8, 104)
        Me.lblLevel.Name = "lblLevel"
        Me.lblLevel.Size = New System.Drawing.Size(144, 16)
        Me.lblLevel.TabIndex = 8
        Me.lblLevel.Text = "Level:"
        Me.lblLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLevel
        '
        Me.txtLevel.Location = New System.Drawing.Point(160, 102)
        Me.txtLevel.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtLevel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtLevel.Name = "txtLevel"
        Me.txtLevel.Size = New System.Drawing.Size(40, 20)
        Me.txtLevel.TabIndex = 9
        Me.txtLevel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblAttributePoints
        '
        Me.lblAttributePoints.Location = New System.Drawing.Point(8, 360)
        Me.lblAttributePoints.Name = "lblAttributePoints"
        Me.lblAttributePoints.Size = New System.Drawing.Size(144, 16)
        Me.lblAttributePoints.TabIndex = 10
        Me.lblAttributePoints.Text = "Attribute points:"
        Me.lblAttributePoints.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAttributePointsTotal
        '
        Me.lblAttributePointsTotal.Location = New System.Drawing.Point(192, 360)
        Me.lblAttributePointsTotal.Name = "lblAttributePointsTotal"
        Me.lblAttributePointsTotal.Size = New System.Drawing.Size(32, 16)
        Me.lblAttributePointsTotal.TabIndex = 11
        Me.lblAttributePointsTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkQuest1
        '
        Me.chkQuest1.Location = New System.Drawing.Point(8, 128)
        Me.chkQuest1.Name = "chkQuest1"
        Me.chkQuest1.Size = New System.Drawing.Size(296, 16)
        Me.chkQuest1.TabIndex = 14
        Me.chkQuest1.Text = "Quest : The forgotten wisdom"
        '
        'chkQuest2
        '
        Me.chkQuest2.Location = New System.Drawing.Point(8, 152)
        Me.chkQuest2.Name = "chkQuest2"
        Me.chkQuest2.Size = New System.Drawing.Size(320, 16)
        Me.chkQuest2.TabIndex = 15
        Me.chkQuest2.Text = "Quest : Heroes challenge (Secondary job change)"
        '
        'lblPrimaryAttributesTitle
        '
        Me.lblPrimaryAttributesTitle.Location = New System.Drawing.Point(8, 208)
        Me.lblPrimaryAttributesTitle.Name = "lblPrimaryAttributesTitle"
        Me.lblPrimaryAttributesTitle.Size = New System.Drawing.Size(150, 16)
        Me.lblPrimaryAttributesTitle.TabIndex = 16
        Me.lblPrimaryAttributesTitle.Text = "Primary"
        Me.lblPrimaryAttributesTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttributesTitle
        '
        Me.lblSecondaryAttributesTitle.Location = New System.Drawing.Point(376, 208)
        Me.lblSecondaryAttributesTitle.Name = "lblSecondaryAttributesTitle"
        Me.lblSecondaryAttributesTitle.Size = New System.Drawing.Size(150, 16)
        Me.lblSecondaryAttributesTitle.TabIndex = 17
        Me.lblSecondaryAttributesTitle.Text = "Secondary"
        Me.lblSecondaryAttributesTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttribute1
        '
        Me.lblPrimaryAttribute1.Location = New System.Drawing.Point(8, 232)
        Me.lblPrimaryAttribute1.Name = "lblPrimaryAttribute1"
        Me.lblPrimaryAttribute1.Size = New System.Drawing.Size(150, 16)
        Me.lblPrimaryAttribute1.TabIndex = 18
        Me.lblPrimaryAttribute1.Text = "Energy storage"
        Me.lblPrimaryAttribute1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttribute2
        '
        Me.lblPrimaryAttribute2.Location = New System.Drawing.Point(8, 256)
        Me.lblPrimaryAttribute2.Name = "lblPrimaryAttribute2"
        Me.lblPrimaryAttribute2.Size = New System.Drawing.Size(150, 16)
        Me.lblPrimaryAttribute2.TabIndex = 19
        Me.lblPrimaryAttribute2.Text = "Air magic"
        Me.lblPrimaryAttribute2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttribute3
        '
        Me.lblPrimaryAttribute3.Location = New System.Drawing.Point(8, 280)
        Me.lblPrimaryAttribute3.Name = "lblPrimaryAttribute3"
        Me.lblPrimaryAttribute3.Size = New System.Drawing.Size(150, 16)
        Me.lblPrimaryAttribute3.TabIndex = 20
        Me.lblPrimaryAttribute3.Text = "Fire magic"
        Me.lblPrimaryAttribute3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttribute4
        '
        Me.lblPrimaryAttribute4.Location = New System.Drawing.Point(8, 304)
        Me.lblPrimaryAttribute4.Name = "lblPrimaryAttribute4"
        Me.lblPrimaryAttribute4.Size = New System.Drawing.Size(150, 16)
        Me.lblPrimaryAttribute4.TabIndex = 21
        Me.lblPrimaryAttribute4.Text = "Earth magic"
        Me.lblPrimaryAttribute4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttribute5
        '
        Me.lblPrimaryAttribute5.Location = New System.Drawing.Point(8, 328)
        Me.lblPrimaryAttribute5.Name = "lblPrimaryAttribute5"
        Me.lblPrimaryAttribute5.Size = New System.Drawing.Size(150, 16)
        Me.lblPrimaryAttribute5.TabIndex = 22
        Me.lblPrimaryAttribute5.Text = "Water magic"
        Me.lblPrimaryAttribute5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPrimaryAttributeScore1
        '
        Me.txtPrimaryAttributeScore1.Location = New System.Drawing.Point(160, 230)
        Me.txtPrimaryAttributeScore1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtPrimaryAttributeScore1.Name = "txtPrimaryAttributeScore1"
        Me.txtPrimaryAttributeScore1.Size = New System.Drawing.Size(40, 20)
        Me.txtPrimaryAttributeScore1.TabIndex = 23
        '
        'txtPrimaryAttributeScore2
        '
        Me.txtPrimaryAttributeScore2.Location = New System.Drawing.Point(160, 254)
        Me.txtPrimaryAttributeScore2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtPrimaryAttributeScore2.Name = "txtPrimaryAttributeScore2"
        Me.txtPrimaryAttributeScore2.Size = New System.Drawing.Size(40, 20)
        Me.txtPrimaryAttributeScore2.TabIndex = 24
        '
        'txtPrimaryAttributeScore3
        '
        Me.txtPrimaryAttributeScore3.Location = New System.Drawing.Point(160, 278)
        Me.txtPrimaryAttributeScore3.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtPrimaryAttributeScore3.Name = "txtPrimaryAttributeScore3"
        Me.txtPrimaryAttributeScore3.Size = New System.Drawing.Size(40, 20)
        Me.txtPrimaryAttributeScore3.TabIndex = 25
        '
        'txtPrimaryAttributeScore4
        '
        Me.txtPrimaryAttributeScore4.Location = New System.Drawing.Point(160, 302)
        Me.txtPrimaryAttributeScore4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtPrimaryAttributeScore4.Name = "txtPrimaryAttributeScore4"
        Me.txtPrimaryAttributeScore4.Size = New System.Drawing.Size(40, 20)
        Me.txtPrimaryAttributeScore4.TabIndex = 26
        '
        'txtPrimaryAttributeScore5
        '
        Me.txtPrimaryAttributeScore5.Location = New System.Drawing.Point(160, 326)
        Me.txtPrimaryAttributeScore5.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtPrimaryAttributeScore5.Name = "txtPrimaryAttributeScore5"
        Me.txtPrimaryAttributeScore5.Size = New System.Drawing.Size(40, 20)
        Me.txtPrimaryAttributeScore5.TabIndex = 27
        '
        'lblSecondaryAttribute4
        '
        Me.lblSecondaryAttribute4.Location = New System.Drawing.Point(376, 304)
        Me.lblSecondaryAttribute4.Name = "lblSecondaryAttribute4"
        Me.lblSecondaryAttribute4.Size = New System.Drawing.Size(150, 16)
        Me.lblSecondaryAttribute4.TabIndex = 31
        Me.lblSecondaryAttribute4.Text = "Earth magic"
        Me.lblSecondaryAttribute4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttribute3
        '
        Me.lblSecondaryAttribute3.Location = New System.Drawing.Point(376, 280)
        Me.lblSecondaryAttribute3.Name = "lblSecondaryAttribute3"
        Me.lblSecondaryAttribute3.Size = New System.Drawing.Size(150, 16)
        Me.lblSecondaryAttribute3.TabIndex = 30
        Me.lblSecondaryAttribute3.Text = "Fire magic"
        Me.lblSecondaryAttribute3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttribute2
        '
        Me.lblSecondaryAttribute2.Location = New System.Drawing.Point(376, 256)
        Me.lblSecondaryAttribute2.Name = "lblSecondaryAttribute2"
        Me.lblSecondaryAttribute2.Size = New System.Drawing.Size(150, 16)
        Me.lblSecondaryAttribute2.TabIndex = 29
        Me.lblSecondaryAttribute2.Text = "Air magic"
        Me.lblSecondaryAttribute2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttribute1
        '
        Me.lblSecondaryAttribute1.Location = New System.Drawing.Point(376, 232)
        Me.lblSecondaryAttribute1.Name = "lblSecondaryAttribute1"
        Me.lblSecondaryAttribute1.Size = New System.Drawing.Size(150, 16)
        Me.lblSecondaryAttribute1.TabIndex = 28
        Me.lblSecondaryAttribute1.Text = "Energy storage"
        Me.lblSecondaryAttribute1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAttributePointsCurrent
        '
        Me.lblAttributePointsCurrent.Location = New System.Drawing.Point(160, 360)
        Me.lblAttributePointsCurrent.Name = "lblAttributePointsCurrent"
        Me.lblAttributePointsCurrent.Size = New System.Drawing.Size(32, 16)
        Me.lblAttributePointsCurrent.TabIndex = 43
        Me.lblAttributePointsCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrimaryAttributeCost1
        '
        Me.lblPrimaryAttributeCost1.Location = New System.Drawing.Point(224, 232)
        Me.lblPrimaryAttributeCost1.Name = "lblPrimaryAttributeCost1"
        Me.lblPrimaryAttributeCost1.Size = New System.Drawing.Size(24, 16)
        Me.lblPrimaryAttributeCost1.TabIndex = 44
        Me.lblPrimaryAttributeCost1.Text = "11"
        Me.lblPrimaryAttributeCost1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttributeCost2
        '
        Me.lblPrimaryAttributeCost2.Location = New System.Drawing.Point(224, 256)
        Me.lblPrimaryAttributeCost2.Name = "lblPrimaryAttributeCost2"
        Me.lblPrimaryAttributeCost2.Size = New System.Drawing.Size(23, 16)
        Me.lblPrimaryAttributeCost2.TabIndex = 45
        Me.lblPrimaryAttributeCost2.Text = "11"
        Me.lblPrimaryAttributeCost2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttributeCost3
        '
        Me.lblPrimaryAttributeCost3.Location = New System.Drawing.Point(224, 280)
        Me.lblPrimaryAttributeCost3.Name = "lblPrimaryAttributeCost3"
        Me.lblPrimaryAttributeCost3.Size = New System.Drawing.Size(23, 16)
        Me.lblPrimaryAttributeCost3.TabIndex = 46
        Me.lblPrimaryAttributeCost3.Text = "11"
        Me.lblPrimaryAttributeCost3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttributeCost4
        '
        Me.lblPrimaryAttributeCost4.Location = New System.Drawing.Point(224, 304)
        Me.lblPrimaryAttributeCost4.Name = "lblPrimaryAttributeCost4"
        Me.lblPrimaryAttributeCost4.Size = New System.Drawing.Size(23, 16)
        Me.lblPrimaryAttributeCost4.TabIndex = 47
        Me.lblPrimaryAttributeCost4.Text = "11"
        Me.lblPrimaryAttributeCost4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrimaryAttributeCost5
        '
        Me.lblPrimaryAttributeCost5.Location = New System.Drawing.Point(224, 328)
        Me.lblPrimaryAttributeCost5.Name = "lblPrimaryAttributeCost5"
        Me.lblPrimaryAttributeCost5.Size = New System.Drawing.Size(23, 16)
        Me.lblPrimaryAttributeCost5.TabIndex = 48
        Me.lblPrimaryAttributeCost5.Text = "11"
        Me.lblPrimaryAttributeCost5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttributeCost4
        '
        Me.lblSecondaryAttributeCost4.Location = New System.Drawing.Point(600, 304)
        Me.lblSecondaryAttributeCost4.Name = "lblSecondaryAttributeCost4"
        Me.lblSecondaryAttributeCost4.Size = New System.Drawing.Size(23, 16)
        Me.lblSecondaryAttributeCost4.TabIndex = 59
        Me.lblSecondaryAttributeCost4.Text = "11"
        Me.lblSecondaryAttributeCost4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttributeCost3
        '
        Me.lblSecondaryAttributeCost3.Location = New System.Drawing.Point(600, 280)
        Me.lblSecondaryAttributeCost3.Name = "lblSecondaryAttributeCost3"
        Me.lblSecondaryAttributeCost3.Size = New System.Drawing.Size(23, 16)
        Me.lblSecondaryAttributeCost3.TabIndex = 58
        Me.lblSecondaryAttributeCost3.Text = "11"
        Me.lblSecondaryAttributeCost3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttributeCost2
        '
        Me.lblSecondaryAttributeCost2.Location = New System.Drawing.Point(600, 256)
        Me.lblSecondaryAttributeCost2.Name = "lblSecondaryAttributeCost2"
        Me.lblSecondaryAttributeCost2.Size = New System.Drawing.Size(23, 16)
        Me.lblSecondaryAttributeCost2.TabIndex = 57
        Me.lblSecondaryAttributeCost2.Text = "11"
        Me.lblSecondaryAttributeCost2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSecondaryAttributeCost1
        '
        Me.lblSecondaryAttributeCost1.Location = New System.Drawing.Point(600, 232)
        Me.lblSecondaryAttributeCost1.Name = "lblSecondaryAttributeCost1"
        Me.lblSecondaryAttributeCost1.Size = New System.Drawing.Size(24, 16)
        Me.lblSecondaryAttributeCost1.TabIndex = 56
        Me.lblSecondaryAttributeCost1.Text = "11"
        Me.lblSecondaryAttributeCost1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSecondaryAttributeScore4
        '
        Me.txtSecondaryAttributeScore4.Location = New System.Drawing.Point(528, 302)
        Me.txtSecondaryAttributeScore4.Name = "txtSecondaryAttributeScore4"
        Me.txtSecondaryAttributeScore4.Size = New System.Drawing.Size(40, 20)
        Me.txtSecondaryAttributeScore4.TabIndex = 54
        '
        'txtSecondaryAttributeScore3
        '
        Me.txtSecondaryAttributeScore3.Location = New System.Drawing.Point(528, 278)
        Me.txtSecondaryAttributeScore3.Name = "txtSecondaryAttributeScore3"
        Me.txtSecondaryAttributeScore3.Size = New System.Drawing.Size(40, 20)
        Me.txtSecondaryAttributeScore3.TabIndex = 53
        '
        'txtSecondaryAttributeScore2
        '
        Me.txtSecondaryAttributeScore2.Location = New System.Drawing.Point(528, 254)
        Me.txtSecondaryAttributeScore2.Name = "txtSecondaryAttributeScore2"
        Me.txtSecondaryAttributeScore2.Size = New System.Drawing.Size(40, 20)
        Me.txtSecondaryAttributeScore2.TabIndex = 52
        '
        'txtSecondaryAttributeScore1
        '
        Me.txtSecondaryAttributeScore1.Location = New System.Drawing.Point(528, 230)
        Me.txtSecondaryAttributeScore1.Name = "txtSecondaryAttributeScore1"
        Me.txtSecondaryAttributeScore1.Size = New System.Drawing.Size(40, 20)
        Me.txtSecondaryAttributeScore1.TabIndex = 51
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(376, 148)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(120, 24)
        Me.cmdSave.TabIndex = 61
        Me.cmdSave.Text = "Save"
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(528, 148)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(120, 24)
        Me.cmdExport.TabIndex = 62
        Me.cmdExport.Text = "Export"
        '
        'lblNotes
        '
        Me.lblNotes.Location = New System.Drawing.Point(376, 8)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(150, 16)
        Me.lblNotes.TabIndex = 63
        Me.lblNotes.Text = "Notes:"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(376, 30)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(272, 69)
        Me.txtNotes.TabIndex = 64
        Me.txtNotes.Text = ""
        '
        'txtItemAttributeScore5
        '
        Me.txtItemAttributeScore5.Location = New System.Drawing.Point(288, 326)
        Me.txtItemAttributeScore5.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtItemAttributeScore5.Name = "txtItemAttributeScore5"
        Me.txtItemAttributeScore5.Size = New System.Drawing.Size(32, 20)
        Me.txtItemAttributeScore5.TabIndex = 69
        '
        'txtItemAttributeScore4
        '
        Me.txtItemAttributeScore4.Location = New System.Drawing.Point(288, 302)
        Me.txtItemAttributeScore4.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtItemAttributeScore4.Name = "txtItemAttributeScore4"
        Me.txtItemAttributeScore4.Size = New System.Drawing.Size(32, 20)
        Me.txtItemAttributeScore4.TabIndex = 68
        '
        'txtItemAttributeScore3
        '
        Me.txtItemAttributeScore3.Location = New System.Drawing.Point(288, 278)
        Me.txtItemAttributeScore3.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtItemAttributeScore3.Name = "txtItemAttributeScore3"
        Me.txtItemAttributeScore3.Size = New System.Drawing.Size(32, 20)
        Me.txtItemAttributeScore3.TabIndex = 67
        '
        'txtItemAttributeScore2
        '
        Me.txtItemAttributeScore2.Location = New System.Drawing.Point(288, 254)
        Me.txtItemAttributeScore2.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtItemAttributeScore2.Name = "txtItemAttributeScore2"
        Me.txtItemAttributeScore2.Size = New System.Drawing.Size(32, 20)
        Me.txtItemAttributeScore2.TabIndex = 66
        '
        'txtItemAttributeScore1
        '
        Me.txtItemAttributeScore1.Location = New System.Drawing.Point(288, 230)
        Me.txtItemAttributeScore1.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtItemAttributeScore1.Name = "txtItemAttributeScore1"
        Me.txtItemAttributeScore1.Size = New System.Drawing.Size(32, 20)
        Me.txtItemAttributeScore1.TabIndex = 65
        '
        'lblLevelPrimary
        '
        Me.lblLevelPrimary.Location = New System.Drawing.Point(160, 208)
        Me.lblLevelPrimary.Name = "lblLevelPrimary"
        Me.lblLevelPrimary.Size = New System.Drawing.Size(64, 23)
        Me.lblLevelPrimary.TabIndex = 70
        Me.lblLevelPrimary.Text = "Level"
        '
        'lblNextCostPrimary
        '
        Me.lblNextCostPrimary.Location = New System.Drawing.Point(224, 208)
        Me.lblNextCostPrimary.Name = "lblNextCostPrimary"
        Me.lblNextCostPrimary.Size = New System.Drawing.Size(64, 23)
        Me.lblNextCostPrimary.TabIndex = 70
        Me.lblNextCostPrimary.Text = "NextCost"
        '
        'lblBonusPrimary
        '
        Me.lblBonusPrimary.Location = New System.Drawing.Point(288, 208)
        Me.lblBonusPrimary.Name = "lblBonusPrimary"
        Me.lblBonusPrimary.Size = New System.Drawing.Size(64, 23)
        Me.lblBonusPrimary.TabIndex = 71
        Me.lblBonusPrimary.Text = "Bonus"
        '
        'lblLevelSecondary
        '
        Me.lblLevelSecondary.Location = New System.Drawing.Point(528, 208)
        Me.lblLevelSecondary.Name = "lblLevelSecondary"
        Me.lblLevelSecondary.Size = New System.Drawing.Size(64, 23)
        Me.lblLevelSecondary.TabIndex = 70
        Me.lblLevelSecondary.Text = "Level"
        '
        'lblNextCostSecondary
        '
        Me.lblNextCostSecondary.Location = New System.Drawing.Point(592, 208)
        Me.lblNextCostSecondary.Name = "lblNextCostSecondary"
        Me.lblNextCostSecondary.Size = New System.Drawing.Size(64, 23)
        Me.lblNextCostSecondary.TabIndex = 70
        Me.lblNextCostSecondary.Text = "NextCost"
        '
        'ucTabCharacter
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.Controls.Add(Me.lblBonusPrimary)
        Me.Controls.Add(Me.lblLevelPrimary)
        Me.Controls.Add(Me.txtItemAttributeScore5)
        Me.Controls.Add(Me.txtItemAttributeScore4)
        Me.Controls.Add(Me.txtItemAttributeScore3)
        Me.Controls.Add(Me.txtItemAttributeScore2)
        Me.Controls.Add(Me.txtItemAttributeScore1)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblSecondaryAttributeCost4)
        Me.Controls.Add(Me.lblSecondaryAttributeCost3)
        Me.Controls.Add(Me.lblSecondaryAttributeCost2)
        Me.Controls.Add(Me.lblSecondaryAttributeCost1)
        Me.Controls.Add(Me.txtSecondaryAttributeScore4)
        Me.Controls.Add(Me.txtSecondaryAttributeScore3)
        Me.Controls.Add(Me.txtSecondaryAttributeScore2)
        Me.Controls.Add(Me.txtSecondaryAttributeScore1)
        Me.Controls.Add(Me.lblPrimaryAttributeCost5)
        Me.Controls.Add(Me.lblPrimaryAttributeCost4)
        Me.Controls.Add(Me.lblPrimaryAttributeCost3)
        Me.Controls.Add(Me.lblPrimaryAttributeCost2)
        Me.Controls.Add(Me.lblPrimaryAttributeCost1)
        Me.Controls.Add(Me.lblAttributePointsCurrent)
        Me.Controls.Add(Me.lblSecondaryAttribute4)
        Me.Controls.Add(Me.lblSecondaryAttribute3)
        Me.Controls.Add(Me.lblSecondaryAttribute2)
        Me.Controls.Add(Me.lblSecondaryAttribute1)
        Me.Controls.Add(Me.txtPrimaryAttributeScore5)
        Me.Controls.Add(Me.txtPrimaryAttributeScore4)
        Me.Controls.Add(Me.txtPrimaryAttributeScore3)
        Me.Controls.Add(Me.txtPrimaryAttributeScore2)
        Me.Controls.Add(Me.txtPrimaryAttributeScore1)
        Me.Controls.Add(Me.lblPrimaryAttribute5)
        Me.Controls.Add(Me.lblPrimaryAttribute4)
        Me.Controls.Add(Me.lblPrimaryAttribute3)
        Me.Controls.Add(Me.lblPrimaryAttribute2)
        Me.Controls.Add(Me.lblPrimaryAttribute1)
        Me.Controls.Add(Me.lblSecondaryAttributesTitle)
        Me.Controls.Add(Me.lblPrimaryAttributesTitle)
        Me.Controls.Add(Me.chkQuest2)
        Me.Controls.Add(Me.chkQuest1)
        Me.Controls.Add(Me.lblAttributePointsTotal)
        Me.Controls.Add(Me.lblAttributePoints)
        Me.Controls.Add(Me.txtLevel)
        Me.Controls.Add(Me.lblLevel)
        Me.Controls.Add(Me.lstSecondary)
        Me.Controls.Add(Me.lblSecondary)
        Me.Controls.Add(Me.lstPrimary)
        Me.Controls.Add(Me.lblPrimary)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblNextCostPrimary)
        Me.Controls.Add(Me.lblLevelSecondary)
        Me.Controls.Add(Me.lblNextCostSecondary)
        Me.Name = "ucTabCharacter"
        Me.Size = New System.Drawing.Size(675, 394)
        CType(Me.txtLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryAttributeScore1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryAttributeScore2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryAttributeScore3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryAttributeScore4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrimaryAttributeScore5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryAttributeScore4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryAttributeScore3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryAttributeScore2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondaryAttributeScore1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemAttributeScore5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemAttributeScore4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemAttributeScore3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemAttributeScore2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemAttributeScore1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrimaryAttribute2 As System.Windows.Forms.Label
    Friend WithEvents lblAttributePointsTotal As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttribute5 As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttribute4 As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttribute3 As System.Windows.Forms.Label
    Friend WithEvents txtLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNextCostSecondary As System.Windows.Forms.Label
    Friend WithEvents lblLevelSecondary As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttributeCost1 As System.Windows.Forms.Label
    Friend WithEvents lstSecondary As System.Windows.Forms.ComboBox
    Friend WithEvents lblBonusPrimary As System.Windows.Forms.Label
    Friend WithEvents lblNextCostPrimary As System.Windows.Forms.Label
    Friend WithEvents lblLevelPrimary As System.Windows.Forms.Label
    Friend WithEvents txtItemAttributeScore3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtItemAttributeScore4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents txtItemAttributeScore5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSecondary As System.Windows.Forms.Label
    Friend WithEvents txtItemAttributeScore1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPrimary As System.Windows.Forms.Label
    Friend WithEvents txtItemAttributeScore2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents lstPrimary As System.Windows.Forms.ComboBox
    Friend WithEvents lblAttributePoints As System.Windows.Forms.Label
    Friend WithEvents txtSecondaryAttributeScore1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents chkQuest1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrimaryAttribute1 As System.Windows.Forms.Label
    Friend WithEvents chkQuest2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblPrimaryAttributesTitle As System.Windows.Forms.Label
    Friend WithEvents txtSecondaryAttributeScore2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSecondaryAttributeScore3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSecondaryAttributeScore4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSecondaryAttributesTitle As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttributeCost1 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttributeCost2 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttributeCost3 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttributeCost4 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttribute1 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttribute2 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttribute3 As System.Windows.Forms.Label
    Friend WithEvents lblSecondaryAttribute4 As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttributeCost5 As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttributeCost4 As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttributeCost3 As System.Windows.Forms.Label
    Friend WithEvents lblPrimaryAttributeCost2 As System.Windows.Forms.Label
    Friend WithEvents txtPrimaryAttributeScore5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtPrimaryAttributeScore4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtPrimaryAttributeScore3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtPrimaryAttributeScore1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtPrimaryAttributeScore2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAttributePointsCurrent As System.Windows.Forms.Label

End Class
