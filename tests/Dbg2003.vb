Namespace DiagramEX.Tests
    <Trait("Host", "2003")>
    Public Class Dbg2003
        <Fact>
        Public Sub Dbg()
            Dim host = Harness.StartExcel("2003")
            Dim pane As DEXUserControl = host.AddIn.myTaskPanel
            Harness.Ui(Sub()
                           Dim w As Form = pane.myParentObject
                           Console.WriteLine("DBG pane vis={0} handle={1} bounds={2} form vis={3} bounds={4} host={5} status={6} created={7}", pane.Visible, pane.IsHandleCreated, pane.Bounds, w.Visible, w.Bounds, host.Bounds, pane.ToolStripFormula.Items("ToolStripLabelTrialStatus").Text, w.IsHandleCreated)
                           Console.WriteLine("DBG children {0}", String.Join(",", pane.Controls.Cast(Of Control).Select(Function(c) c.Name & c.Bounds.ToString())))
                       End Sub)
        End Sub
    End Class
End Namespace
