<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FunctionControl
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
        Me.PanelFunctions = New System.Windows.Forms.Panel()
        Me.LabelTemplate = New System.Windows.Forms.Label()
        Me.myIconToolStrip = New DiagramEX.IconTools()
        Me.PanelFunctions.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelFunctions
        '
        Me.PanelFunctions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelFunctions.BackColor = System.Drawing.SystemColors.HotTrack
        Me.PanelFunctions.Controls.Add(Me.LabelTemplate)
        Me.PanelFunctions.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFunctions.Location = New System.Drawing.Point(0, 0)
        Me.PanelFunctions.Name = "PanelFunctions"
        Me.PanelFunctions.Size = New System.Drawing.Size(169, 32)
        Me.PanelFunctions.TabIndex = 15
        '
        'LabelTemplate
        '
        Me.LabelTemplate.AutoSize = True
        Me.LabelTemplate.BackColor = System.Drawing.SystemColors.HotTrack
        Me.LabelTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTemplate.Location = New System.Drawing.Point(115, 12)
        Me.LabelTemplate.Name = "LabelTemplate"
        Me.LabelTemplate.Size = New System.Drawing.Size(45, 15)
        Me.LabelTemplate.TabIndex = 12
        Me.LabelTemplate.Text = "Label1"
        Me.LabelTemplate.Visible = False
        '
        'myIconToolStrip
        '
        Me.myIconToolStrip.AutoSize = True
        Me.myIconToolStrip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.myIconToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.myIconToolStrip.Location = New System.Drawing.Point(0, 31)
        Me.myIconToolStrip.Name = "myIconToolStrip"
        Me.myIconToolStrip.ParentControl = Nothing
        Me.myIconToolStrip.Size = New System.Drawing.Size(169, 22)
        Me.myIconToolStrip.sizing = 0
        Me.myIconToolStrip.TabIndex = 14
        '
        'FunctionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.PanelFunctions)
        Me.Controls.Add(Me.myIconToolStrip)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "FunctionControl"
        Me.Size = New System.Drawing.Size(169, 53)
        Me.PanelFunctions.ResumeLayout(False)
        Me.PanelFunctions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents myIconToolStrip As DiagramEX.IconTools
    Friend WithEvents PanelFunctions As System.Windows.Forms.Panel
    Friend WithEvents LabelTemplate As System.Windows.Forms.Label

End Class
