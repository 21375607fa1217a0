Partial Class ucTabMap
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lstPlace As System.Windows.Forms.ListBox
    Friend WithEvents txtSearchMap As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ucTabMap))
        Me.oGpsControl = New GPSControl
        Me.lstPlace = New System.Windows.Forms.ListBox
        Me.lblResult = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.txtSearchMap = New System.Windows.Forms.TextBox
        Me.cmdZoomOut = New System.Windows.Forms.Button
        Me.oContextMenu = New System.Windows.Forms.ContextMenu
        Me.cmdZoomIn = New System.Windows.Forms.Button
        Me.cmdDisplayName = New System.Windows.Forms.PictureBox
        Me.cmdRemoveNote = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'oGpsControl
        '
        Me.oGpsControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.oGpsControl.CenteredPosition = New System.Drawing.Point(232, 196)
        Me.oGpsControl.DisplayName = True
        Me.oGpsControl.Location = New System.Drawing.Point(216, 0)
        Me.oGpsControl.MapName = PriraFen.MapName.Cantha
        Me.oGpsControl.Name = "oGpsControl"
        Me.oGpsControl.Position = New System.Drawing.Point(0, 0)
        Me.oGpsControl.Size = New System.Drawing.Size(464, 393)
        Me.oGpsControl.TabIndex = 0
        Me.oGpsControl.X = 0
        Me.oGpsControl.Y = 0
        Me.oGpsControl.Zoom = 1
        '
        'lstPlace
        '
        Me.lstPlace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstPlace.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstPlace.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstPlace.IntegralHeight = False
        Me.lstPlace.ItemHeight = 20
        Me.lstPlace.Location = New System.Drawing.Point(8, 64)
        Me.lstPlace.Name = "lstPlace"
        Me.lstPlace.Size = New System.Drawing.Size(200, 328)
        Me.lstPlace.TabIndex = 9
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(8, 48)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(100, 16)
        Me.lblResult.TabIndex = 8
        Me.lblResult.Text = "Result:"
        '
        'lblSearch
        '
        Me.lblSearch.Location = New System.Drawing.Point(8, 8)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(100, 16)
        Me.lblSearch.TabIndex = 7
        Me.lblSearch.Text = "Search:"
        '
        'txtSearchMap
        '
        Me.txtSearchMap.Location = New System.Drawing.Point(8, 24)
        Me.txtSearchMap.Name = "txtSearchMap"
        Me.txtSearchMap.Size = New System.Drawing.Size(200, 20)
        Me.txtSearchMap.TabIndex = 6
        Me.txtSearchMap.Text = ""
        '
        'cmdZoomOut
        '
        Me.cmdZoomOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdZoomOut.Location = New System.Drawing.Point(640, 5)
        Me.cmdZoomOut.Name = "cmdZoomOut"
        Me.cmdZoomOut.Size = New System.Drawing.Size(16, 16)
        Me.cmdZoomOut.TabIndex = 10
        Me.cmdZoomOut.Text = "+"
        '
        'cmdZoomIn
        '
        Me.cmdZoomIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdZoomIn.Location = New System.Drawing.Point(612, 5)
        Me.cmdZoomIn.Name = "cmdZoomIn"
        Me.cmdZoomIn.Size = New System.Drawing.Size(16, 16)
        Me.cmdZoomIn.TabIndex = 10
        Me.cmdZoomIn.Text = "-"
        '
        'cmdDisplayName
        '
        Me.cmdDisplayName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDisplayName.Image = CType(resources.GetObject("cmdDisplayName.Image"), System.Drawing.Image)
        Me.cmdDisplayName.Location = New System.Drawing.Point(584, 5)
        Me.cmdDisplayName.Name = "cmdDisplayName"
        Me.cmdDisplayName.Size = New System.Drawing.Size(16, 16)
        Me.cmdDisplayName.TabIndex = 11
        Me.cmdDisplayName.TabStop = False
        '
        'cmdRemoveNote
        '
        Me.cmdRemoveNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveNote.Image = CType(resources.GetObject("cmdRemoveNote.Image"), System.Drawing.Image)
        Me.cmdRemoveNote.Location = New System.Drawing.Point(584, 5)
        Me.cmdRemoveNote.Name = "cmdRemoveNote"
        Me.cmdRemoveNote.Size = New System.Drawing.Size(16, 16)
        Me.cmdRemoveNote.TabIndex = 11
        Me.cmdRemoveNote.TabStop = False
        Me.cmdRemoveNote.Visible = False
        '
        'ucTabMap
        '
        Me.Controls.Add(Me.cmdZoomOut)
        Me.Controls.Add(Me.lstPlace)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.txtSearchMap)
        Me.Controls.Add(Me.cmdZoomIn)
        Me.Controls.Add(Me.cmdRemoveNote)
        Me.Controls.Add(Me.cmdDisplayName)
        Me.Controls.Add(Me.oGpsControl)
        Me.Name = "ucTabMap"
        Me.Size = New System.Drawing.Size(675, 394)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oGpsControl As LorbeNor.GPSControl
    Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents cmdZoomOut As System.Windows.Forms.Button
    Friend WithEvents cmdZoomIn As System.Windows.Forms.Button
    Friend WithEvents cmdDisplayName As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRemoveNote As System.Windows.Forms.PictureBox

End Class
