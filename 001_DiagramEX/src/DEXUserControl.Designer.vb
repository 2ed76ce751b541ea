<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DEXUserControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DEXUserControl))
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelFormula = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelCellTemplate = New System.Windows.Forms.Label()
        Me.LabelHelpFont = New System.Windows.Forms.Label()
        Me.ToolStripFormula = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelCell = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonOk = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonValidate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonShrink = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonExpand = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButtonHelp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItemDiagramEXHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemPurchaseDiagramEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemZenvaVanSoftware = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemAboutDiagramEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabelTrialStatus = New System.Windows.Forms.ToolStripLabel()
        Me.ListViewFormulas = New System.Windows.Forms.ListView()
        Me.ColumnHeaderFormula = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderStart = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeaderWidth = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStripToolkit = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonDefaultPoint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSubtract = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonMultiply = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDivide = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCell = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonConstant = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonFunction = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonLeftParenthesis = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonRightParenthesis = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAmpersand = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPowerOf = New System.Windows.Forms.ToolStripButton()
        Me.PanelFormula.SuspendLayout()
        Me.ToolStripFormula.SuspendLayout()
        Me.ToolStripToolkit.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "Add.ico")
        Me.ImageList16.Images.SetKeyName(1, "Subtract.ico")
        Me.ImageList16.Images.SetKeyName(2, "Multiply.ico")
        Me.ImageList16.Images.SetKeyName(3, "Divide.ico")
        Me.ImageList16.Images.SetKeyName(4, "LeftParenth.ico")
        Me.ImageList16.Images.SetKeyName(5, "RightParenth.ico")
        Me.ImageList16.Images.SetKeyName(6, "Ampersand.ico")
        Me.ImageList16.Images.SetKeyName(7, "CLSDFOLD.ICO")
        Me.ImageList16.Images.SetKeyName(8, "OPENFOLD.ICO")
        Me.ImageList16.Images.SetKeyName(9, "Cell.ico")
        Me.ImageList16.Images.SetKeyName(10, "Constant.ico")
        Me.ImageList16.Images.SetKeyName(11, "equal.ico")
        Me.ImageList16.Images.SetKeyName(12, "lessthan.ico")
        Me.ImageList16.Images.SetKeyName(13, "lessthanequalto.ico")
        Me.ImageList16.Images.SetKeyName(14, "greaterthan.ico")
        Me.ImageList16.Images.SetKeyName(15, "greaterthanequalto.ico")
        Me.ImageList16.Images.SetKeyName(16, "if.ico")
        Me.ImageList16.Images.SetKeyName(17, "And.ico")
        Me.ImageList16.Images.SetKeyName(18, "Or.ico")
        Me.ImageList16.Images.SetKeyName(19, "Start.ico")
        Me.ImageList16.Images.SetKeyName(20, "End.ico")
        Me.ImageList16.Images.SetKeyName(21, "Collapse_large.bmp")
        Me.ImageList16.Images.SetKeyName(22, "Expand_large.bmp")
        Me.ImageList16.Images.SetKeyName(23, "Function.ico")
        Me.ImageList16.Images.SetKeyName(24, "Comma.ico")
        Me.ImageList16.Images.SetKeyName(25, "PowerOf.ico")
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "Add.ico")
        Me.ImageList32.Images.SetKeyName(1, "Subtract.ico")
        Me.ImageList32.Images.SetKeyName(2, "Multiply.ico")
        Me.ImageList32.Images.SetKeyName(3, "Divide.ico")
        Me.ImageList32.Images.SetKeyName(4, "LeftParenth.ico")
        Me.ImageList32.Images.SetKeyName(5, "RightParenth.ico")
        Me.ImageList32.Images.SetKeyName(6, "Ampersand.ico")
        Me.ImageList32.Images.SetKeyName(7, "")
        Me.ImageList32.Images.SetKeyName(8, "")
        Me.ImageList32.Images.SetKeyName(9, "Cell.ico")
        Me.ImageList32.Images.SetKeyName(10, "Constant.ico")
        Me.ImageList32.Images.SetKeyName(11, "equal.ico")
        Me.ImageList32.Images.SetKeyName(12, "lessthan.ico")
        Me.ImageList32.Images.SetKeyName(13, "lessthanequalto.ico")
        Me.ImageList32.Images.SetKeyName(14, "greaterthan.ico")
        Me.ImageList32.Images.SetKeyName(15, "greaterthanequalto.ico")
        Me.ImageList32.Images.SetKeyName(16, "if.ico")
        Me.ImageList32.Images.SetKeyName(17, "")
        Me.ImageList32.Images.SetKeyName(18, "")
        Me.ImageList32.Images.SetKeyName(19, "Start.ico")
        Me.ImageList32.Images.SetKeyName(20, "End.ico")
        Me.ImageList32.Images.SetKeyName(21, "")
        Me.ImageList32.Images.SetKeyName(22, "")
        Me.ImageList32.Images.SetKeyName(23, "Function.ico")
        Me.ImageList32.Images.SetKeyName(24, "Comma.ico")
        Me.ImageList32.Images.SetKeyName(25, "PowerOf.ico")
        '
        'PanelFormula
        '
        Me.PanelFormula.AllowDrop = True
        Me.PanelFormula.AutoScroll = True
        Me.PanelFormula.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelFormula.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.PanelFormula.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelFormula.Controls.Add(Me.Label1)
        Me.PanelFormula.Controls.Add(Me.LabelCellTemplate)
        Me.PanelFormula.Controls.Add(Me.LabelHelpFont)
        Me.PanelFormula.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelFormula.Location = New System.Drawing.Point(3, 149)
        Me.PanelFormula.Name = "PanelFormula"
        Me.PanelFormula.Size = New System.Drawing.Size(664, 248)
        Me.PanelFormula.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(297, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 16)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'LabelCellTemplate
        '
        Me.LabelCellTemplate.AutoSize = True
        Me.LabelCellTemplate.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCellTemplate.ForeColor = System.Drawing.Color.Maroon
        Me.LabelCellTemplate.Location = New System.Drawing.Point(232, 68)
        Me.LabelCellTemplate.Name = "LabelCellTemplate"
        Me.LabelCellTemplate.Size = New System.Drawing.Size(49, 14)
        Me.LabelCellTemplate.TabIndex = 20
        Me.LabelCellTemplate.Text = "Label1"
        Me.LabelCellTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelCellTemplate.Visible = False
        '
        'LabelHelpFont
        '
        Me.LabelHelpFont.AutoSize = True
        Me.LabelHelpFont.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelpFont.Location = New System.Drawing.Point(4, 51)
        Me.LabelHelpFont.Name = "LabelHelpFont"
        Me.LabelHelpFont.Size = New System.Drawing.Size(63, 13)
        Me.LabelHelpFont.TabIndex = 0
        Me.LabelHelpFont.Text = "[helpfont]"
        Me.LabelHelpFont.Visible = False
        '
        'ToolStripFormula
        '
        Me.ToolStripFormula.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripFormula.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelCell, Me.ToolStripButtonOk, Me.ToolStripButtonCancel, Me.ToolStripButtonValidate, Me.ToolStripSeparator7, Me.ToolStripButtonShrink, Me.ToolStripButtonExpand, Me.ToolStripSeparator8, Me.ToolStripDropDownButtonHelp, Me.ToolStripLabelTrialStatus})
        Me.ToolStripFormula.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripFormula.Name = "ToolStripFormula"
        Me.ToolStripFormula.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolStripFormula.Size = New System.Drawing.Size(664, 25)
        Me.ToolStripFormula.TabIndex = 17
        '
        'ToolStripLabelCell
        '
        Me.ToolStripLabelCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabelCell.Name = "ToolStripLabelCell"
        Me.ToolStripLabelCell.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripButtonOk
        '
        Me.ToolStripButtonOk.Image = My.Resources.Resources.Ok
        Me.ToolStripButtonOk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOk.Name = "ToolStripButtonOk"
        Me.ToolStripButtonOk.Size = New System.Drawing.Size(40, 22)
        Me.ToolStripButtonOk.Text = "&Ok"
        Me.ToolStripButtonOk.ToolTipText = "Accepts Changes to Formula"
        '
        'ToolStripButtonCancel
        '
        Me.ToolStripButtonCancel.Image = My.Resources.Resources.Cancel
        Me.ToolStripButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCancel.Name = "ToolStripButtonCancel"
        Me.ToolStripButtonCancel.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripButtonCancel.Text = "&Cancel"
        Me.ToolStripButtonCancel.ToolTipText = "Cancel Changes to Formula"
        '
        'ToolStripButtonValidate
        '
        Me.ToolStripButtonValidate.Image = CType(resources.GetObject("ToolStripButtonValidate.Image"), System.Drawing.Image)
        Me.ToolStripButtonValidate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonValidate.Name = "ToolStripButtonValidate"
        Me.ToolStripButtonValidate.Size = New System.Drawing.Size(65, 22)
        Me.ToolStripButtonValidate.Text = "&Validate"
        Me.ToolStripButtonValidate.ToolTipText = "Validate Formula"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonShrink
        '
        Me.ToolStripButtonShrink.Image = My.Resources.Resources.Shrink
        Me.ToolStripButtonShrink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonShrink.Name = "ToolStripButtonShrink"
        Me.ToolStripButtonShrink.Size = New System.Drawing.Size(56, 22)
        Me.ToolStripButtonShrink.Tag = "100"
        Me.ToolStripButtonShrink.Text = "&Shrink"
        Me.ToolStripButtonShrink.ToolTipText = "Shrink Formula Size"
        '
        'ToolStripButtonExpand
        '
        Me.ToolStripButtonExpand.Image = My.Resources.Resources.Expand
        Me.ToolStripButtonExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExpand.Name = "ToolStripButtonExpand"
        Me.ToolStripButtonExpand.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButtonExpand.Text = "&Grow"
        Me.ToolStripButtonExpand.ToolTipText = "Shrink Formula Size"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButtonHelp
        '
        Me.ToolStripDropDownButtonHelp.AutoSize = False
        Me.ToolStripDropDownButtonHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButtonHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemDiagramEXHelp, Me.ToolStripSeparator1, Me.ToolStripMenuItemPurchaseDiagramEX, Me.ToolStripMenuItemSupport, Me.ToolStripMenuItemUpdate, Me.ToolStripSeparator2, Me.ToolStripMenuItemZenvaVanSoftware, Me.ToolStripSeparator3, Me.ToolStripMenuItemAboutDiagramEX})
        Me.ToolStripDropDownButtonHelp.Image = My.Resources.Resources.Help
        Me.ToolStripDropDownButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonHelp.Name = "ToolStripDropDownButtonHelp"
        Me.ToolStripDropDownButtonHelp.Size = New System.Drawing.Size(50, 22)
        Me.ToolStripDropDownButtonHelp.Text = "Help"
        Me.ToolStripDropDownButtonHelp.ToolTipText = "Purchase, Get Help and Get Info"
        '
        'ToolStripMenuItemDiagramEXHelp
        '
        Me.ToolStripMenuItemDiagramEXHelp.Image = My.Resources.Resources.Help
        Me.ToolStripMenuItemDiagramEXHelp.Name = "ToolStripMenuItemDiagramEXHelp"
        Me.ToolStripMenuItemDiagramEXHelp.Size = New System.Drawing.Size(240, 22)
        Me.ToolStripMenuItemDiagramEXHelp.Text = "DiagramEX Help . . ."
        Me.ToolStripMenuItemDiagramEXHelp.ToolTipText = "Help With DiagramEX"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(237, 6)
        '
        'ToolStripMenuItemPurchaseDiagramEX
        '
        Me.ToolStripMenuItemPurchaseDiagramEX.Name = "ToolStripMenuItemPurchaseDiagramEX"
        Me.ToolStripMenuItemPurchaseDiagramEX.Size = New System.Drawing.Size(240, 22)
        Me.ToolStripMenuItemPurchaseDiagramEX.Text = "Purchase DiagramEX..."
        Me.ToolStripMenuItemPurchaseDiagramEX.ToolTipText = "Purchase DiagramEX On-Line"
        '
        'ToolStripMenuItemSupport
        '
        Me.ToolStripMenuItemSupport.Name = "ToolStripMenuItemSupport"
        Me.ToolStripMenuItemSupport.Size = New System.Drawing.Size(240, 22)
        Me.ToolStripMenuItemSupport.Text = "Support..."
        Me.ToolStripMenuItemSupport.ToolTipText = "Have a question . . . Contact ZenvaVan Software"
        '
        'ToolStripMenuItemUpdate
        '
        Me.ToolStripMenuItemUpdate.Name = "ToolStripMenuItemUpdate"
        Me.ToolStripMenuItemUpdate.Size = New System.Drawing.Size(240, 22)
        Me.ToolStripMenuItemUpdate.Text = "Check for Updates..."
        Me.ToolStripMenuItemUpdate.ToolTipText = "Check for Free Updates"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(237, 6)
        '
        'ToolStripMenuItemZenvaVanSoftware
        '
        Me.ToolStripMenuItemZenvaVanSoftware.Name = "ToolStripMenuItemZenvaVanSoftware"
        Me.ToolStripMenuItemZenvaVanSoftware.Size = New System.Drawing.Size(240, 22)
        Me.ToolStripMenuItemZenvaVanSoftware.Text = "ZenvaVan Software Online..."
        Me.ToolStripMenuItemZenvaVanSoftware.ToolTipText = "Visit ZenvaVan Software's Website"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(237, 6)
        '
        'ToolStripMenuItemAboutDiagramEX
        '
        Me.ToolStripMenuItemAboutDiagramEX.Image = My.Resources.Resources.DiagramEX_32_x_32
        Me.ToolStripMenuItemAboutDiagramEX.Name = "ToolStripMenuItemAboutDiagramEX"
        Me.ToolStripMenuItemAboutDiagramEX.Size = New System.Drawing.Size(240, 22)
        Me.ToolStripMenuItemAboutDiagramEX.Text = "About DiagramEX..."
        Me.ToolStripMenuItemAboutDiagramEX.ToolTipText = "Version and Trademark Information"
        '
        'ToolStripLabelTrialStatus
        '
        Me.ToolStripLabelTrialStatus.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelTrialStatus.Name = "ToolStripLabelTrialStatus"
        Me.ToolStripLabelTrialStatus.Size = New System.Drawing.Size(85, 22)
        Me.ToolStripLabelTrialStatus.Text = "[fillin at runtime]"
        '
        'ListViewFormulas
        '
        Me.ListViewFormulas.BackColor = System.Drawing.SystemColors.Window
        Me.ListViewFormulas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderFormula, Me.ColumnHeaderStart, Me.ColumnHeaderWidth})
        Me.ListViewFormulas.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListViewFormulas.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewFormulas.FullRowSelect = True
        Me.ListViewFormulas.GridLines = True
        Me.ListViewFormulas.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewFormulas.HideSelection = False
        Me.ListViewFormulas.Location = New System.Drawing.Point(0, 25)
        Me.ListViewFormulas.Margin = New System.Windows.Forms.Padding(0)
        Me.ListViewFormulas.MultiSelect = False
        Me.ListViewFormulas.Name = "ListViewFormulas"
        Me.ListViewFormulas.Scrollable = False
        Me.ListViewFormulas.Size = New System.Drawing.Size(664, 22)
        Me.ListViewFormulas.TabIndex = 18
        Me.ListViewFormulas.TileSize = New System.Drawing.Size(640, 18)
        Me.ListViewFormulas.UseCompatibleStateImageBehavior = False
        Me.ListViewFormulas.View = System.Windows.Forms.View.Tile
        '
        'ColumnHeaderFormula
        '
        Me.ColumnHeaderFormula.Text = "Formula"
        Me.ColumnHeaderFormula.Width = 300
        '
        'ColumnHeaderStart
        '
        Me.ColumnHeaderStart.Width = 0
        '
        'ColumnHeaderWidth
        '
        Me.ColumnHeaderWidth.Width = 0
        '
        'ToolStripToolkit
        '
        Me.ToolStripToolkit.AllowDrop = True
        Me.ToolStripToolkit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStripToolkit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripToolkit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonDefaultPoint, Me.ToolStripSeparator9, Me.ToolStripButtonAdd, Me.ToolStripButtonSubtract, Me.ToolStripButtonMultiply, Me.ToolStripButtonDivide, Me.ToolStripSeparator4, Me.ToolStripButtonCell, Me.ToolStripButtonConstant, Me.ToolStripButtonFunction, Me.ToolStripSeparator5, Me.ToolStripButtonLeftParenthesis, Me.ToolStripButtonRightParenthesis, Me.ToolStripSeparator6, Me.ToolStripButtonAmpersand, Me.ToolStripButtonPowerOf})
        Me.ToolStripToolkit.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStripToolkit.Location = New System.Drawing.Point(0, 436)
        Me.ToolStripToolkit.Name = "ToolStripToolkit"
        Me.ToolStripToolkit.Size = New System.Drawing.Size(664, 25)
        Me.ToolStripToolkit.TabIndex = 19
        Me.ToolStripToolkit.Text = "ToolStrip1"
        '
        'ToolStripButtonDefaultPoint
        '
        Me.ToolStripButtonDefaultPoint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDefaultPoint.Image = My.Resources.Resources.DefaultPointer
        Me.ToolStripButtonDefaultPoint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDefaultPoint.Name = "ToolStripButtonDefaultPoint"
        Me.ToolStripButtonDefaultPoint.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonDefaultPoint.ToolTipText = "Drag Pointer"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonAdd
        '
        Me.ToolStripButtonAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAdd.Image = My.Resources.Resources.Add
        Me.ToolStripButtonAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAdd.Name = "ToolStripButtonAdd"
        Me.ToolStripButtonAdd.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAdd.Text = "Add"
        Me.ToolStripButtonAdd.ToolTipText = "Add"
        '
        'ToolStripButtonSubtract
        '
        Me.ToolStripButtonSubtract.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSubtract.Image = My.Resources.Resources.Subtract
        Me.ToolStripButtonSubtract.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSubtract.Name = "ToolStripButtonSubtract"
        Me.ToolStripButtonSubtract.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonSubtract.Text = "Subtract"
        Me.ToolStripButtonSubtract.ToolTipText = "Subtract"
        '
        'ToolStripButtonMultiply
        '
        Me.ToolStripButtonMultiply.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonMultiply.Image = My.Resources.Resources.Multiply
        Me.ToolStripButtonMultiply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonMultiply.Name = "ToolStripButtonMultiply"
        Me.ToolStripButtonMultiply.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonMultiply.Text = "Multiply"
        Me.ToolStripButtonMultiply.ToolTipText = "Multiply"
        '
        'ToolStripButtonDivide
        '
        Me.ToolStripButtonDivide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDivide.Image = My.Resources.Resources.Divide
        Me.ToolStripButtonDivide.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDivide.Name = "ToolStripButtonDivide"
        Me.ToolStripButtonDivide.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonDivide.Text = "Divide"
        Me.ToolStripButtonDivide.ToolTipText = "Divide"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonCell
        '
        Me.ToolStripButtonCell.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCell.Image = My.Resources.Resources.Cell
        Me.ToolStripButtonCell.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCell.Name = "ToolStripButtonCell"
        Me.ToolStripButtonCell.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonCell.Text = "Cell"
        Me.ToolStripButtonCell.ToolTipText = "Cell Reference"
        '
        'ToolStripButtonConstant
        '
        Me.ToolStripButtonConstant.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonConstant.Image = My.Resources.Resources.Constant
        Me.ToolStripButtonConstant.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonConstant.Name = "ToolStripButtonConstant"
        Me.ToolStripButtonConstant.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonConstant.Text = "Constant"
        Me.ToolStripButtonConstant.ToolTipText = "Value or Constant"
        '
        'ToolStripButtonFunction
        '
        Me.ToolStripButtonFunction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFunction.Image = My.Resources.Resources._function
        Me.ToolStripButtonFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFunction.Name = "ToolStripButtonFunction"
        Me.ToolStripButtonFunction.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonFunction.Text = "Function"
        Me.ToolStripButtonFunction.ToolTipText = "Function"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonLeftParenthesis
        '
        Me.ToolStripButtonLeftParenthesis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLeftParenthesis.Image = My.Resources.Resources.LeftParenth
        Me.ToolStripButtonLeftParenthesis.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLeftParenthesis.Name = "ToolStripButtonLeftParenthesis"
        Me.ToolStripButtonLeftParenthesis.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonLeftParenthesis.Text = "LeftParenth"
        Me.ToolStripButtonLeftParenthesis.ToolTipText = "Left Parenthesis"
        '
        'ToolStripButtonRightParenthesis
        '
        Me.ToolStripButtonRightParenthesis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRightParenthesis.Image = My.Resources.Resources.RightParenth
        Me.ToolStripButtonRightParenthesis.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRightParenthesis.Name = "ToolStripButtonRightParenthesis"
        Me.ToolStripButtonRightParenthesis.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonRightParenthesis.Text = "RightParenth"
        Me.ToolStripButtonRightParenthesis.ToolTipText = "Right Parenthesis"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButtonAmpersand
        '
        Me.ToolStripButtonAmpersand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAmpersand.Image = My.Resources.Resources.Ampersand
        Me.ToolStripButtonAmpersand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAmpersand.Name = "ToolStripButtonAmpersand"
        Me.ToolStripButtonAmpersand.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAmpersand.Text = "Ampersand"
        Me.ToolStripButtonAmpersand.ToolTipText = "Ampersand"
        '
        'ToolStripButtonPowerOf
        '
        Me.ToolStripButtonPowerOf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPowerOf.Image = My.Resources.Resources.PowerOf
        Me.ToolStripButtonPowerOf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPowerOf.Name = "ToolStripButtonPowerOf"
        Me.ToolStripButtonPowerOf.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonPowerOf.Text = "PowerOf"
        Me.ToolStripButtonPowerOf.ToolTipText = "Power Of"
        '
        'DEXUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListViewFormulas)
        Me.Controls.Add(Me.ToolStripFormula)
        Me.Controls.Add(Me.ToolStripToolkit)
        Me.Controls.Add(Me.PanelFormula)
        Me.Name = "DEXUserControl"
        Me.Size = New System.Drawing.Size(664, 461)
        Me.PanelFormula.ResumeLayout(False)
        Me.PanelFormula.PerformLayout()
        Me.ToolStripFormula.ResumeLayout(False)
        Me.ToolStripFormula.PerformLayout()
        Me.ToolStripToolkit.ResumeLayout(False)
        Me.ToolStripToolkit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList
    Friend WithEvents PanelFormula As System.Windows.Forms.Panel
    Friend WithEvents ListViewFormulas As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderFormula As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderWidth As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelCellTemplate As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelHelpFont As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItemDiagramEXHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPurchaseDiagramEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemAboutDiagramEX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemZenvaVanSoftware As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripButtonOk As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonCancel As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripButtonValidate As System.Windows.Forms.ToolStripButton
    Public WithEvents ToolStripDropDownButtonHelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripButtonShrink As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItemUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripToolkit As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonDefaultPoint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonSubtract As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonMultiply As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDivide As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonCell As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonConstant As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonFunction As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonLeftParenthesis As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonRightParenthesis As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonAmpersand As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPowerOf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabelTrialStatus As System.Windows.Forms.ToolStripLabel
    Public WithEvents ToolStripFormula As System.Windows.Forms.ToolStrip
    Public WithEvents ToolStripLabelCell As System.Windows.Forms.ToolStripLabel
End Class
