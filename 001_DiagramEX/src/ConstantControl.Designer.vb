<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConstantControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConstantControl))
        Me.TextBoxValue = New System.Windows.Forms.TextBox
        Me.PanelConstantHolder = New System.Windows.Forms.Panel
        Me.ToolStripPicker = New System.Windows.Forms.ToolStrip
        Me.ToolStripDropDownButtonText = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItemCalculator = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemCalendar = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemKeyboard = New System.Windows.Forms.ToolStripMenuItem
        Me.myIconToolStrip = New IconTools
        Me.PanelConstantHolder.SuspendLayout()
        Me.ToolStripPicker.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxValue
        '
        Me.TextBoxValue.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxValue.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextBoxValue.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxValue.Location = New System.Drawing.Point(4, 7)
        Me.TextBoxValue.Name = "TextBoxValue"
        Me.TextBoxValue.ShortcutsEnabled = False
        Me.TextBoxValue.Size = New System.Drawing.Size(62, 18)
        Me.TextBoxValue.TabIndex = 0
        Me.TextBoxValue.Text = "TEST"
        Me.TextBoxValue.WordWrap = False
        '
        'PanelConstantHolder
        '
        Me.PanelConstantHolder.BackColor = System.Drawing.Color.Navy
        Me.PanelConstantHolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelConstantHolder.Controls.Add(Me.ToolStripPicker)
        Me.PanelConstantHolder.Controls.Add(Me.TextBoxValue)
        Me.PanelConstantHolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConstantHolder.Location = New System.Drawing.Point(0, 0)
        Me.PanelConstantHolder.Name = "PanelConstantHolder"
        Me.PanelConstantHolder.Size = New System.Drawing.Size(106, 32)
        Me.PanelConstantHolder.TabIndex = 1
        '
        'ToolStripPicker
        '
        Me.ToolStripPicker.AutoSize = False
        Me.ToolStripPicker.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripPicker.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStripPicker.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripPicker.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButtonText})
        Me.ToolStripPicker.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ToolStripPicker.Location = New System.Drawing.Point(69, 5)
        Me.ToolStripPicker.Name = "ToolStripPicker"
        Me.ToolStripPicker.Size = New System.Drawing.Size(28, 22)
        Me.ToolStripPicker.TabIndex = 1
        '
        'ToolStripDropDownButtonText
        '
        Me.ToolStripDropDownButtonText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButtonText.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemCalculator, Me.ToolStripMenuItemCalendar, Me.ToolStripMenuItemKeyboard})
        Me.ToolStripDropDownButtonText.Image = CType(resources.GetObject("ToolStripDropDownButtonText.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButtonText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonText.Name = "ToolStripDropDownButtonText"
        Me.ToolStripDropDownButtonText.Size = New System.Drawing.Size(29, 20)
        Me.ToolStripDropDownButtonText.Text = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButtonText.ToolTipText = "Click to Select Various Data Entry Tools"
        '
        'ToolStripMenuItemCalculator
        '
        Me.ToolStripMenuItemCalculator.Image = CType(resources.GetObject("ToolStripMenuItemCalculator.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemCalculator.Name = "ToolStripMenuItemCalculator"
        Me.ToolStripMenuItemCalculator.Size = New System.Drawing.Size(145, 22)
        Me.ToolStripMenuItemCalculator.Text = "Calculator..."
        Me.ToolStripMenuItemCalculator.ToolTipText = "Numeric or Simple Calculation Entry"
        '
        'ToolStripMenuItemCalendar
        '
        Me.ToolStripMenuItemCalendar.Image = CType(resources.GetObject("ToolStripMenuItemCalendar.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemCalendar.Name = "ToolStripMenuItemCalendar"
        Me.ToolStripMenuItemCalendar.Size = New System.Drawing.Size(145, 22)
        Me.ToolStripMenuItemCalendar.Text = "Calendar..."
        Me.ToolStripMenuItemCalendar.ToolTipText = "Select Date from Monthly Calendar"
        '
        'ToolStripMenuItemKeyboard
        '
        Me.ToolStripMenuItemKeyboard.Image = CType(resources.GetObject("ToolStripMenuItemKeyboard.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemKeyboard.Name = "ToolStripMenuItemKeyboard"
        Me.ToolStripMenuItemKeyboard.Size = New System.Drawing.Size(145, 22)
        Me.ToolStripMenuItemKeyboard.Text = "Keyboard..."
        Me.ToolStripMenuItemKeyboard.ToolTipText = "Keyboard Entry with a Mouse"
        '
        'myIconToolStrip
        '
        Me.myIconToolStrip.AutoSize = True
        Me.myIconToolStrip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.myIconToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.myIconToolStrip.Location = New System.Drawing.Point(0, 31)
        Me.myIconToolStrip.Name = "myIconToolStrip"
        Me.myIconToolStrip.ParentControl = Nothing
        Me.myIconToolStrip.Size = New System.Drawing.Size(106, 22)
        Me.myIconToolStrip.sizing = 0
        Me.myIconToolStrip.TabIndex = 4
        '
        'ConstantControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.myIconToolStrip)
        Me.Controls.Add(Me.PanelConstantHolder)
        Me.DoubleBuffered = True
        Me.Name = "ConstantControl"
        Me.Size = New System.Drawing.Size(106, 53)
        Me.PanelConstantHolder.ResumeLayout(False)
        Me.PanelConstantHolder.PerformLayout()
        Me.ToolStripPicker.ResumeLayout(False)
        Me.ToolStripPicker.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxValue As System.Windows.Forms.TextBox
    Friend WithEvents PanelConstantHolder As System.Windows.Forms.Panel
    Friend WithEvents ToolStripPicker As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButtonText As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItemCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCalendar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemKeyboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents myIconToolStrip As IconTools

End Class
