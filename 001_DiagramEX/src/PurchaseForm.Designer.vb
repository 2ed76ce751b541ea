<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseForm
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
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.ButtonPurchase = New System.Windows.Forms.Button
        Me.LabelEmail = New System.Windows.Forms.Label
        Me.TextBoxEmail = New System.Windows.Forms.TextBox
        Me.LabelAuthorization = New System.Windows.Forms.Label
        Me.TextBoxAuthorization = New System.Windows.Forms.TextBox
        Me.ButtonOk = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelInfo
        '
        Me.LabelInfo.Location = New System.Drawing.Point(12, 9)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(308, 42)
        Me.LabelInfo.TabIndex = 0
        Me.LabelInfo.Text = "Purchase a DiagramEX license on-line, then enter the Email and Authorization Code" & _
            " you receive and press Ok."
        '
        'ButtonPurchase
        '
        Me.ButtonPurchase.Location = New System.Drawing.Point(12, 54)
        Me.ButtonPurchase.Name = "ButtonPurchase"
        Me.ButtonPurchase.Size = New System.Drawing.Size(140, 25)
        Me.ButtonPurchase.TabIndex = 1
        Me.ButtonPurchase.Text = "Purchase On-Line..."
        Me.ButtonPurchase.UseVisualStyleBackColor = True
        '
        'LabelEmail
        '
        Me.LabelEmail.AutoSize = True
        Me.LabelEmail.Location = New System.Drawing.Point(12, 92)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(35, 13)
        Me.LabelEmail.TabIndex = 2
        Me.LabelEmail.Text = "Email:"
        '
        'TextBoxEmail
        '
        Me.TextBoxEmail.Location = New System.Drawing.Point(120, 89)
        Me.TextBoxEmail.Name = "TextBoxEmail"
        Me.TextBoxEmail.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxEmail.TabIndex = 3
        '
        'LabelAuthorization
        '
        Me.LabelAuthorization.AutoSize = True
        Me.LabelAuthorization.Location = New System.Drawing.Point(12, 118)
        Me.LabelAuthorization.Name = "LabelAuthorization"
        Me.LabelAuthorization.Size = New System.Drawing.Size(100, 13)
        Me.LabelAuthorization.TabIndex = 4
        Me.LabelAuthorization.Text = "Authorization Code:"
        '
        'TextBoxAuthorization
        '
        Me.TextBoxAuthorization.Location = New System.Drawing.Point(120, 115)
        Me.TextBoxAuthorization.Name = "TextBoxAuthorization"
        Me.TextBoxAuthorization.Size = New System.Drawing.Size(200, 20)
        Me.TextBoxAuthorization.TabIndex = 5
        '
        'ButtonOk
        '
        Me.ButtonOk.Location = New System.Drawing.Point(164, 148)
        Me.ButtonOk.Name = "ButtonOk"
        Me.ButtonOk.Size = New System.Drawing.Size(75, 25)
        Me.ButtonOk.TabIndex = 6
        Me.ButtonOk.Text = "Ok"
        Me.ButtonOk.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(245, 148)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 25)
        Me.ButtonCancel.TabIndex = 7
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'PurchaseForm
        '
        Me.AcceptButton = Me.ButtonOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(332, 185)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOk)
        Me.Controls.Add(Me.TextBoxAuthorization)
        Me.Controls.Add(Me.LabelAuthorization)
        Me.Controls.Add(Me.TextBoxEmail)
        Me.Controls.Add(Me.LabelEmail)
        Me.Controls.Add(Me.ButtonPurchase)
        Me.Controls.Add(Me.LabelInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PurchaseForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Purchase DiagramEX"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents ButtonPurchase As System.Windows.Forms.Button
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents TextBoxEmail As System.Windows.Forms.TextBox
    Friend WithEvents LabelAuthorization As System.Windows.Forms.Label
    Friend WithEvents TextBoxAuthorization As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
