Imports Microsoft.Office.Interop

Namespace DiagramEX.Tests

    ''' <summary>
    ''' The Excel 2007 add-in in the stand-in Excel: the ribbon's DiagramEX toggle, the
    ''' saved pane height and the pane following workbook and sheet changes.
    ''' </summary>
    Public Class AddIn2007Tests
        Private ReadOnly Host As ExcelHost.HostWindow = Harness.StartExcel("2007")
        Private ReadOnly Pane As DEXUserControl = Host.AddIn.myTaskPanel
        Private ReadOnly Xl As Excel.Application = Host.Application

        ''' <summary>Hides, shows, hides and shows again: the notice comes at each hide until it is ticked.</summary>
        <Theory>
        <InlineData(False, 2)>
        <InlineData(True, 1)>
        Public Sub RibbonToggleHidesWithTheNoticeUntilTickedAndShowsAgain(tick As Boolean, notices As Integer)
            Dim shown As New List(Of String)
            Try
                For Each visible In {False, True, False, True}
                    ' Every click gets the same answer, which applies only when the hide notice
                    ' appears, so the visibility goes False, True, False, True.
                    shown.AddRange(Harness.Dialogs(Sub() Host.Ribbon.Items("toggleDiagramEX").PerformClick(),
                                                   Function(f)
                                                       CType(f.Controls.Find("CheckBoxDoNotShow", True)(0), CheckBox).Checked = tick
                                                       CType(f.Controls.Find("ButtonOk", True)(0), Button).PerformClick()
                                                       Return True
                                                   End Function))
                    Harness.Ui(Sub() Assert.Equal(visible, Pane.Visible))
                Next
                Assert.Equal(Enumerable.Repeat("Hiding DiagramEX | ", notices), shown)
            Finally
                ' The Finally restores the stored setting and the pane's flag and reshows the pane
                ' window, even after a failed assertion, so later tests start with the notice on
                ' and the pane visible.
                Pane.HideDoNotShow = DEXUserControl.updateRegistryKey("HideDoNotShow", "False")
                Harness.Dialogs(Sub() Pane.myParentObject.Visible = True)
            End Try
        End Sub

        ''' <summary>The host's splitter sets the docked pane's height; the next start reads it back.</summary>
        <Fact>
        Public Sub ResizingThePaneSavesItsHeight()
            Try
                ' Setting the height stores it, so reading Height back gives "260" and not the
                ' default "200".
                Harness.Ui(Sub() Pane.Height = 260)
                Assert.Equal("260", DEXUserControl.setupRegistryKey("Height", "200"))
            Finally
                ' The height goes back to 200 so later starts read the usual value.
                Harness.Ui(Sub() Pane.Height = 200)
            End Try
        End Sub

        <Theory>
        <InlineData("new workbook")>
        <InlineData("opened workbook")>
        <InlineData("new sheet")>
        <InlineData("switched workbook")>
        Public Sub ThePaneFollowsTheActiveCellOfANewOrOtherWorkbookOrSheet(change As String)
            ' The temporary file holds one formula and is opened as a workbook in the "opened
            ' workbook" case.
            Dim tsv As String = Path.GetTempFileName()
            File.WriteAllText(tsv, "=1+2")
            Harness.Ui(Sub()
                           Dim sheet As Excel.Worksheet = Xl.ActiveSheet
                           Try
                               Dim other As Excel.Workbook = Xl.Workbooks.Add()
                               Dim book As Excel.Workbook = Xl.Workbooks.Add()
                               ' The new active cell has the same address, A1, as the one shown.
                               Xl.Range("C3").Select()
                               ' The formula is written while C3 is selected and A1 is then
                               ' selected, so the pane shows A1 with "=C1*2" before the change.
                               Xl.Range("A1").Formula = "=C1*2"
                               Xl.Range("A1").Select()
                               Select Case change
                                   Case "new workbook" : Xl.Workbooks.Add()
                                   Case "opened workbook" : Xl.Workbooks.Open(tsv)
                                   Case "new sheet" : book.Worksheets.Add()
                                   ' The "switched workbook" case activates the first added
                                   ' workbook, whose active cell is also A1.
                                   Case Else : other.Activate()
                               End Select
                               Assert.Equal("A1", Pane.ToolStripLabelCell.Text)
                               ' An empty active cell appears as "= " in the first list row.
                               Assert.Equal(If(Xl.ActiveCell.Formula = "", "= ", Xl.ActiveCell.Formula), CType(Pane.Controls.Find("ListViewFormulas", True)(0), ListView).Items(0).Text)
                               ' Selecting the same cell again leaves the diagram as it is.
                               Dim start = Pane.Controls.Find("PanelFormula", True)(0).Controls(0)
                               ' The diagram's first control must survive selecting the same cell
                               ' again, which shows that the diagram was not rebuilt.
                               Xl.ActiveCell.Select()
                               Assert.False(start.IsDisposed)
                           Finally
                               ' The original sheet is reactivated so the tests that follow start
                               ' from the same workbook.
                               sheet.Activate()
                           End Try
                       End Sub)
        End Sub

    End Class

End Namespace
