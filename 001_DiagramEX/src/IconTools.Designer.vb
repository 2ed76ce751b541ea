<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IconTools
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IconTools))
        Me.ToolStripIcons = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSplitButtonIconLabel = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripMenuItemConnections = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorHelp = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemExcelHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDiagramEXHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripIcons.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripIcons
        '
        Me.ToolStripIcons.CanOverflow = False
        Me.ToolStripIcons.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripIcons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButtonIconLabel})
        Me.ToolStripIcons.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripIcons.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripIcons.Name = "ToolStripIcons"
        Me.ToolStripIcons.Size = New System.Drawing.Size(0, 41)
        Me.ToolStripIcons.TabIndex = 0
        Me.ToolStripIcons.Text = "ToolStrip1"
        '
        'ToolStripSplitButtonIconLabel
        '
        Me.ToolStripSplitButtonIconLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButtonIconLabel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemConnections, Me.ToolStripMenuItemDelete, Me.ToolStripSeparatorHelp, Me.ToolStripMenuItemHelp})
        Me.ToolStripSplitButtonIconLabel.Image = CType(resources.GetObject("ToolStripSplitButtonIconLabel.Image"), System.Drawing.Image)
        Me.ToolStripSplitButtonIconLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButtonIconLabel.Name = "ToolStripSplitButtonIconLabel"
        Me.ToolStripSplitButtonIconLabel.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripSplitButtonIconLabel.Text = "[fillin at runtime]"
        '
        'ToolStripMenuItemConnections
        '
        Me.ToolStripMenuItemConnections.Image = My.Resources.Resources.ConnectionArrow
        Me.ToolStripMenuItemConnections.Name = "ToolStripMenuItemConnections"
        Me.ToolStripMenuItemConnections.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItemConnections.Text = "Connect"
        Me.ToolStripMenuItemConnections.ToolTipText = "Connect a Forumla Item to Another"
        '
        'ToolStripMenuItemDelete
        '
        Me.ToolStripMenuItemDelete.Image = My.Resources.Resources.DeleteHS
        Me.ToolStripMenuItemDelete.Name = "ToolStripMenuItemDelete"
        Me.ToolStripMenuItemDelete.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItemDelete.Text = "Delete"
        Me.ToolStripMenuItemDelete.ToolTipText = "Remove an Item from the Formula"
        '
        'ToolStripSeparatorHelp
        '
        Me.ToolStripSeparatorHelp.Name = "ToolStripSeparatorHelp"
        Me.ToolStripSeparatorHelp.Size = New System.Drawing.Size(167, 6)
        '
        'ToolStripMenuItemHelp
        '
        Me.ToolStripMenuItemHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemExcelHelp, Me.ToolStripMenuItemDiagramEXHelp})
        Me.ToolStripMenuItemHelp.Image = My.Resources.Resources.Help
        Me.ToolStripMenuItemHelp.Name = "ToolStripMenuItemHelp"
        Me.ToolStripMenuItemHelp.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItemHelp.Text = "Help"
        '
        'ToolStripMenuItemExcelHelp
        '
        Me.ToolStripMenuItemExcelHelp.Image = My.Resources.Resources.Excel2007_16_x_16
        Me.ToolStripMenuItemExcelHelp.Name = "ToolStripMenuItemExcelHelp"
        Me.ToolStripMenuItemExcelHelp.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItemExcelHelp.Text = "Excel"
        '
        'ToolStripMenuItemDiagramEXHelp
        '
        Me.ToolStripMenuItemDiagramEXHelp.Image = My.Resources.Resources.DiagramEX_16_x_16
        Me.ToolStripMenuItemDiagramEXHelp.Name = "ToolStripMenuItemDiagramEXHelp"
        Me.ToolStripMenuItemDiagramEXHelp.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItemDiagramEXHelp.Text = "DiagramEX"
        '
        'IconTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.ToolStripIcons)
        Me.Name = "IconTools"
        Me.Size = New System.Drawing.Size(0, 41)
        Me.ToolStripIcons.ResumeLayout(False)
        Me.ToolStripIcons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripMenuItemConnections As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripMenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorHelp As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemExcelHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDiagramEXHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripIcons As System.Windows.Forms.ToolStrip
    Public WithEvents ToolStripSplitButtonIconLabel As System.Windows.Forms.ToolStripSplitButton

End Class
