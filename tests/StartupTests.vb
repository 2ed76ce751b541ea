Namespace DiagramEX.Tests

    Public Class StartupTests

        <Fact>
        Public Sub Start2007DocksThePaneUnderTheSheetOnDayOne()
            ' Harness points the settings folders at a new temporary root for each run, so the
            ' first start reads as day one.
            Dim host As ExcelHost.HostWindow = Harness.StartExcel("2007")
            Harness.Ui(Sub()
                           Dim pane As DiagramEX.DEXUserControl = host.AddIn.myTaskPanel
                           Assert.Same(host, pane.Parent)
                           Assert.True(pane.Visible)
                           Assert.Equal(DockStyle.Bottom, pane.Dock)
                           ' Docked at the bottom, the pane must begin at or below the grid's
                           ' bottom edge rather than cover it.
                           Assert.True(pane.Top >= host.Grid.Bottom)
                           Assert.Equal(200, pane.Height)
                           Assert.Equal("[Day 1 of 30 Day Evaluation Period]", pane.ToolStripFormula.Items("ToolStripLabelTrialStatus").Text)
                       End Sub)
        End Sub

        <Fact>
        Public Sub SelectingACellInTheSheetPutsItsAddressOnThePane()
            Dim host As ExcelHost.HostWindow = Harness.StartExcel("2007")
            ' The grid is indexed column first, then row, both from zero. Column 2 is C and row 3
            ' is row 4.
            Harness.Ui(Sub() host.Grid.CurrentCell = host.Grid(2, 3))
            ' The label is read in a second UI call, after the selection call has returned.
            Harness.Ui(Sub() Assert.Equal("C4", CType(host.AddIn.myTaskPanel, DiagramEX.DEXUserControl).ToolStripLabelCell.Text))
        End Sub

    End Class

End Namespace
