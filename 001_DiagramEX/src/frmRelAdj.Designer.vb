<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelAdj
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelAdj))
        Me.ToolStripRelAbs = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonCol1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonRow1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabelColon = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButtonCol2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonRow2 = New System.Windows.Forms.ToolStripButton
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.LabelReference = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStripRelAbs.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripRelAbs
        '
        Me.ToolStripRelAbs.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripRelAbs.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripRelAbs.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStripRelAbs.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripRelAbs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonCol1, Me.ToolStripButtonRow1, Me.ToolStripLabelColon, Me.ToolStripButtonCol2, Me.ToolStripButtonRow2})
        Me.ToolStripRelAbs.Location = New System.Drawing.Point(167, 30)
        Me.ToolStripRelAbs.Name = "ToolStripRelAbs"
        Me.ToolStripRelAbs.Size = New System.Drawing.Size(150, 25)
        Me.ToolStripRelAbs.TabIndex = 2
        Me.ToolStripRelAbs.Text = "ToolStrip1"
        '
        'ToolStripButtonCol1
        '
        Me.ToolStripButtonCol1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonCol1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButtonCol1.Image = CType(resources.GetObject("ToolStripButtonCol1.Image"), System.Drawing.Image)
        Me.ToolStripButtonCol1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCol1.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonCol1.Name = "ToolStripButtonCol1"
        Me.ToolStripButtonCol1.Size = New System.Drawing.Size(32, 25)
        Me.ToolStripButtonCol1.Text = "$AA"
        Me.ToolStripButtonCol1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripButtonCol1.ToolTipText = "Toggle Cell Between Absolute and Relative Reference"
        '
        'ToolStripButtonRow1
        '
        Me.ToolStripButtonRow1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonRow1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButtonRow1.Image = CType(resources.GetObject("ToolStripButtonRow1.Image"), System.Drawing.Image)
        Me.ToolStripButtonRow1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRow1.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonRow1.Name = "ToolStripButtonRow1"
        Me.ToolStripButtonRow1.Size = New System.Drawing.Size(39, 25)
        Me.ToolStripButtonRow1.Text = "$200"
        Me.ToolStripButtonRow1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripButtonRow1.ToolTipText = "Toggle Cell Between Absolute and Relative Reference"
        '
        'ToolStripLabelColon
        '
        Me.ToolStripLabelColon.AutoSize = False
        Me.ToolStripLabelColon.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabelColon.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripLabelColon.Name = "ToolStripLabelColon"
        Me.ToolStripLabelColon.Size = New System.Drawing.Size(5, 22)
        Me.ToolStripLabelColon.Text = ":"
        '
        'ToolStripButtonCol2
        '
        Me.ToolStripButtonCol2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonCol2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButtonCol2.Image = CType(resources.GetObject("ToolStripButtonCol2.Image"), System.Drawing.Image)
        Me.ToolStripButtonCol2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCol2.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonCol2.Name = "ToolStripButtonCol2"
        Me.ToolStripButtonCol2.Size = New System.Drawing.Size(32, 25)
        Me.ToolStripButtonCol2.Text = "$AA"
        Me.ToolStripButtonCol2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripButtonCol2.ToolTipText = "Toggle Cell Between Absolute and Relative Reference"
        '
        'ToolStripButtonRow2
        '
        Me.ToolStripButtonRow2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonRow2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButtonRow2.Image = CType(resources.GetObject("ToolStripButtonRow2.Image"), System.Drawing.Image)
        Me.ToolStripButtonRow2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRow2.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonRow2.Name = "ToolStripButtonRow2"
        Me.ToolStripButtonRow2.Size = New System.Drawing.Size(39, 25)
        Me.ToolStripButtonRow2.Text = "$200"
        Me.ToolStripButtonRow2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripButtonRow2.ToolTipText = "Toggle Cell Between Absolute and Relative Reference"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(259, 66)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(58, 25)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(195, 66)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(58, 25)
        Me.ButtonOk.TabIndex = 4
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'LabelReference
        '
        Me.LabelReference.BackColor = System.Drawing.Color.LightSkyBlue
        Me.LabelReference.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelReference.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelReference.Location = New System.Drawing.Point(2, 3)
        Me.LabelReference.Name = "LabelReference"
        Me.LabelReference.Size = New System.Drawing.Size(315, 27)
        Me.LabelReference.TabIndex = 5
        Me.LabelReference.Text = "sheet1!$a$100:$a$100"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(1, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 61)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Click a Reference/Absolute Button to Toggle Cell Reference:"
        '
        'frmRelAdj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(320, 104)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelReference)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ToolStripRelAbs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRelAdj"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cell Reference Wizard"
        Me.ToolStripRelAbs.ResumeLayout(False)
        Me.ToolStripRelAbs.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripRelAbs As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonCol1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonRow1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabelColon As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButtonCol2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonRow2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Public WithEvents LabelReference As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
