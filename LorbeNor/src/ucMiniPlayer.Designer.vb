<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMiniPlayer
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

    Friend WithEvents oBackGround As System.Windows.Forms.Panel
    Friend WithEvents imgToolbar1Skill1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblClasses As System.Windows.Forms.Label
    Friend WithEvents imgToolbar1Skill2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill5 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar1Skill8 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents imgToolbar2Skill2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill4 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill7 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill8 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill6 As System.Windows.Forms.PictureBox
    Friend WithEvents imgToolbar2Skill5 As System.Windows.Forms.PictureBox
    Friend WithEvents oEmpty As System.Windows.Forms.Panel
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents imgSkillSelected As PictureBox
    Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oBackGround = New System.Windows.Forms.Panel
        Me.imgToolbar2Skill8 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill7 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill6 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill5 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill4 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill3 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill2 = New System.Windows.Forms.PictureBox
        Me.imgToolbar2Skill1 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill8 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill7 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill6 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill5 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill4 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill3 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill2 = New System.Windows.Forms.PictureBox
        Me.imgToolbar1Skill1 = New System.Windows.Forms.PictureBox
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.lblClasses = New System.Windows.Forms.Label
        Me.imgSkillSelected = New System.Windows.Forms.PictureBox
        Me.lblName = New System.Windows.Forms.Label
        Me.oEmpty = New System.Windows.Forms.Panel
        Me.cmdNew = New System.Windows.Forms.Button
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.oContextMenu = New System.Windows.Forms.ContextMenu
        Me.oBackGround.SuspendLayout()
        Me.oEmpty.SuspendLayout()
        Me.SuspendLayout()
        '
        'oBackGround
        '
        Me.oBackGround.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill8)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill7)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill6)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill5)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill4)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill3)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill2)
        Me.oBackGround.Controls.Add(Me.imgToolbar2Skill1)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill8)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill7)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill6)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill5)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill4)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill3)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill2)
        Me.oBackGround.Controls.Add(Me.imgToolbar1Skill1)
        Me.oBackGround.Controls.Add(Me.imgSkillSelected)
        Me.oBackGround.Controls.Add(Me.lblName)
        Me.oBackGround.Controls.Add(Me.cmdRemove)
        Me.oBackGround.Controls.Add(Me.lblClasses)
        Me.oBackGround.Location = New System.Drawing.Point(2, 2)
        Me.oBackGround.Name = "oBackGround"
        Me.oBackGround.Size = New System.Drawing.Size(274, 88)
        Me.oBackGround.TabIndex = 0
        '
        'imgToolbar2Skill8
        '
        Me.imgToolbar2Skill8.Location = New System.Drawing.Point(240, 53)
        Me.imgToolbar2Skill8.Name = "imgToolbar2Skill8"
        Me.imgToolbar2Skill8.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill8.TabIndex = 18
        Me.imgToolbar2Skill8.TabStop = False
        '
        'imgToolbar2Skill7
        '
        Me.imgToolbar2Skill7.Location = New System.Drawing.Point(206, 53)
        Me.imgToolbar2Skill7.Name = "imgToolbar2Skill7"
        Me.imgToolbar2Skill7.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill7.TabIndex = 17
        Me.imgToolbar2Skill7.TabStop = False
        '
        'imgToolbar2Skill6
        '
        Me.imgToolbar2Skill6.Location = New System.Drawing.Point(172, 53)
        Me.imgToolbar2Skill6.Name = "imgToolbar2Skill6"
        Me.imgToolbar2Skill6.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill6.TabIndex = 16
        Me.imgToolbar2Skill6.TabStop = False
        '
        'imgToolbar2Skill5
        '
        Me.imgToolbar2Skill5.Location = New System.Drawing.Point(138, 53)
        Me.imgToolbar2Skill5.Name = "imgToolbar2Skill5"
        Me.imgToolbar2Skill5.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill5.TabIndex = 15
        Me.imgToolbar2Skill5.TabStop = False
        '
        'imgToolbar2Skill4
        '
        Me.imgToolbar2Skill4.Location = New System.Drawing.Point(104, 53)
        Me.imgToolbar2Skill4.Name = "imgToolbar2Skill4"
        Me.imgToolbar2Skill4.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill4.TabIndex = 14
        Me.imgToolbar2Skill4.TabStop = False
        '
        'imgToolbar2Skill3
        '
        Me.imgToolbar2Skill3.Location = New System.Drawing.Point(70, 53)
        Me.imgToolbar2Skill3.Name = "imgToolbar2Skill3"
        Me.imgToolbar2Skill3.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill3.TabIndex = 13
        Me.imgToolbar2Skill3.TabStop = False
        '
        'imgToolbar2Skill2
        '
        Me.imgToolbar2Skill2.Location = New System.Drawing.Point(36, 53)
        Me.imgToolbar2Skill2.Name = "imgToolbar2Skill2"
        Me.imgToolbar2Skill2.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill2.TabIndex = 12
        Me.imgToolbar2Skill2.TabStop = False
        '
        'imgToolbar2Skill1
        '
        Me.imgToolbar2Skill1.Location = New System.Drawing.Point(2, 53)
        Me.imgToolbar2Skill1.Name = "imgToolbar2Skill1"
        Me.imgToolbar2Skill1.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar2Skill1.TabIndex = 2
        Me.imgToolbar2Skill1.TabStop = False
        '
        'imgToolbar1Skill8
        '
        Me.imgToolbar1Skill8.Location = New System.Drawing.Point(240, 18)
        Me.imgToolbar1Skill8.Name = "imgToolbar1Skill8"
        Me.imgToolbar1Skill8.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill8.TabIndex = 10
        Me.imgToolbar1Skill8.TabStop = False
        '
        'imgToolbar1Skill7
        '
        Me.imgToolbar1Skill7.Location = New System.Drawing.Point(206, 18)
        Me.imgToolbar1Skill7.Name = "imgToolbar1Skill7"
        Me.imgToolbar1Skill7.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill7.TabIndex = 9
        Me.imgToolbar1Skill7.TabStop = False
        '
        'imgToolbar1Skill6
        '
        Me.imgToolbar1Skill6.Location = New System.Drawing.Point(172, 18)
        Me.imgToolbar1Skill6.Name = "imgToolbar1Skill6"
        Me.imgToolbar1Skill6.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill6.TabIndex = 8
        Me.imgToolbar1Skill6.TabStop = False
        '
        'imgToolbar1Skill5
        '
        Me.imgToolbar1Skill5.Location = New System.Drawing.Point(138, 18)
        Me.imgToolbar1Skill5.Name = "imgToolbar1Skill5"
        Me.imgToolbar1Skill5.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill5.TabIndex = 7
        Me.imgToolbar1Skill5.TabStop = False
        '
        'imgToolbar1Skill4
        '
        Me.imgToolbar1Skill4.Location = New System.Drawing.Point(104, 18)
        Me.imgToolbar1Skill4.Name = "imgToolbar1Skill4"
        Me.imgToolbar1Skill4.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill4.TabIndex = 6
        Me.imgToolbar1Skill4.TabStop = False
        '
        'imgToolbar1Skill3
        '
        Me.imgToolbar1Skill3.Location = New System.Drawing.Point(70, 18)
        Me.imgToolbar1Skill3.Name = "imgToolbar1Skill3"
        Me.imgToolbar1Skill3.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill3.TabIndex = 5
        Me.imgToolbar1Skill3.TabStop = False
        '
        'imgToolbar1Skill2
        '
        Me.imgToolbar1Skill2.Location = New System.Drawing.Point(36, 18)
        Me.imgToolbar1Skill2.Name = "imgToolbar1Skill2"
        Me.imgToolbar1Skill2.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill2.TabIndex = 4
        Me.imgToolbar1Skill2.TabStop = False
        '
        'imgToolbar1Skill1
        '
        Me.imgToolbar1Skill1.Location = New System.Drawing.Point(2, 18)
        Me.imgToolbar1Skill1.Name = "imgToolbar1Skill1"
        Me.imgToolbar1Skill1.Size = New System.Drawing.Size(32, 32)
        Me.imgToolbar1Skill1.TabIndex = 0
        Me.imgToolbar1Skill1.TabStop = False
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(257, 1)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(15, 15)
        Me.cmdRemove.TabIndex = 11
        Me.cmdRemove.Text = "X"
        '
        'lblClasses
        '
        Me.lblClasses.Location = New System.Drawing.Point(192, 2)
        Me.lblClasses.Name = "lblClasses"
        Me.lblClasses.Size = New System.Drawing.Size(64, 18)
        Me.lblClasses.TabIndex = 3
        '
        'imgSkillSelected
        '
        Me.imgSkillSelected.BackColor = System.Drawing.Color.White
        Me.imgSkillSelected.Location = New System.Drawing.Point(121, 28)
        Me.imgSkillSelected.Name = "imgSkillSelected"
        Me.imgSkillSelected.Size = New System.Drawing.Size(35, 35)
        Me.imgSkillSelected.TabIndex = 19
        Me.imgSkillSelected.TabStop = False
        Me.imgSkillSelected.Visible = False
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(4, 2)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(188, 18)
        Me.lblName.TabIndex = 1
        '
        'oEmpty
        '
        Me.oEmpty.Controls.Add(Me.cmdNew)
        Me.oEmpty.Controls.Add(Me.cmdOpen)
        Me.oEmpty.Location = New System.Drawing.Point(2, 2)
        Me.oEmpty.Name = "oEmpty"
        Me.oEmpty.Size = New System.Drawing.Size(274, 88)
        Me.oEmpty.TabIndex = 1
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(144, 32)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.TabIndex = 1
        Me.cmdNew.Text = "New"
        '
        'cmdOpen
        '
        Me.cmdOpen.Location = New System.Drawing.Point(56, 32)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.TabIndex = 0
        Me.cmdOpen.Text = "Open"
        '
        'ucMiniPlayer
        '
        Me.Controls.Add(Me.oBackGround)
        Me.Controls.Add(Me.oEmpty)
        Me.Name = "ucMiniPlayer"
        Me.Size = New System.Drawing.Size(278, 92)
        Me.oBackGround.ResumeLayout(False)
        Me.oEmpty.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
