<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeyboard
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
        Me.buttonTemplate = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.TextBoxNumber = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'buttonTemplate
        '
        Me.buttonTemplate.BackColor = System.Drawing.SystemColors.Control
        Me.buttonTemplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.buttonTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonTemplate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonTemplate.ForeColor = System.Drawing.Color.Blue
        Me.buttonTemplate.Location = New System.Drawing.Point(69, 232)
        Me.buttonTemplate.Name = "buttonTemplate"
        Me.buttonTemplate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.buttonTemplate.Size = New System.Drawing.Size(22, 22)
        Me.buttonTemplate.TabIndex = 66
        Me.buttonTemplate.Text = "1"
        Me.buttonTemplate.UseVisualStyleBackColor = False
        Me.buttonTemplate.Visible = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.AutoSize = True
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonCancel.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(257, 152)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(54, 22)
        Me.ButtonCancel.TabIndex = 80
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOk
        '
        Me.ButtonOk.AutoSize = True
        Me.ButtonOk.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.ButtonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonOk.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOk.Location = New System.Drawing.Point(218, 152)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(38, 22)
        Me.ButtonOk.TabIndex = 79
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'TextBoxNumber
        '
        Me.TextBoxNumber.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TextBoxNumber.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextBoxNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNumber.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.TextBoxNumber.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxNumber.Name = "TextBoxNumber"
        Me.TextBoxNumber.Size = New System.Drawing.Size(326, 21)
        Me.TextBoxNumber.TabIndex = 81
        '
        'frmKeyboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(326, 181)
        Me.Controls.Add(Me.TextBoxNumber)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.buttonTemplate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmKeyboard"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Keyboard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents buttonTemplate As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents TextBoxNumber As System.Windows.Forms.TextBox
End Class
