Partial Class ucTabSkills
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents oSkillDatagrid As SkillDatagrid
    Friend WithEvents txtKeywords As System.Windows.Forms.TextBox
    Friend WithEvents lstSecondary As System.Windows.Forms.ListBox
    Friend WithEvents lstPrimary As System.Windows.Forms.ListBox
    Friend WithEvents lblKeywords As System.Windows.Forms.Label
    Friend WithEvents lblPrimary As System.Windows.Forms.Label
    Friend WithEvents lblSecondary As System.Windows.Forms.Label
    Friend WithEvents lblIconSize As System.Windows.Forms.Label
    Friend WithEvents lstIconSize As System.Windows.Forms.ComboBox
    Friend WithEvents radCharacterClasses As System.Windows.Forms.RadioButton
    Friend WithEvents radAllClasses As System.Windows.Forms.RadioButton
    Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents cmdClearPrimary As System.Windows.Forms.Button
    Friend WithEvents cmdClearSecondary As System.Windows.Forms.Button
    Friend WithEvents chkSkillsLocked As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkillsUnlocked As System.Windows.Forms.CheckBox
    Friend WithEvents panelAllClasses As System.Windows.Forms.Panel
    Friend WithEvents chkElementalist As System.Windows.Forms.CheckBox
    Friend WithEvents chkMesmer As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonk As System.Windows.Forms.CheckBox
    Friend WithEvents chkNecromancer As System.Windows.Forms.CheckBox
    Friend WithEvents chkAssassin As System.Windows.Forms.CheckBox
    Friend WithEvents chkRitualist As System.Windows.Forms.CheckBox
    Friend WithEvents chkRanger As System.Windows.Forms.CheckBox
    Friend WithEvents chkWarrior As System.Windows.Forms.CheckBox
    Friend WithEvents chkParagon As System.Windows.Forms.CheckBox
    Friend WithEvents chkDervish As System.Windows.Forms.CheckBox

    'Windows Form Designer requires the following procedure
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oSkillDatagrid = New SkillDatagrid
        Me.oContextMenu = New System.Windows.Forms.ContextMenu
        Me.txtKeywords = New System.Windows.Forms.TextBox
        Me.lstSecondary = New System.Windows.Forms.ListBox
        Me.lstPrimary = New System.Windows.Forms.ListBox
        Me.lblKeywords = New System.Windows.Forms.Label
        Me.lblPrimary = New System.Windows.Forms.Label
        Me.lblSecondary = New System.Windows.Forms.Label
        Me.lblIconSize = New System.Windows.Forms.Label
        Me.lstIconSize = New System.Windows.Forms.ComboBox
        Me.radCharacterClasses = New System.Windows.Forms.RadioButton
        Me.radAllClasses = New System.Windows.Forms.RadioButton
        Me.cmdClearPrimary = New System.Windows.Forms.Button
        Me.cmdClearSecondary = New System.Windows.Forms.Button
        Me.chkSkillsLocked = New System.Windows.Forms.CheckBox
        Me.chkSkillsUnlocked = New System.Windows.Forms.CheckBox
        Me.panelAllClasses = New System.Windows.Forms.Panel
        Me.chkRitualist = New System.Windows.Forms.CheckBox
        Me.chkAssassin = New System.Windows.Forms.CheckBox
        Me.chkRanger = New System.Windows.Forms.CheckBox
        Me.chkNecromancer = New System.Windows.Forms.CheckBox
        Me.chkMonk = New System.Windows.Forms.CheckBox
        Me.chkMesmer = New System.Windows.Forms.CheckBox
        Me.chkElementalist = New System.Windows.Forms.CheckBox
        Me.chkWarrior = New System.Windows.Forms.CheckBox
        Me.chkParagon = New System.Windows.Forms.CheckBox
        Me.chkDervish = New System.Windows.Forms.CheckBox
        Me.panelAllClasses.SuspendLayout()
        Me.SuspendLayout()
        '
        'oSkillDatagrid
        '
        Me.oSkillDatagrid.Account = Nothing
        Me.oSkillDatagrid.AdjustEnergyCostAndCastTime = False
        Me.oSkillDatagrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oSkillDatagrid.BackColor = System.Drawing.Color.Black
        Me.oSkillDatagrid.BackGroundColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oSkillDatagrid.ContextMenu = Me.oContextMenu
        Me.oSkillDatagrid.CursorPosition = ColumnSelected.None
        Me.oSkillDatagrid.DataSource = Nothing
        Me.oSkillDatagrid.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.oSkillDatagrid.Location = New System.Drawing.Point(0, 120)
        Me.oSkillDatagrid.Name = "oSkillDatagrid"
        Me.oSkillDatagrid.SelectedSkill = Nothing
        Me.oSkillDatagrid.Size = New System.Drawing.Size(675, 272)
        Me.oSkillDatagrid.SortedColumn = ColumnSelected.Attribute
        Me.oSkillDatagrid.SortingAscending = True
        Me.oSkillDatagrid.TabIndex = 0
        Me.oSkillDatagrid.TransparencyLevel = 0.0!
        '
        'txtKeywords
        '
        Me.txtKeywords.Location = New System.Drawing.Point(8, 79)
        Me.txtKeywords.Name = "txtKeywords"
        Me.txtKeywords.Size = New System.Drawing.Size(208, 20)
        Me.txtKeywords.TabIndex = 1
        Me.txtKeywords.Text = ""
        '
        'lstSecondary
        '
        Me.lstSecondary.Location = New System.Drawing.Point(440, 20)
        Me.lstSecondary.Name = "lstSecondary"
        Me.lstSecondary.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSecondary.Size = New System.Drawing.Size(144, 95)
        Me.lstSecondary.TabIndex = 2
        '
        'lstPrimary
        '
        Me.lstPrimary.HorizontalScrollbar = True
        Me.lstPrimary.Location = New System.Drawing.Point(272, 20)
        Me.lstPrimary.Name = "lstPrimary"
        Me.lstPrimary.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPrimary.Size = New System.Drawing.Size(144, 95)
        Me.lstPrimary.TabIndex = 3
        '
        'lblKeywords
        '
        Me.lblKeywords.Location = New System.Drawing.Point(8, 62)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(80, 16)
        Me.lblKeywords.TabIndex = 4
        Me.lblKeywords.Text = "Keywords:"
        '
        'lblPrimary
        '
        Me.lblPrimary.Location = New System.Drawing.Point(272, 4)
        Me.lblPrimary.Name = "lblPrimary"
        Me.lblPrimary.Size = New System.Drawing.Size(80, 16)
        Me.lblPrimary.TabIndex = 5
        Me.lblPrimary.Text = "Primary:"
        '
        'lblSecondary
        '
        Me.lblSecondary.Location = New System.Drawing.Point(440, 4)
        Me.lblSecondary.Name = "lblSecondary"
        Me.lblSecondary.Size = New System.Drawing.Size(100, 16)
        Me.lblSecondary.TabIndex = 6
        Me.lblSecondary.Text = "Secondary:"
        '
        'lblIconSize
        '
        Me.lblIconSize.Location = New System.Drawing.Point(8, 8)
        Me.lblIconSize.Name = "lblIconSize"
        Me.lblIconSize.Size = New System.Drawing.Size(64, 16)
        Me.lblIconSize.TabIndex = 7
        Me.lblIconSize.Text = "Icon size:"
        '
        'lstIconSize
        '
        Me.lstIconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstIconSize.Location = New System.Drawing.Point(8, 24)
        Me.lstIconSize.Name = "lstIconSize"
        Me.lstIconSize.Size = New System.Drawing.Size(80, 21)
        Me.lstIconSize.TabIndex = 8
        '
        'radCharacterClasses
        '
        Me.radCharacterClasses.Checked = True
        Me.radCharacterClasses.Location = New System.Drawing.Point(96, 8)
        Me.radCharacterClasses.Name = "radCharacterClasses"
        Me.radCharacterClasses.Size = New System.Drawing.Size(168, 16)
        Me.radCharacterClasses.TabIndex = 9
        Me.radCharacterClasses.TabStop = True
        Me.radCharacterClasses.Tag = "ClassSearch"
        Me.radCharacterClasses.Text = "Character classes"
        '
        'radAllClasses
        '
        Me.radAllClasses.Location = New System.Drawing.Point(96, 24)
        Me.radAllClasses.Name = "radAllClasses"
        Me.radAllClasses.Size = New System.Drawing.Size(168, 16)
        Me.radAllClasses.TabIndex = 10
        Me.radAllClasses.Tag = "ClassSearch"
        Me.radAllClasses.Text = "All classes"
        '
        'cmdClearPrimary
        '
        Me.cmdClearPrimary.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearPrimary.Location = New System.Drawing.Point(368, 3)
        Me.cmdClearPrimary.Name = "cmdClearPrimary"
        Me.cmdClearPrimary.Size = New System.Drawing.Size(48, 16)
        Me.cmdClearPrimary.TabIndex = 11
        Me.cmdClearPrimary.Text = "Clear"
        '
        'cmdClearSecondary
        '
        Me.cmdClearSecondary.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearSecondary.Location = New System.Drawing.Point(536, 3)
        Me.cmdClearSecondary.Name = "cmdClearSecondary"
        Me.cmdClearSecondary.Size = New System.Drawing.Size(48, 16)
        Me.cmdClearSecondary.TabIndex = 11
        Me.cmdClearSecondary.Text = "Clear"
        '
        'chkSkillsLocked
        '
        Me.chkSkillsLocked.Location = New System.Drawing.Point(96, 40)
        Me.chkSkillsLocked.Name = "chkSkillsLocked"
        Me.chkSkillsLocked.Size = New System.Drawing.Size(168, 16)
        Me.chkSkillsLocked.TabIndex = 12
        Me.chkSkillsLocked.Text = "Skills locked"
        '
        'chkSkillsUnlocked
        '
        Me.chkSkillsUnlocked.Location = New System.Drawing.Point(96, 56)
        Me.chkSkillsUnlocked.Name = "chkSkillsUnlocked"
        Me.chkSkillsUnlocked.Size = New System.Drawing.Size(168, 16)
        Me.chkSkillsUnlocked.TabIndex = 13
        Me.chkSkillsUnlocked.Text = "Skills unlocked"
        '
        'panelAllClasses
        '
        Me.panelAllClasses.Controls.Add(Me.chkRitualist)
        Me.panelAllClasses.Controls.Add(Me.chkAssassin)
        Me.panelAllClasses.Controls.Add(Me.chkRanger)
        Me.panelAllClasses.Controls.Add(Me.chkNecromancer)
        Me.panelAllClasses.Controls.Add(Me.chkMonk)
        Me.panelAllClasses.Controls.Add(Me.chkMesmer)
        Me.panelAllClasses.Controls.Add(Me.chkElementalist)
        Me.panelAllClasses.Controls.Add(Me.chkWarrior)
        Me.panelAllClasses.Controls.Add(Me.chkParagon)
        Me.panelAllClasses.Controls.Add(Me.chkDervish)
        Me.panelAllClasses.Location = New System.Drawing.Point(272, 0)
        Me.panelAllClasses.Name = "panelAllClasses"
        Me.panelAllClasses.Size = New System.Drawing.Size(384, 120)
        Me.panelAllClasses.TabIndex = 14
        Me.panelAllClasses.Visible = False
        '
        'chkRitualist
        '
        Me.chkRitualist.Checked = True
        Me.chkRitualist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRitualist.Location = New System.Drawing.Point(168, 48)
        Me.chkRitualist.Name = "chkRitualist"
        Me.chkRitualist.Size = New System.Drawing.Size(184, 24)
        Me.chkRitualist.TabIndex = 6
        Me.chkRitualist.Text = "R"
        '
        'chkAssassin
        '
        Me.chkAssassin.Checked = True
        Me.chkAssassin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAssassin.Location = New System.Drawing.Point(168, 24)
        Me.chkAssassin.Name = "chkAssassin"
        Me.chkAssassin.Size = New System.Drawing.Size(184, 24)
        Me.chkAssassin.TabIndex = 5
        Me.chkAssassin.Text = "A"
        '
        'chkRanger
        '
        Me.chkRanger.Checked = True
        Me.chkRanger.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRanger.Location = New System.Drawing.Point(8, 96)
        Me.chkRanger.Name = "chkRanger"
        Me.chkRanger.Size = New System.Drawing.Size(160, 24)
        Me.chkRanger.TabIndex = 4
        Me.chkRanger.Text = "R"
        '
        'chkNecromancer
        '
        Me.chkNecromancer.Checked = True
        Me.chkNecromancer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNecromancer.Location = New System.Drawing.Point(8, 72)
        Me.chkNecromancer.Name = "chkNecromancer"
        Me.chkNecromancer.Size = New System.Drawing.Size(160, 24)
        Me.chkNecromancer.TabIndex = 3
        Me.chkNecromancer.Text = "Ne"
        '
        'chkMonk
        '
        Me.chkMonk.Checked = True
        Me.chkMonk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMonk.Location = New System.Drawing.Point(8, 48)
        Me.chkMonk.Name = "chkMonk"
        Me.chkMonk.Size = New System.Drawing.Size(160, 24)
        Me.chkMonk.TabIndex = 2
        Me.chkMonk.Text = "Mo"
        '
        'chkMesmer
        '
        Me.chkMesmer.Checked = True
        Me.chkMesmer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMesmer.Location = New System.Drawing.Point(8, 24)
        Me.chkMesmer.Name = "chkMesmer"
        Me.chkMesmer.Size = New System.Drawing.Size(160, 24)
        Me.chkMesmer.TabIndex = 1
        Me.chkMesmer.Text = "Me"
        '
        'chkElementalist
        '
        Me.chkElementalist.Checked = True
        Me.chkElementalist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkElementalist.Location = New System.Drawing.Point(8, 0)
        Me.chkElementalist.Name = "chkElementalist"
        Me.chkElementalist.Size = New System.Drawing.Size(160, 24)
        Me.chkElementalist.TabIndex = 0
        Me.chkElementalist.Text = "El"
        '
        'chkWarrior
        '
        Me.chkWarrior.Checked = True
        Me.chkWarrior.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWarrior.Location = New System.Drawing.Point(168, 0)
        Me.chkWarrior.Name = "chkWarrior"
        Me.chkWarrior.Size = New System.Drawing.Size(184, 24)
        Me.chkWarrior.TabIndex = 4
        Me.chkWarrior.Text = "W"
        '
        'chkParagon
        '
        Me.chkParagon.Checked = True
        Me.chkParagon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkParagon.Location = New System.Drawing.Point(168, 96)
        Me.chkParagon.Name = "chkParagon"
        Me.chkParagon.Size = New System.Drawing.Size(184, 24)
        Me.chkParagon.TabIndex = 6
        Me.chkParagon.Text = "P"
        '
        'chkDervish
        '
        Me.chkDervish.Checked = True
        Me.chkDervish.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDervish.Location = New System.Drawing.Point(168, 72)
        Me.chkDervish.Name = "chkDervish"
        Me.chkDervish.Size = New System.Drawing.Size(184, 24)
        Me.chkDervish.TabIndex = 5
        Me.chkDervish.Text = "D"
        '
        'ucTabSkills
        '
        Me.Controls.Add(Me.panelAllClasses)
        Me.Controls.Add(Me.chkSkillsUnlocked)
        Me.Controls.Add(Me.chkSkillsLocked)
        Me.Controls.Add(Me.cmdClearPrimary)
        Me.Controls.Add(Me.radAllClasses)
        Me.Controls.Add(Me.radCharacterClasses)
        Me.Controls.Add(Me.lstIconSize)
        Me.Controls.Add(Me.lblIconSize)
        Me.Controls.Add(Me.lblSecondary)
        Me.Controls.Add(Me.lblPrimary)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.lstPrimary)
        Me.Controls.Add(Me.lstSecondary)
        Me.Controls.Add(Me.txtKeywords)
        Me.Controls.Add(Me.oSkillDatagrid)
        Me.Controls.Add(Me.cmdClearSecondary)
        Me.Name = "ucTabSkills"
        Me.Size = New System.Drawing.Size(675, 394)
        Me.panelAllClasses.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
