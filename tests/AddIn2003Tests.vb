Imports Xunit.Abstractions
Imports Xunit.Sdk

Namespace DiagramEX.Tests

    ''' <summary>
    ''' The Excel 2003 add-in in the stand-in Excel: its DiagramEX command bar and its pane
    ''' window. Tests run by name, so closing Excel comes last.
    ''' </summary>
    <Trait("Host", "2003")>
    <TestCaseOrderer("DiagramEX.Tests.AddIn2003Tests+ByName", "DiagramEX.Tests")>
    Public Class AddIn2003Tests
        ''' <summary>
        ''' VB initializes instance fields in declaration order, so Host must come first: Pane and
        ''' Window are both read through it.
        ''' </summary>
        Private ReadOnly Host As ExcelHost.HostWindow = Harness.StartExcel("2003")
        Private ReadOnly Pane As DEXUserControl = Host.AddIn.myTaskPanel
        Private ReadOnly Window As Form = Pane.myParentObject

        Public Class ByName
            Implements ITestCaseOrderer
            ''' <summary>
            ''' LINQ's OrderBy is stable, so the cases of one Theory keep their order, and the
            ''' letter prefixes fix the run order: the A_ test runs before both B_ tests, and Z_
            ''' runs after everything else.
            ''' </summary>
            Public Function OrderTestCases(Of T As ITestCase)(cases As IEnumerable(Of T)) As IEnumerable(Of T) Implements ITestCaseOrderer.OrderTestCases
                Return cases.OrderBy(Function(c) c.TestMethod.Method.Name)
            End Function
        End Class

        ''' <summary>The host's tool strip showing the DiagramEX command bar.</summary>
        Private Function Bar() As ToolStrip
            ' A Controls lookup by a key that is not there gives Nothing, so every caller of Bar
            ' fails if the DiagramEX strip is gone.
            Return Host.Controls("DiagramEX")
        End Function

        ''' <summary>Clicks the bar's button with that caption; returns the dialogs it opened.</summary>
        Private Function Press(caption As String, ParamArray answers() As Func(Of Form, Boolean)) As List(Of String)
            ' First throws if no item has that exact caption; the click runs inside
            ' Harness.Dialogs, which applies the answers to the dialogs the click opens.
            Return Harness.Dialogs(Sub() Bar.Items.Cast(Of ToolStripItem).First(Function(b) b.Text = caption).PerformClick(), answers)
        End Function

        ''' <summary>
        ''' The pane window and the first button, Toggle DiagramEX, must agree: the window is
        ''' visible exactly when the button is checked.
        ''' </summary>
        Private Sub AssertShown(shown As Boolean)
            Harness.Ui(Sub()
                           Assert.Equal(shown, Window.Visible)
                           Assert.Equal(shown, CType(Bar.Items(0), ToolStripButton).Checked)
                       End Sub)
        End Sub

        <Fact>
        Public Sub A_StartShowsTheBarWithFourButtonsAndThePaneWindowOverExcel()
            Harness.Ui(Sub()
                           ' Comparing the sequences element by element also checks the order of
                           ' the four captions.
                           Assert.Equal({"Toggle DiagramEX", "Purchase DiagramEX...", "ZenvaVan Software Online...", "DiagramEX Help..."}, Bar.Items.Cast(Of ToolStripItem).Select(Function(b) b.Text))
                           Assert.Same(Host, Window.Owner)
                           Assert.Equal(200, Window.Height)
                           Assert.Equal("[Day 1 of 30 Day Evaluation Period]", Pane.ToolStripFormula.Items("ToolStripLabelTrialStatus").Text)
                       End Sub)
            ' AssertShown makes its own Ui call, so it stays outside the block above.
            AssertShown(True)
        End Sub

        <Fact>
        Public Sub B_ANewWorkbookShowsItsActiveCellAtTheSameAddress()
            Harness.Show("A1", "=3*2")
            Harness.Ui(Sub()
                           Host.Application.Workbooks.Add()
                           ' The new workbook's active cell is A1 as well, and it is empty, so the
                           ' first list row reads "= " and not the "=3*2" shown before.
                           Assert.Equal("= ", CType(Pane.Controls.Find("ListViewFormulas", True)(0), ListView).Items(0).Text)
                       End Sub)
        End Sub

        <Fact>
        Public Sub B_SelectingACellPutsItsAddressOnThePane()
            ' Column index 3 and row index 6, counted from zero, give the address D7 checked next.
            Harness.Ui(Sub() Host.Grid.CurrentCell = Host.Grid(3, 6))
            Harness.Ui(Sub() Assert.Equal("D7", Pane.ToolStripLabelCell.Text))
        End Sub

        ''' <summary>Hides, shows, hides and shows again: the notice comes at each hide until it is ticked.</summary>
        <Theory>
        <InlineData(False, 2)>
        <InlineData(True, 1)>
        Public Sub C_ToggleHidesWithTheNoticeUntilTickedAndShowsAgain(tick As Boolean, notices As Integer)
            ' Resetting the setting first makes the first hide show the notice, whatever earlier
            ' runs stored.
            DEXUserControl.updateRegistryKey("HideDoNotShow", "False")
            Dim answer As Func(Of Form, Boolean) = Function(f)
                                                       CType(f.Controls.Find("CheckBoxDoNotShow", True)(0), CheckBox).Checked = tick
                                                       CType(f.Controls.Find("ButtonOk", True)(0), Button).PerformClick()
                                                       Return True
                                                   End Function
            ' The first press hides the pane and brings the notice; the second press shows it
            ' again without any dialog.
            Dim shown = Press("Toggle DiagramEX", answer)
            AssertShown(False)
            Assert.Empty(Press("Toggle DiagramEX"))
            AssertShown(True)
            ' The notice returns here only if it was left unticked, so tick False gives 2 notices
            ' and tick True gives 1.
            shown.AddRange(Press("Toggle DiagramEX", answer))
            AssertShown(False)
            Press("Toggle DiagramEX")
            AssertShown(True)
            Assert.Equal(Enumerable.Repeat("Hiding DiagramEX | ", notices), shown)
        End Sub

        <Fact>
        Public Sub D_ClosingThePaneWindowOnlyHidesIt()
            ' Close goes through Dialogs in case a prompt appears; the window must end up hidden
            ' and must not be disposed.
            Harness.Dialogs(Sub() Window.Close())
            Harness.Ui(Sub() Assert.False(Window.Visible Or Window.IsDisposed))
            Press("Toggle DiagramEX")
            AssertShown(True)
        End Sub

        <Theory>
        <InlineData("Purchase DiagramEX...", "Purchase DiagramEX | ", Nothing, "")>
        <InlineData("ZenvaVan Software Online...", "", "WebSite", "")>
        <InlineData("DiagramEX Help...", "", "HelpLocation", "DiagramEX.chm")>
        Public Sub E_PurchaseWebAndHelpDoWhatThePaneMenuDoes(caption As String, dialog As String, setting As String, file As String)
            ' Clearing first means only what this press opens is counted.
            Harness.Opened.Clear()
            ' The titles of all opened dialogs are joined: Purchase gives one notice, while the
            ' web and help buttons give none.
            Assert.Equal(dialog, String.Concat(Press(caption)))
            ' For web and help, this waits up to 5000 ms for the stored location, with any file
            ' name appended, to be opened.
            If setting IsNot Nothing Then Assert.True(Threading.SpinWait.SpinUntil(Function() Harness.Opened.Contains(DEXUserControl.setupRegistryKey(setting, "") & file), 5000))
        End Sub

        <Fact>
        Public Sub Z_ClosingExcelRemovesTheBar()
            Harness.Dialogs(Sub() Host.Close())
            ' Once Excel has closed, no command bar is left.
            Harness.Ui(Sub() Assert.Equal(0, Host.Application.CommandBars.Count))
        End Sub

    End Class

End Namespace
