Namespace DiagramEX.Tests

    ''' <summary>
    ''' The art and cursors the pane loads, as the add-in runs in the stand-in Excel 2007.
    ''' </summary>
    Public Class ResourceTests
        Implements IDisposable
        Private ReadOnly Pane As DEXUserControl = Harness.StartExcel("2007").AddIn.myTaskPanel

        Public Sub Dispose() Implements IDisposable.Dispose
            Harness.Dialogs(Sub() Pane.ToolStripFormula.Items("ToolStripButtonCancel").PerformClick())
        End Sub

        ''' <summary>
        ''' Each toolkit button loads its cursor file; a click in the diagram panel then builds that item
        ''' with its resources, an operator taking its picture from ImageList32.
        ''' </summary>
        <Theory>
        <InlineData("ToolStripButtonAdd", GetType(IconHolder))>
        <InlineData("ToolStripButtonSubtract", GetType(IconHolder))>
        <InlineData("ToolStripButtonMultiply", GetType(IconHolder))>
        <InlineData("ToolStripButtonDivide", GetType(IconHolder))>
        <InlineData("ToolStripButtonCell", GetType(CellControl))>
        <InlineData("ToolStripButtonConstant", GetType(ConstantControl))>
        <InlineData("ToolStripButtonFunction", GetType(FunctionControl))>
        <InlineData("ToolStripButtonLeftParenthesis", GetType(IconHolder))>
        <InlineData("ToolStripButtonRightParenthesis", GetType(IconHolder))>
        <InlineData("ToolStripButtonAmpersand", GetType(IconHolder))>
        <InlineData("ToolStripButtonPowerOf", GetType(IconHolder))>
        Public Sub ToolkitButtonLoadsItsCursorAndPlacesItsItem(button As String, kind As Type)
            Harness.Ui(Sub()
                           Dim panel As Panel = Pane.Controls.Find("PanelFormula", True)(0)
                           Dim count As Integer = panel.Controls.Count
                           CType(Pane.Controls.Find("ToolStripToolkit", True)(0), ToolStrip).Items(button).PerformClick()
                           Assert.NotEqual(Cursors.Default, panel.Cursor)
                           GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(panel, {New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0)})
                           Assert.IsType(kind, panel.Controls(count))
                           If kind Is GetType(IconHolder) Then Assert.NotNull(CType(panel.Controls(count), IconHolder).Image)
                       End Sub)
        End Sub
    End Class

End Namespace
