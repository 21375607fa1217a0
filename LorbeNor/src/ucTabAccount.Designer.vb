<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTabAccount
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.oucMiniPlayer4 = New LorbeNor.ucMiniPlayer
        Me.oucMiniPlayer3 = New LorbeNor.ucMiniPlayer
        Me.oucMiniPlayer2 = New LorbeNor.ucMiniPlayer
        Me.oucMiniPlayer1 = New LorbeNor.ucMiniPlayer
        Me.oSkillDatagrid = New LorbeNor.SkillDatagrid
        Me.oContextMenu = New System.Windows.Forms.ContextMenu
        Me.cmdUnlockAll = New System.Windows.Forms.Button
        Me.lblFame = New System.Windows.Forms.Label
        Me.txtFame = New System.Windows.Forms.TextBox
        Me.lblRank = New System.Windows.Forms.Label
        Me.lblRankValue = New System.Windows.Forms.Label
        Me.lblFaction = New System.Windows.Forms.Label
        Me.txtFaction = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'oucMiniPlayer4
        '
        Me.oucMiniPlayer4.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.oucMiniPlayer4.Location = New System.Drawing.Point(387, 297)
        Me.oucMiniPlayer4.Name = "oucMiniPlayer4"
        Me.oucMiniPlayer4.PlayerIndex = 0
        Me.oucMiniPlayer4.Size = New System.Drawing.Size(278, 92)
        Me.oucMiniPlayer4.TabIndex = 15
        '
        'oucMiniPlayer3
        '
        Me.oucMiniPlayer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.oucMiniPlayer3.Location = New System.Drawing.Point(387, 199)
        Me.oucMiniPlayer3.Name = "oucMiniPlayer3"
        Me.oucMiniPlayer3.PlayerIndex = 0
        Me.oucMiniPlayer3.Size = New System.Drawing.Size(278, 92)
        Me.oucMiniPlayer3.TabIndex = 14
        '
        'oucMiniPlayer2
        '
        Me.oucMiniPlayer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.oucMiniPlayer2.Location = New System.Drawing.Point(387, 101)
        Me.oucMiniPlayer2.Name = "oucMiniPlayer2"
        Me.oucMiniPlayer2.PlayerIndex = 0
        Me.oucMiniPlayer2.Size = New System.Drawing.Size(278, 92)
        Me.oucMiniPlayer2.TabIndex = 13
        '
        'oucMiniPlayer1
        '
        Me.oucMiniPlayer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.oucMiniPlayer1.Location = New System.Drawing.Point(387, 3)
        Me.oucMiniPlayer1.Name = "oucMiniPlayer1"
        Me.oucMiniPlayer1.PlayerIndex = 0
        Me.oucMiniPlayer1.Size = New System.Drawing.Size(278, 92)
        Me.oucMiniPlayer1.TabIndex = 12
        '
        'oSkillDatagrid
        '
        Me.oSkillDatagrid.Account = Nothing
        Me.oSkillDatagrid.AdjustEnergyCostAndCastTime = False
        Me.oSkillDatagrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.oSkillDatagrid.BackColor = System.Drawing.Color.Black
        Me.oSkillDatagrid.BackGroundColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.oSkillDatagrid.ContextMenu = Me.oContextMenu
        Me.oSkillDatagrid.CursorPosition = LorbeNor.ColumnSelected.None
        Me.oSkillDatagrid.DataSource = Nothing
        Me.oSkillDatagrid.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.oSkillDatagrid.Location = New System.Drawing.Point(8, 104)
        Me.oSkillDatagrid.Name = "oSkillDatagrid"
        Me.oSkillDatagrid.SelectedSkill = Nothing
        Me.oSkillDatagrid.Size = New System.Drawing.Size(248, 288)
        Me.oSkillDatagrid.SortedColumn = LorbeNor.ColumnSelected.Attribute
        Me.oSkillDatagrid.SortingAscending = True
        Me.oSkillDatagrid.TabIndex = 17
        Me.oSkillDatagrid.TransparencyLevel = 0.0!
        '
        'cmdUnlockAll
        '
        Me.cmdUnlockAll.Location = New System.Drawing.Point(8, 64)
        Me.cmdUnlockAll.Name = "cmdUnlockAll"
        Me.cmdUnlockAll.Size = New System.Drawing.Size(120, 24)
        Me.cmdUnlockAll.TabIndex = 19
        Me.cmdUnlockAll.Text = "Unlock all"
        '
        'lblFame
        '
        Me.lblFame.Location = New System.Drawing.Point(16, 8)
        Me.lblFame.Name = "lblFame"
        Me.lblFame.Size = New System.Drawing.Size(56, 23)
        Me.lblFame.TabIndex = 20
        Me.lblFame.Text = "Fame"
        '
        'txtFame
        '
        Me.txtFame.Location = New System.Drawing.Point(72, 8)
        Me.txtFame.MaxLength = 9
        Me.txtFame.Name = "txtFame"
        Me.txtFame.Size = New System.Drawing.Size(88, 20)
        Me.txtFame.TabIndex = 21
        Me.txtFame.Text = ""
        '
        'lblRank
        '
        Me.lblRank.Location = New System.Drawing.Point(192, 8)
        Me.lblRank.Name = "lblRank"
        Me.lblRank.Size = New System.Drawing.Size(45, 23)
        Me.lblRank.TabIndex = 22
        Me.lblRank.Text = "Rank:"
        '
        'lblRankValue
        '
        Me.lblRankValue.Location = New System.Drawing.Point(240, 8)
        Me.lblRankValue.Name = "lblRankValue"
        Me.lblRankValue.Size = New System.Drawing.Size(24, 23)
        Me.lblRankValue.TabIndex = 23
        Me.lblRankValue.Text = "0"
        '
        'lblFaction
        '
        Me.lblFaction.Location = New System.Drawing.Point(16, 32)
        Me.lblFaction.Name = "lblFaction"
        Me.lblFaction.Size = New System.Drawing.Size(56, 23)
        Me.lblFaction.TabIndex = 24
        Me.lblFaction.Text = "Faction"
        '
        'txtFaction
        '
        Me.txtFaction.Location = New System.Drawing.Point(72, 32)
        Me.txtFaction.MaxLength = 9
        Me.txtFaction.Name = "txtFaction"
        Me.txtFaction.Size = New System.Drawing.Size(88, 20)
        Me.txtFaction.TabIndex = 21
        Me.txtFaction.Text = ""
        '
        'ucTabAccount
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(88, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.Controls.Add(Me.lblFaction)
        Me.Controls.Add(Me.lblRankValue)
        Me.Controls.Add(Me.lblRank)
        Me.Controls.Add(Me.txtFame)
        Me.Controls.Add(Me.lblFame)
        Me.Controls.Add(Me.cmdUnlockAll)
        Me.Controls.Add(Me.oSkillDatagrid)
        Me.Controls.Add(Me.oucMiniPlayer4)
        Me.Controls.Add(Me.oucMiniPlayer3)
        Me.Controls.Add(Me.oucMiniPlayer2)
        Me.Controls.Add(Me.oucMiniPlayer1)
        Me.Controls.Add(Me.txtFaction)
        Me.Name = "ucTabAccount"
        Me.Size = New System.Drawing.Size(675, 394)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents oSkillDatagrid As SkillDatagrid
    Friend WithEvents oucMiniPlayer4 As LorbeNor.ucMiniPlayer
    Friend WithEvents oucMiniPlayer3 As LorbeNor.ucMiniPlayer
    Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents lblRank As System.Windows.Forms.Label
    Friend WithEvents oucMiniPlayer2 As LorbeNor.ucMiniPlayer
    Friend WithEvents lblFame As System.Windows.Forms.Label
    Friend WithEvents cmdUnlockAll As System.Windows.Forms.Button
    Friend WithEvents oucMiniPlayer1 As LorbeNor.ucMiniPlayer
    Friend WithEvents lblRankValue As System.Windows.Forms.Label
    Friend WithEvents lblFaction As System.Windows.Forms.Label
    Friend WithEvents txtFaction As System.Windows.Forms.TextBox
    Friend WithEvents txtFame As System.Windows.Forms.TextBox
End Class
