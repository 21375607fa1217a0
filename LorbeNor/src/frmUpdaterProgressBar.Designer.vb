Partial Class frmUpdaterProgressBar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents imgStatus As System.Windows.Forms.PictureBox
    Friend WithEvents imgBackground As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUpdaterProgressBar))
        Me.imgBackground = New System.Windows.Forms.PictureBox
        Me.imgStatus = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'imgBackground
        '
        Me.imgBackground.Image = CType(resources.GetObject("imgBackground.Image"), System.Drawing.Image)
        Me.imgBackground.Location = New System.Drawing.Point(0, 0)
        Me.imgBackground.Name = "imgBackground"
        Me.imgBackground.Size = New System.Drawing.Size(263, 168)
        Me.imgBackground.TabIndex = 3
        Me.imgBackground.TabStop = False
        '
        'imgStatus
        '
        Me.imgStatus.BackColor = System.Drawing.Color.Transparent
        Me.imgStatus.BackgroundImage = CType(resources.GetObject("imgStatus.BackgroundImage"), System.Drawing.Image)
        Me.imgStatus.Location = New System.Drawing.Point(0, 0)
        Me.imgStatus.Name = "imgStatus"
        Me.imgStatus.Size = New System.Drawing.Size(263, 168)
        Me.imgStatus.TabIndex = 4
        Me.imgStatus.TabStop = False
        '
        'frmUpdaterProgressBar
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(255, 161)
        Me.Controls.Add(Me.imgBackground)
        Me.Controls.Add(Me.imgStatus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(263, 188)
        Me.MinimumSize = New System.Drawing.Size(263, 188)
        Me.Name = "frmUpdaterProgressBar"
        Me.Text = "LorbeNor Updater"
        Me.ResumeLayout(False)

    End Sub

End Class
