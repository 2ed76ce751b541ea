' Holds a worksheet cell reference in a toolstrip text box, offers the workbook's defined names in
' a drop-down, and opens frmRelAdj to rewrite a single-cell reference. Setting Text highlights the
' referenced range in Excel through shared GlobalVariables state (ColorRange, ColorIndex,
' HideBubbleHelp), restoring the previously highlighted range first. Mouse presses and hovers on
' the inner controls are raised again as this control's own events, so the host sees one sender.
' Width is recomputed after each text change, resize or name pick, except while the sizing
' property is scaling the child controls.
Imports Microsoft.Office.Interop

Public Class CellControl

    Private Sub CellControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again each time the handle is recreated (setting BorderStyle does);
        ' Windows raises it once, so later runs are skipped.
        Static loaded As Boolean
        If loaded Then Exit Sub Else loaded = True
        Me.Visible = True
        ' With no workbook names the drop-down stays hidden, and CellControlResize then leaves no
        ' room for it when sizing the text box.
        If GlobalVariables.myExcel.Names.Count > 0 Then
            For i As Integer = 0 To GlobalVariables.myExcel.Names.Count - 1
                Dim myNameMenuItem As New ToolStripMenuItem
                Dim myName As Excel.Name
                ' Excel's Names collection is 1-based, hence i + 1.
                myName = GlobalVariables.myExcel.Names.Item(i + 1)
                myNameMenuItem.Text = myName.Name
                AddHandler myNameMenuItem.Click, AddressOf Me.Name_Click
                Me.ToolStripDropDownButtonNames.DropDownItems.Add(myNameMenuItem)
            Next
            ToolStripDropDownButtonNames.Visible = True
        Else
            ToolStripDropDownButtonNames.Visible = False
        End If
    End Sub

#Region "Dim variables"

    ''' <summary>
    ''' These declarations hide the inherited events of the same names, so handlers receive Me as
    ''' sender rather than the inner child control.
    ''' </summary>
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' True while the sizing setter scales the children, so the Resize events those changes raise
    ''' make CellControlResize return at once.
    ''' </summary>
    Private resizing As Boolean = False

#End Region

#Region "After Mouse is down on the button - operations continue in the Select Cell Form"

    Private Sub MyIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelCellHolder.MouseDown, ToolStripTextBoxReference.MouseDown, ToolStripCellRef.MouseDown
        ' Mono raises the strip's MouseDown for a press on one of its items too, and the drag would
        ' take the item's click; Windows raises it only off the items, so such a press is left alone.
        If sender Is ToolStripCellRef AndAlso ToolStripCellRef.GetItemAt(e.Location) IsNot Nothing Then Exit Sub
        RaiseEvent MouseDown(Me, e)
    End Sub

    ''' <summary>
    ''' The dark blue box marks that a reference is being picked; the Text setter later puts the
    ''' normal colours back.
    ''' </summary>
    Private Sub ToolStripButtonReference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonReference.Click
        ToolStripTextBoxReference.BackColor = Color.DarkBlue
        ToolStripTextBoxReference.ForeColor = Color.White
        Me.myIconToolStrip.ToolStripMenuItemCellRef_Click(sender, e)
    End Sub

#End Region

    Private Sub MyIcon_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelCellHolder.MouseHover, ToolStripTextBoxReference.MouseHover, ToolStripButtonReference.MouseHover, ToolStripCellRef.MouseHover
        Dim typing As Boolean = ToolStripTextBoxReference.Focused
        RaiseEvent MouseHover(Me, e)
        ' The handler gives this control a new border. Mono rebuilds a UserControl's windows for
        ' that, so the reference box loses the focus while the user types in it; Windows keeps it.
        ' The box takes it back.
        If typing Then ToolStripTextBoxReference.Focus()
    End Sub

    Property Text() As String
        Get
            Text = Me.ToolStripTextBoxReference.Text
        End Get
        Set(ByVal Value As String)
            Me.ToolStripTextBoxReference.BackColor = Color.LightSteelBlue
            Me.ToolStripTextBoxReference.ForeColor = Color.Black
            Me.ToolStripTextBoxReference.Text = Value
            If Value = "" Then
                Me.ToolStripTextBoxReference.ToolTipText = "Click [...] to Select Cell Reference"
            Else
                Me.ToolStripTextBoxReference.ToolTipText = Value
            End If
            ' Highlighting happens only on the first set after HideBubbleHelp has been cleared
            ' elsewhere. For example, setting "A1" while "B2" is highlighted restores B2's saved
            ' ColorIndex, then saves A1's and paints it with index 55.
            CellRangeMode = ""
            If GlobalVariables.HideBubbleHelp = False Then
                GlobalVariables.HideBubbleHelp = True
                redrawDiagramLines(GlobalVariables.myDEXUserControl.PanelFormula.CreateGraphics)
                If GlobalVariables.ColorRange <> "" Then
                    GlobalVariables.myExcel.Range(GlobalVariables.ColorRange).Interior.ColorIndex = GlobalVariables.ColorIndex
                    GlobalVariables.ColorRange = ""
                End If
                ' An empty reference has no range to colour.
                If Value <> "" Then
                    GlobalVariables.ColorRange = Value
                    GlobalVariables.ColorIndex = GlobalVariables.myExcel.Range(Value).Interior.ColorIndex
                    GlobalVariables.myExcel.Range(Value).Interior.ColorIndex = 55
                End If
            End If

            ' This button's visibility changes which of the width formulas CellControlResize uses.
            If GlobalVariables.iscell(Me.ToolStripTextBoxReference.Text) Then
                Me.ToolStripButtonAdjRel.Visible = True
            Else
                Me.ToolStripButtonAdjRel.Visible = False
            End If

            Call Me.CellControlResize()
        End Set
    End Property

    ''' <summary>
    ''' The Text setter's assignment to the box also lands here, so typed and programmatic changes
    ''' both raise TextChanged and refit the width.
    ''' </summary>
    Private Sub TextBoxValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBoxReference.TextChanged
        RaiseEvent TextChanged(Me, e)
        If GlobalVariables.iscell(Me.ToolStripTextBoxReference.Text) Then
            Me.ToolStripButtonAdjRel.Visible = True
        Else
            Me.ToolStripButtonAdjRel.Visible = False
        End If
        CellControl_Resize(sender, e)
    End Sub

    ''' <summary>
    ''' Value is a percentage applied to the current sizes, so calls compound: 50 followed by 200
    ''' returns to roughly the start, with rounding loss. The getter has no body and returns 0.
    ''' </summary>
    Public Property sizing() As Integer
        Get
        End Get
        Set(ByVal Value As Integer)
            resizing = True
            resizecontrol(Me.PanelCellHolder, Value)
            resizecontrol(Me.ToolStripCellRef, Value)
            resizecontrol(Me.myIconToolStrip, Value)
            resizing = False
        End Set
    End Property

    ''' <summary>
    ''' Double results are rounded back to Integer: at 150, a height of 20 becomes 30. The type
    ''' checks match the exact class only, so a subclass of ToolStrip gets no item or font scaling.
    ''' </summary>
    Private Sub resizecontrol(ByVal mycontrol As Control, ByVal value As Integer)
        mycontrol.Height = mycontrol.Height * (value / 100)
        mycontrol.Width = mycontrol.Width * (value / 100)
        mycontrol.Left = mycontrol.Left * (value / 100)
        mycontrol.Top = mycontrol.Top * (value / 100)
        Dim mytoolstrip As ToolStrip
        If GetType(ToolStrip) Is mycontrol.GetType Then
            mytoolstrip = mycontrol
            For j As Integer = 0 To mytoolstrip.Items.Count - 1
                mytoolstrip.Items.Item(j).Height = mytoolstrip.Items.Item(j).Height * (value / 100)
                mytoolstrip.Items.Item(j).Width = mytoolstrip.Items.Item(j).Width * (value / 100)
                Dim myFont As New Font(mytoolstrip.Items.Item(j).Font.Name, mytoolstrip.Items.Item(j).Font.Size * (value / 100))
                mytoolstrip.Items.Item(j).Font = myFont
            Next
        End If
        Dim myIconTools As IconTools
        If mycontrol.GetType Is GetType(IconTools) Then
            myIconTools = mycontrol
            ' IconTools scales its own contents through its sizing property.
            myIconTools.sizing = value
        End If
    End Sub

#Region " Handles selection of a workbook name from Toolstripmenu item"
    ''' <summary>
    ''' sender is the clicked menu item whose text is a workbook name; assigning it to the box also
    ''' runs TextBoxValue_TextChanged.
    ''' </summary>
    Private Sub Name_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ToolStripTextBoxReference.Text = sender.text()
        If iscell(Me.ToolStripTextBoxReference.Text) Then
            ToolStripButtonAdjRel.Visible = True
        Else
            ToolStripButtonAdjRel.Visible = False
        End If
        Me.CellControlResize()
    End Sub

#End Region

    ''' <summary>
    ''' The dialog receives the reference in both its label and Tag; whatever the label holds once
    ''' it closes is written back, so an unchanged label leaves the text as it was.
    ''' </summary>
    Private Sub ToolStripButtonAdjRel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonAdjRel.Click
        Dim myform As New frmRelAdj
        myform.LabelReference.Text = Me.ToolStripTextBoxReference.Text
        myform.Tag = Me.ToolStripTextBoxReference.Text
        myform.ShowDialog(Me)
        Me.ToolStripTextBoxReference.Text = myform.LabelReference.Text
        myform.Dispose()
    End Sub

    Private Sub CellControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.CellControlResize()
    End Sub

    Private Sub CellControlResize()
        If resizing Then Exit Sub
        ' A failing assignment, such as a negative width on a very narrow panel, skips to the next
        ' statement instead of raising an error.
        On Error Resume Next
        Me.ToolStripCellRef.Width = Me.PanelCellHolder.Width - Me.ToolStripCellRef.Left * 2
        ' Each visibility combination subtracts the widths of the shown buttons plus 5 px. For
        ' example, with a 200 px strip, a 25 px reference button and a 30 px names button, the box
        ' gets 200 - 25 - 30 - 5 = 140.
        If Me.ToolStripButtonAdjRel.Visible = False And Me.ToolStripDropDownButtonNames.Visible = False Then
            Me.ToolStripTextBoxReference.Width = Me.ToolStripCellRef.Width - Me.ToolStripButtonReference.Width - 5
        End If
        If Me.ToolStripButtonAdjRel.Visible = False And Me.ToolStripDropDownButtonNames.Visible = True Then
            Me.ToolStripTextBoxReference.Width = Me.ToolStripCellRef.Width - Me.ToolStripButtonReference.Width - Me.ToolStripDropDownButtonNames.Width - 5
        End If
        If Me.ToolStripButtonAdjRel.Visible = True And Me.ToolStripDropDownButtonNames.Visible = False Then
            Me.ToolStripTextBoxReference.Width = Me.ToolStripCellRef.Width - Me.ToolStripButtonAdjRel.Width - Me.ToolStripButtonReference.Width - 5
        End If
        If Me.ToolStripButtonAdjRel.Visible = True And Me.ToolStripDropDownButtonNames.Visible = True Then
            Me.ToolStripTextBoxReference.Width = Me.ToolStripCellRef.Width - Me.ToolStripButtonReference.Width - Me.ToolStripDropDownButtonNames.Width - Me.ToolStripButtonAdjRel.Width - 5
        End If

        ' Width follows the text length: 10 characters give 100 + Int(68.0) = 168. Setting Width
        ' raises Resize, which reruns this method and reaches the same width.
        Me.Width = 100 + Int(Me.ToolStripTextBoxReference.TextLength * 6.8)
    End Sub

End Class
