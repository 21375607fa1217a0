Partial Class ucTabTeams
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

   Friend WithEvents oucMiniPlayer4 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer3 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer2 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer1 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer8 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer7 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer6 As ucMiniPlayer
   Friend WithEvents oucMiniPlayer5 As ucMiniPlayer


   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.oucMiniPlayer4 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer3 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer2 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer1 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer8 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer7 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer6 = New LorbeNor.ucMiniPlayer()
      Me.oucMiniPlayer5 = New LorbeNor.ucMiniPlayer()
      Me.SuspendLayout()
      '
      'oucMiniPlayer4
      '
      Me.oucMiniPlayer4.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer4.Location = New System.Drawing.Point(8, 298)
      Me.oucMiniPlayer4.Name = "oucMiniPlayer4"
      Me.oucMiniPlayer4.PlayerIndex = 0
      Me.oucMiniPlayer4.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer4.TabIndex = 19
      '
      'oucMiniPlayer3
      '
      Me.oucMiniPlayer3.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer3.Location = New System.Drawing.Point(8, 200)
      Me.oucMiniPlayer3.Name = "oucMiniPlayer3"
      Me.oucMiniPlayer3.PlayerIndex = 0
      Me.oucMiniPlayer3.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer3.TabIndex = 18
      '
      'oucMiniPlayer2
      '
      Me.oucMiniPlayer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer2.Location = New System.Drawing.Point(8, 102)
      Me.oucMiniPlayer2.Name = "oucMiniPlayer2"
      Me.oucMiniPlayer2.PlayerIndex = 0
      Me.oucMiniPlayer2.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer2.TabIndex = 17
      '
      'oucMiniPlayer1
      '
      Me.oucMiniPlayer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer1.Location = New System.Drawing.Point(8, 4)
      Me.oucMiniPlayer1.Name = "oucMiniPlayer1"
      Me.oucMiniPlayer1.PlayerIndex = 0
      Me.oucMiniPlayer1.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer1.TabIndex = 16
      '
      'oucMiniPlayer8
      '
      Me.oucMiniPlayer8.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer8.Location = New System.Drawing.Point(296, 298)
      Me.oucMiniPlayer8.Name = "oucMiniPlayer8"
      Me.oucMiniPlayer8.PlayerIndex = 0
      Me.oucMiniPlayer8.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer8.TabIndex = 23
      '
      'oucMiniPlayer7
      '
      Me.oucMiniPlayer7.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer7.Location = New System.Drawing.Point(296, 200)
      Me.oucMiniPlayer7.Name = "oucMiniPlayer7"
      Me.oucMiniPlayer7.PlayerIndex = 0
      Me.oucMiniPlayer7.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer7.TabIndex = 22
      '
      'oucMiniPlayer6
      '
      Me.oucMiniPlayer6.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer6.Location = New System.Drawing.Point(296, 102)
      Me.oucMiniPlayer6.Name = "oucMiniPlayer6"
      Me.oucMiniPlayer6.PlayerIndex = 0
      Me.oucMiniPlayer6.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer6.TabIndex = 21
      '
      'oucMiniPlayer5
      '
      Me.oucMiniPlayer5.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(88, Byte), Integer))
      Me.oucMiniPlayer5.Location = New System.Drawing.Point(296, 4)
      Me.oucMiniPlayer5.Name = "oucMiniPlayer5"
      Me.oucMiniPlayer5.PlayerIndex = 0
      Me.oucMiniPlayer5.Size = New System.Drawing.Size(278, 92)
      Me.oucMiniPlayer5.TabIndex = 20
      '
      'ucTabTeams
      '
      Me.Controls.Add(Me.oucMiniPlayer8)
      Me.Controls.Add(Me.oucMiniPlayer7)
      Me.Controls.Add(Me.oucMiniPlayer6)
      Me.Controls.Add(Me.oucMiniPlayer5)
      Me.Controls.Add(Me.oucMiniPlayer4)
      Me.Controls.Add(Me.oucMiniPlayer3)
      Me.Controls.Add(Me.oucMiniPlayer2)
      Me.Controls.Add(Me.oucMiniPlayer1)
      Me.Name = "ucTabTeams"
      Me.Size = New System.Drawing.Size(675, 394)
      Me.ResumeLayout(False)

   End Sub

End Class
