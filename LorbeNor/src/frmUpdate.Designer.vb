Partial Class frmUpdate
    Inherits System.Windows.Forms.Form

    'La méthode Dispose remplace la méthode Dispose pour nettoyer la liste de composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut etre modifiée a l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas l'aide de l'éditeur de code.
    Friend WithEvents imgTopLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgTopCenter As System.Windows.Forms.PictureBox
    Friend WithEvents imgLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgBottom As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtomLeft As System.Windows.Forms.PictureBox
    Friend WithEvents imgButtonRight As System.Windows.Forms.PictureBox
    Friend WithEvents imgTitle As System.Windows.Forms.PictureBox
    Friend WithEvents txtPathNotes As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblCurrentVersionTitle As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUpdate))
        Me.imgTopLeft = New System.Windows.Forms.PictureBox
        Me.imgTopRight = New System.Windows.Forms.PictureBox
        Me.imgTopCenter = New System.Windows.Forms.PictureBox
        Me.imgLeft = New System.Windows.Forms.PictureBox
        Me.imgRight = New System.Windows.Forms.PictureBox
        Me.imgBottom = New System.Windows.Forms.PictureBox
        Me.imgButtomLeft = New System.Windows.Forms.PictureBox
        Me.imgButtonRight = New System.Windows.Forms.PictureBox
        Me.imgTitle = New System.Windows.Forms.PictureBox
        Me.txtPathNotes = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblCurrentVersionTitle = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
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
        Me.imgTopRight.Location = New System.Drawing.Point(427, 0)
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
        Me.imgTopCenter.Size = New System.Drawing.Size(196, 35)
        Me.imgTopCenter.TabIndex = 2
        Me.imgTopCenter.TabStop = False
        '
        'imgLeft
        '
        Me.imgLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLeft.Location = New System.Drawing.Point(0, 0)
        Me.imgLeft.Name = "imgLeft"
        Me.imgLeft.Size = New System.Drawing.Size(18, 257)
        Me.imgLeft.TabIndex = 10
        Me.imgLeft.TabStop = False
        '
        'imgRight
        '
        Me.imgRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRight.Location = New System.Drawing.Point(428, 24)
        Me.imgRight.Name = "imgRight"
        Me.imgRight.Size = New System.Drawing.Size(17, 225)
        Me.imgRight.TabIndex = 10
        Me.imgRight.TabStop = False
        '
        'imgBottom
        '
        Me.imgBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgBottom.Location = New System.Drawing.Point(0, 238)
        Me.imgBottom.Name = "imgBottom"
        Me.imgBottom.Size = New System.Drawing.Size(436, 17)
        Me.imgBottom.TabIndex = 11
        Me.imgBottom.TabStop = False
        '
        'imgButtomLeft
        '
        Me.imgButtomLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgButtomLeft.Location = New System.Drawing.Point(0, 237)
        Me.imgButtomLeft.Name = "imgButtomLeft"
        Me.imgButtomLeft.Size = New System.Drawing.Size(19, 18)
        Me.imgButtomLeft.TabIndex = 12
        Me.imgButtomLeft.TabStop = False
        '
        'imgButtonRight
        '
        Me.imgButtonRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgButtonRight.Location = New System.Drawing.Point(427, 237)
        Me.imgButtonRight.Name = "imgButtonRight"
        Me.imgButtonRight.Size = New System.Drawing.Size(18, 18)
        Me.imgButtonRight.TabIndex = 13
        Me.imgButtonRight.TabStop = False
        '
        'imgTitle
        '
        Me.imgTitle.Location = New System.Drawing.Point(30, 10)
        Me.imgTitle.Name = "imgTitle"
        Me.imgTitle.Size = New System.Drawing.Size(170, 8)
        Me.imgTitle.TabIndex = 20
        Me.imgTitle.TabStop = False
        '
        'txtPathNotes
        '
        Me.txtPathNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPathNotes.Location = New System.Drawing.Point(32, 72)
        Me.txtPathNotes.Multiline = True
        Me.txtPathNotes.Name = "txtPathNotes"
        Me.txtPathNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPathNotes.Size = New System.Drawing.Size(380, 112)
        Me.txtPathNotes.TabIndex = 21
        Me.txtPathNotes.Text = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(340, 201)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "Ok"
        '
        'lblCurrentVersionTitle
        '
        Me.lblCurrentVersionTitle.Location = New System.Drawing.Point(32, 48)
        Me.lblCurrentVersionTitle.Name = "lblCurrentVersionTitle"
        Me.lblCurrentVersionTitle.TabIndex = 23
        Me.lblCurrentVersionTitle.Text = "Current Version:"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(136, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.TabIndex = 24
        '
        'frmUpdate
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(444, 254)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCurrentVersionTitle)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtPathNotes)
        Me.Controls.Add(Me.imgTitle)
        Me.Controls.Add(Me.imgButtonRight)
        Me.Controls.Add(Me.imgButtomLeft)
        Me.Controls.Add(Me.imgBottom)
        Me.Controls.Add(Me.imgTopRight)
        Me.Controls.Add(Me.imgTopLeft)
        Me.Controls.Add(Me.imgTopCenter)
        Me.Controls.Add(Me.imgLeft)
        Me.Controls.Add(Me.imgRight)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(452, 288)
        Me.Name = "frmUpdate"
        Me.Text = "LorbeNor updater"
        Me.ResumeLayout(False)

    End Sub

End Class
