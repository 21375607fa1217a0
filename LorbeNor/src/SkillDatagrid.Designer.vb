Partial Class SkillDatagrid
  Inherits System.Windows.Forms.UserControl

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (Me.components Is Nothing) Then
        Me.components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Friend WithEvents _oScrollBar As System.Windows.Forms.VScrollBar
  Private components As System.ComponentModel.IContainer

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me._oScrollBar = New System.Windows.Forms.VScrollBar
    Me.SuspendLayout()
    '
    '_oScrollBar
    '
    Me._oScrollBar.Dock = System.Windows.Forms.DockStyle.Right
    Me._oScrollBar.LargeChange = 1
    Me._oScrollBar.Location = New System.Drawing.Point(696, 0)
    Me._oScrollBar.Name = "_oScrollBar"
    Me._oScrollBar.Size = New System.Drawing.Size(16, 408)
    Me._oScrollBar.TabIndex = 0
    '
    'SkillDatagrid
    '
    Me.BackColor = System.Drawing.Color.Black
    Me.Controls.Add(Me._oScrollBar)
    Me.Name = "SkillDatagrid"
    Me.Size = New System.Drawing.Size(712, 408)
    Me.ResumeLayout(False)
  End Sub

End Class
