<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CellControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CellControl))
        Me.PanelCellHolder = New System.Windows.Forms.Panel
        Me.ToolStripCellRef = New System.Windows.Forms.ToolStrip
        Me.ToolStripTextBoxReference = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripButtonReference = New System.Windows.Forms.ToolStripButton
        Me.ToolStripDropDownButtonNames = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripButtonAdjRel = New System.Windows.Forms.ToolStripButton
        Me.myIconToolStrip = New DiagramEX.IconTools
        Me.PanelCellHolder.SuspendLayout()
        Me.ToolStripCellRef.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelCellHolder
        '
        Me.PanelCellHolder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelCellHolder.BackColor = System.Drawing.Color.Maroon
        Me.PanelCellHolder.Controls.Add(Me.ToolStripCellRef)
        Me.PanelCellHolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCellHolder.Location = New System.Drawing.Point(0, 0)
        Me.PanelCellHolder.Name = "PanelCellHolder"
        Me.PanelCellHolder.Size = New System.Drawing.Size(210, 34)
        Me.PanelCellHolder.TabIndex = 6
        '
        'ToolStripCellRef
        '
        Me.ToolStripCellRef.AutoSize = False
        Me.ToolStripCellRef.CanOverflow = False
        Me.ToolStripCellRef.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripCellRef.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripCellRef.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBoxReference, Me.ToolStripButtonReference, Me.ToolStripDropDownButtonNames, Me.ToolStripButtonAdjRel})
        Me.ToolStripCellRef.Location = New System.Drawing.Point(5, 4)
        Me.ToolStripCellRef.Name = "ToolStripCellRef"
        Me.ToolStripCellRef.Size = New System.Drawing.Size(231, 25)
        Me.ToolStripCellRef.TabIndex = 0
        '
        'ToolStripTextBoxReference
        '
        Me.ToolStripTextBoxReference.AutoSize = False
        Me.ToolStripTextBoxReference.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ToolStripTextBoxReference.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.ToolStripTextBoxReference.ForeColor = System.Drawing.Color.Black
        Me.ToolStripTextBoxReference.Name = "ToolStripTextBoxReference"
        Me.ToolStripTextBoxReference.Size = New System.Drawing.Size(125, 25)
        Me.ToolStripTextBoxReference.Text = "sheet1!$a$100:$a$100"
        '
        'ToolStripButtonReference
        '
        Me.ToolStripButtonReference.AutoSize = False
        Me.ToolStripButtonReference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonReference.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButtonReference.Image = CType(resources.GetObject("ToolStripButtonReference.Image"), System.Drawing.Image)
        Me.ToolStripButtonReference.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonReference.Name = "ToolStripButtonReference"
        Me.ToolStripButtonReference.Size = New System.Drawing.Size(18, 16)
        Me.ToolStripButtonReference.Text = "..."
        Me.ToolStripButtonReference.ToolTipText = "Select a Cell or Range of Cells to Reference in Formula" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripDropDownButtonNames
        '
        Me.ToolStripDropDownButtonNames.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButtonNames.Image = My.Resources.Resources.RangeName
        Me.ToolStripDropDownButtonNames.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonNames.Name = "ToolStripDropDownButtonNames"
        Me.ToolStripDropDownButtonNames.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButtonNames.Text = "[n]"
        Me.ToolStripDropDownButtonNames.ToolTipText = "Select From List of Workbook Ranges"
        '
        'ToolStripButtonAdjRel
        '
        Me.ToolStripButtonAdjRel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAdjRel.Image = My.Resources.Resources.AdjRel
        Me.ToolStripButtonAdjRel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAdjRel.Name = "ToolStripButtonAdjRel"
        Me.ToolStripButtonAdjRel.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAdjRel.Text = "ToolStripSplitButtonAdjRel"
        Me.ToolStripButtonAdjRel.ToolTipText = "Configure Absolute and Relative References"
        Me.ToolStripButtonAdjRel.Visible = False
        '
        'myIconToolStrip
        '
        Me.myIconToolStrip.AutoSize = True
        Me.myIconToolStrip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.myIconToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.myIconToolStrip.Location = New System.Drawing.Point(0, 34)
        Me.myIconToolStrip.Name = "myIconToolStrip"
        Me.myIconToolStrip.ParentControl = Nothing
        Me.myIconToolStrip.Size = New System.Drawing.Size(210, 22)
        Me.myIconToolStrip.sizing = 0
        Me.myIconToolStrip.TabIndex = 5
        '
        'CellControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelCellHolder)
        Me.Controls.Add(Me.myIconToolStrip)
        Me.Name = "CellControl"
        Me.Size = New System.Drawing.Size(210, 56)
        Me.PanelCellHolder.ResumeLayout(False)
        Me.ToolStripCellRef.ResumeLayout(False)
        Me.ToolStripCellRef.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelCellHolder As System.Windows.Forms.Panel
    Friend WithEvents ToolStripCellRef As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonReference As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripTextBoxReference As System.Windows.Forms.ToolStripTextBox
    Public WithEvents myIconToolStrip As DiagramEX.IconTools
    Friend WithEvents ToolStripDropDownButtonNames As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripButtonAdjRel As System.Windows.Forms.ToolStripButton

End Class
