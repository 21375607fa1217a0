<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTabEquipments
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdHead = New System.Windows.Forms.Button
        Me.cmdChest = New System.Windows.Forms.Button
        Me.cmdLegs = New System.Windows.Forms.Button
        Me.cmdHands = New System.Windows.Forms.Button
        Me.cmdFeet = New System.Windows.Forms.Button
        Me.lstUpgrade1 = New System.Windows.Forms.ListBox
        Me.oContextMenu = New System.Windows.Forms.ContextMenu
        Me.lstEquipment = New System.Windows.Forms.ListBox
        Me.lstUpgrade2 = New System.Windows.Forms.ListBox
        Me.cmdWeapon1 = New System.Windows.Forms.Button
        Me.cmdShield1 = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdModify = New System.Windows.Forms.Button
        Me.radCharacterReq = New System.Windows.Forms.RadioButton
        Me.radAllItems = New System.Windows.Forms.RadioButton
        Me.lblKeywords = New System.Windows.Forms.Label
        Me.txtKeywords = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdHead
        '
        Me.cmdHead.Location = New System.Drawing.Point(8, 48)
        Me.cmdHead.Name = "cmdHead"
        Me.cmdHead.Size = New System.Drawing.Size(72, 23)
        Me.cmdHead.TabIndex = 3
        Me.cmdHead.Text = "Head"
        '
        'cmdChest
        '
        Me.cmdChest.Location = New System.Drawing.Point(8, 72)
        Me.cmdChest.Name = "cmdChest"
        Me.cmdChest.Size = New System.Drawing.Size(72, 23)
        Me.cmdChest.TabIndex = 3
        Me.cmdChest.Text = "Chest"
        '
        'cmdLegs
        '
        Me.cmdLegs.Location = New System.Drawing.Point(8, 96)
        Me.cmdLegs.Name = "cmdLegs"
        Me.cmdLegs.Size = New System.Drawing.Size(72, 23)
        Me.cmdLegs.TabIndex = 3
        Me.cmdLegs.Text = "Legs"
        '
        'cmdHands
        '
        Me.cmdHands.Location = New System.Drawing.Point(8, 120)
        Me.cmdHands.Name = "cmdHands"
        Me.cmdHands.Size = New System.Drawing.Size(72, 23)
        Me.cmdHands.TabIndex = 3
        Me.cmdHands.Text = "Hands"
        '
        'cmdFeet
        '
        Me.cmdFeet.Location = New System.Drawing.Point(8, 144)
        Me.cmdFeet.Name = "cmdFeet"
        Me.cmdFeet.Size = New System.Drawing.Size(72, 23)
        Me.cmdFeet.TabIndex = 3
        Me.cmdFeet.Text = "Feet"
        '
        'lstUpgrade1
        '
        Me.lstUpgrade1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUpgrade1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstUpgrade1.ContextMenu = Me.oContextMenu
        Me.lstUpgrade1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstUpgrade1.IntegralHeight = False
        Me.lstUpgrade1.ItemHeight = 40
        Me.lstUpgrade1.Location = New System.Drawing.Point(408, 48)
        Me.lstUpgrade1.Name = "lstUpgrade1"
        Me.lstUpgrade1.Size = New System.Drawing.Size(256, 336)
        Me.lstUpgrade1.TabIndex = 7
        '
        'lstEquipment
        '
        Me.lstEquipment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstEquipment.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstEquipment.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstEquipment.IntegralHeight = False
        Me.lstEquipment.ItemHeight = 90
        Me.lstEquipment.Location = New System.Drawing.Point(88, 48)
        Me.lstEquipment.Name = "lstEquipment"
        Me.lstEquipment.Size = New System.Drawing.Size(312, 336)
        Me.lstEquipment.TabIndex = 8
        '
        'lstUpgrade2
        '
        Me.lstUpgrade2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstUpgrade2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstUpgrade2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstUpgrade2.ItemHeight = 32
        Me.lstUpgrade2.Location = New System.Drawing.Point(408, 232)
        Me.lstUpgrade2.Name = "lstUpgrade2"
        Me.lstUpgrade2.Size = New System.Drawing.Size(256, 128)
        Me.lstUpgrade2.TabIndex = 7
        '
        'cmdWeapon1
        '
        Me.cmdWeapon1.Location = New System.Drawing.Point(8, 180)
        Me.cmdWeapon1.Name = "cmdWeapon1"
        Me.cmdWeapon1.Size = New System.Drawing.Size(72, 23)
        Me.cmdWeapon1.TabIndex = 9
        Me.cmdWeapon1.Text = "Weapon"
        '
        'cmdShield1
        '
        Me.cmdShield1.Location = New System.Drawing.Point(8, 204)
        Me.cmdShield1.Name = "cmdShield1"
        Me.cmdShield1.Size = New System.Drawing.Size(72, 23)
        Me.cmdShield1.TabIndex = 9
        Me.cmdShield1.Text = "Off hand"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(8, 240)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(72, 23)
        Me.cmdAdd.TabIndex = 10
        Me.cmdAdd.Text = "Add"
        '
        'cmdRemove
        '
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Location = New System.Drawing.Point(8, 288)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(72, 23)
        Me.cmdRemove.TabIndex = 11
        Me.cmdRemove.Text = "Delete"
        '
        'cmdModify
        '
        Me.cmdModify.Enabled = False
        Me.cmdModify.Location = New System.Drawing.Point(8, 264)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.Size = New System.Drawing.Size(72, 23)
        Me.cmdModify.TabIndex = 12
        Me.cmdModify.Text = "Modify"
        '
        'radCharacterReq
        '
        Me.radCharacterReq.Location = New System.Drawing.Point(272, 14)
        Me.radCharacterReq.Name = "radCharacterReq"
        Me.radCharacterReq.Size = New System.Drawing.Size(176, 16)
        Me.radCharacterReq.TabIndex = 13
        Me.radCharacterReq.Tag = "ReqSearch"
        Me.radCharacterReq.Text = "Character requirements"
        '
        'radAllItems
        '
        Me.radAllItems.Checked = True
        Me.radAllItems.Location = New System.Drawing.Point(272, 28)
        Me.radAllItems.Name = "radAllItems"
        Me.radAllItems.Size = New System.Drawing.Size(120, 16)
        Me.radAllItems.TabIndex = 14
        Me.radAllItems.TabStop = True
        Me.radAllItems.Tag = "ReqSearch"
        Me.radAllItems.Text = "All items"
        '
        'lblKeywords
        '
        Me.lblKeywords.Location = New System.Drawing.Point(88, 8)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(72, 16)
        Me.lblKeywords.TabIndex = 15
        Me.lblKeywords.Text = "Keywords:"
        '
        'txtKeywords
        '
        Me.txtKeywords.Location = New System.Drawing.Point(88, 24)
        Me.txtKeywords.Name = "txtKeywords"
        Me.txtKeywords.Size = New System.Drawing.Size(176, 20)
        Me.txtKeywords.TabIndex = 16
        Me.txtKeywords.Text = ""
        '
        'ucTabEquipments
        '
        Me.Controls.Add(Me.txtKeywords)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.radAllItems)
        Me.Controls.Add(Me.radCharacterReq)
        Me.Controls.Add(Me.cmdModify)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdWeapon1)
        Me.Controls.Add(Me.lstEquipment)
        Me.Controls.Add(Me.lstUpgrade1)
        Me.Controls.Add(Me.cmdHead)
        Me.Controls.Add(Me.cmdChest)
        Me.Controls.Add(Me.cmdLegs)
        Me.Controls.Add(Me.cmdHands)
        Me.Controls.Add(Me.cmdFeet)
        Me.Controls.Add(Me.lstUpgrade2)
        Me.Controls.Add(Me.cmdShield1)
        Me.Name = "ucTabEquipments"
        Me.Size = New System.Drawing.Size(675, 394)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdHead As System.Windows.Forms.Button
    Friend WithEvents cmdChest As System.Windows.Forms.Button
    Friend WithEvents cmdLegs As System.Windows.Forms.Button
    Friend WithEvents cmdHands As System.Windows.Forms.Button
    Friend WithEvents cmdFeet As System.Windows.Forms.Button
    Friend WithEvents lstUpgrade1 As System.Windows.Forms.ListBox
    Friend WithEvents lstEquipment As System.Windows.Forms.ListBox
    Friend WithEvents cmdWeapon1 As System.Windows.Forms.Button
    Friend WithEvents cmdShield1 As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdModify As System.Windows.Forms.Button
    Friend WithEvents lstUpgrade2 As System.Windows.Forms.ListBox
    Friend WithEvents oContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents radAllItems As System.Windows.Forms.RadioButton
    Friend WithEvents radCharacterReq As System.Windows.Forms.RadioButton
    Friend WithEvents lblKeywords As System.Windows.Forms.Label
    Friend WithEvents txtKeywords As System.Windows.Forms.TextBox

End Class
