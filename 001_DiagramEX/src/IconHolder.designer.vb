<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IconHolder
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
        Me.PictureBoxIcon = New System.Windows.Forms.PictureBox
        Me.PanelIconHolder = New System.Windows.Forms.Panel
        Me.myIconToolStrip = New DiagramEX.IconTools
        CType(Me.PictureBoxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelIconHolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBoxIcon
        '
        Me.PictureBoxIcon.Image = My.Resources.Resources.DiagramEX_32_x_32
        Me.PictureBoxIcon.Location = New System.Drawing.Point(32, 0)
        Me.PictureBoxIcon.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBoxIcon.Name = "PictureBoxIcon"
        Me.PictureBoxIcon.Size = New System.Drawing.Size(32, 32)
        Me.PictureBoxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxIcon.TabIndex = 0
        Me.PictureBoxIcon.TabStop = False
        '
        'PanelIconHolder
        '
        Me.PanelIconHolder.AutoSize = True
        Me.PanelIconHolder.Controls.Add(Me.PictureBoxIcon)
        Me.PanelIconHolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelIconHolder.Location = New System.Drawing.Point(0, 0)
        Me.PanelIconHolder.Name = "PanelIconHolder"
        Me.PanelIconHolder.Size = New System.Drawing.Size(96, 32)
        Me.PanelIconHolder.TabIndex = 2
        '
        'myIconToolStrip
        '
        Me.myIconToolStrip.AutoSize = True
        Me.myIconToolStrip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.myIconToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.myIconToolStrip.Location = New System.Drawing.Point(0, 31)
        Me.myIconToolStrip.Name = "myIconToolStrip"
        Me.myIconToolStrip.ParentControl = Nothing
        Me.myIconToolStrip.Size = New System.Drawing.Size(96, 22)
        Me.myIconToolStrip.sizing = 0
        Me.myIconToolStrip.TabIndex = 3
        '
        'IconHolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.myIconToolStrip)
        Me.Controls.Add(Me.PanelIconHolder)
        Me.Name = "IconHolder"
        Me.Size = New System.Drawing.Size(96, 53)
        CType(Me.PictureBoxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelIconHolder.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxIcon As System.Windows.Forms.PictureBox
    Friend WithEvents PanelIconHolder As System.Windows.Forms.Panel
    Public WithEvents myIconToolStrip As DiagramEX.IconTools

End Class
