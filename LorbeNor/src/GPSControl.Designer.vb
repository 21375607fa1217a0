Partial Class GPSControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lstMap As System.Windows.Forms.ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstMap = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lstMap
        '
        Me.lstMap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstMap.Items.AddRange(New Object() {"Tyria", "Cantha", "Elona"})
        Me.lstMap.Location = New System.Drawing.Point(8, 8)
        Me.lstMap.Name = "lstMap"
        Me.lstMap.Size = New System.Drawing.Size(96, 21)
        Me.lstMap.TabIndex = 0
        Me.lstMap.TabStop = False
        '
        'GPSControl
        '
        Me.Controls.Add(Me.lstMap)
        Me.Name = "GPSControl"
        Me.Size = New System.Drawing.Size(160, 128)
        Me.ResumeLayout(False)

    End Sub

End Class
