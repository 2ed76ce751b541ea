Imports Microsoft.Office.Interop

Namespace DiagramEX.Tests

    ''' <summary>
    ''' The pane's pickers, zoom and notices in the stand-in Excel 2007: the Cell item's pick, names
    ''' list and Cell Reference Wizard, the Constant item's Calendar and Keyboard, Shrink and Grow, the
    ''' Help entries and the hide notice.
    ''' </summary>
    Public Class PaneTests
        ''' <summary>
        ''' xUnit builds a new instance for each test, but Harness.StartExcel creates the host
        ''' window only on its first call. Every test therefore shares one window, workbook, add-in
        ''' and settings, so names, cell formulas and stored settings carry over from test to test.
        ''' </summary>
        Private ReadOnly Host As ExcelHost.HostWindow = Harness.StartExcel("2007")
        Private ReadOnly Xl As Excel.Application = Host.Application
        Private ReadOnly Pane As DEXUserControl = Host.AddIn.myTaskPanel

        ''' <summary>Gives Sheet1!C3 the formula, selects it and returns the diagram's first item of type T.</summary>
        Private Function Item(Of T As Control)(formula As String) As T
            Dim found As T = Nothing
            Harness.Show("C3", formula)
            ' Find(...)(0) throws if PanelFormula is missing, and First() throws if no item of
            ' type T is there. Harness.Ui rethrows either error on the test thread. found is set
            ' inside the lambda because Ui takes an Action.
            Harness.Ui(Sub() found = Pane.Controls.Find("PanelFormula", True)(0).Controls.OfType(Of T).First())
            Return found
        End Function

        ''' <summary>
        ''' On Sheet2 the picked range keeps its sheet prefix. On Sheet1, the edited cell's sheet,
        ''' it has none. Either way Sheet1!C3 must be active again afterwards, and Address gives the
        ''' absolute form $C$3.
        ''' </summary>
        <Theory>
        <InlineData(2, "Sheet2!B2:C4")>
        <InlineData(1, "B2:C4")>
        Public Sub CellPickSetsTheReferenceAndReturnsToTheEditedCell(sheet As Integer, expected As String)
            Dim cell = Item(Of CellControl)("=A1")
            Dim after As String = ""
            Harness.Ui(Sub()
                           Tool(cell, "ToolStripCellRef", "ToolStripButtonReference").PerformClick()
                           Xl.Worksheets(sheet).Activate()
                           Xl.Range("B2:C4").Select()
                           ' after is built in the same UI call, straight after the selection,
                           ' from the item's text and the active sheet and cell.
                           after = cell.Text & " " & Xl.ActiveSheet.Name & "!" & Xl.ActiveCell.Address
                       End Sub)
            Assert.Equal(expected & " Sheet1!$C$3", after)
        End Sub

        <Fact>
        Public Sub NamesListPutsTheChosenNameIn()
            ' The name must exist in the workbook before the item is shown, so that the Names
            ' drop-down can list it.
            Harness.Ui(Sub() Xl.Names.Add("Total", Xl.Worksheets(1).Range("A1:A3")))
            Dim cell = Item(Of CellControl)("=A1")
            Harness.Ui(Sub()
                           ' Tool stops at the drop-down button because it is the last name given.
                           ' The entry is then found by its Text, and First throws if "Total" is
                           ' not listed.
                           CType(Tool(cell, "ToolStripCellRef", "ToolStripDropDownButtonNames"), ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Total").PerformClick()
                           Pane.ToolStripButtonOk.PerformClick()
                       End Sub)
            ' Ok writes the diagram back to C3. The original =A1 must now read as the name, with a
            ' leading plus.
            Assert.Equal("=+Total", Xl.Range("C3").Formula)
        End Sub

        ''' <summary>Opens the Cell Reference Wizard, clicks the parts (Col1 Row1 ...), then close.</summary>
        Private Function Wizard(cell As CellControl, parts As String, close As String) As String
            ' The single answer works the wizard form: it clicks each named part button, then the
            ' close button. It returns True, so Dialogs does not press Cancel itself.
            Dim shown = Harness.Dialogs(Sub() Tool(cell, "ToolStripCellRef", "ToolStripButtonAdjRel").PerformClick(),
                                        Function(f)
                                            For Each p In parts.Split(" "c)
                                                Tool(f, "ToolStripRelAbs", "ToolStripButton" & p).PerformClick()
                                            Next
                                            CType(f.Controls(close), Button).PerformClick()
                                            Return True
                                        End Function)
            ' Exactly one modal window must open. The wizard has no msgbox_text field, so its
            ' message part is empty.
            Assert.Equal({"Cell Reference Wizard | "}, shown)
            Return cell.Text
        End Function

        <Fact>
        Public Sub CellReferenceWizardTogglesDollarsOkKeepsCancelRestores()
            Dim cell = Item(Of CellControl)("=B2")
            ' From B2, toggling the column and the row gives $B$2, and Ok keeps it. Toggling the
            ' column again would give B$2, but Cancel must leave $B$2.
            Assert.Equal("$B$2", Wizard(cell, "Col1 Row1", "ButtonOk"))
            Assert.Equal("$B$2", Wizard(cell, "Col1", "ButtonCancel"))
        End Sub

        ''' <summary>Opens the constant's picker entry and lets answer work the dialog; returns its text.</summary>
        Private Function Picker(k As ConstantControl, entry As String, answer As Func(Of Form, Boolean)) As String
            ' The path runs picker strip, Text drop-down button, then entry. Assert.Single demands
            ' exactly one modal window for each pick.
            Dim shown = Harness.Dialogs(Sub() Tool(k, "ToolStripPicker", "ToolStripDropDownButtonText", entry).PerformClick(), answer)
            Assert.Single(shown)
            Return k.Text
        End Function

        <Theory>
        <InlineData("")>
        <InlineData("en-GB")>
        Public Sub CalendarHandsTheChosenDateBackAndCancelKeepsTheOld(culture As String)
            ' The year and month lists keep the day, also where dates are written day first.
            Dim k = Item(Of ConstantControl)("")
            ' InCulture sets the culture on both the test and UI threads, so the expected strings
            ' and the pane format dates alike. en-GB writes the day first.
            Harness.InCulture(culture, Sub()
                                           Dim old = New Date(2007, 1, 7).ToShortDateString
                                           Harness.Ui(Sub() k.Text = old)
                                           ' Cancel must leave the old date untouched.
                                           Assert.Equal(old, Picker(k, "ToolStripMenuItemCalendar", Function(f) Press(f, "Cancel")))
                                           ' Worked case: 7 Jan 2007, year set to 2009, month
                                           ' index 2, gives 7 Mar 2009. The day is kept.
                                           Assert.Equal(New Date(2009, 3, 7).ToShortDateString,
                                                        Picker(k, "ToolStripMenuItemCalendar", Function(f)
                                                                                                   CType(f.Controls("ComboBoxYear"), ComboBox).SelectedItem = 2009
                                                                                                   CType(f.Controls("ComboBoxMonth"), ComboBox).SelectedIndex = 2
                                                                                                   Return Press(f, "Ok")
                                                                                               End Function))
                                       End Sub)
        End Sub

        <Fact>
        Public Sub KeyboardEditsTheTextAndOkHandsItBack()
            Dim k = Item(Of ConstantControl)("")
            Harness.Ui(Sub() k.Text = "ab")
            Dim type = Function(keys As String, close As String) Picker(k, "ToolStripMenuItemKeyboard", Function(f)
                                                                                                        Dim box = CType(f.Controls("TextBoxNumber"), TextBox)
                                                                                                        ' The caret goes to the end, so the keys append to
                                                                                                        ' "ab" rather than replace it.
                                                                                                        box.Select(box.TextLength, 0)
                                                                                                        Return Press(f, keys & " " & close)
                                                                                                    End Function)
            Assert.Equal("ab", type("z", "Cancel"))
            ' Press looks each button up by its Text at the moment of the click. Trace: ab, C
            ' gives abC, d gives abCd, back gives abC, space gives "abC ", e gives "abC e".
            Assert.Equal("abC e", type("shift C SHIFT d back space e", "Ok"))
        End Sub

        <Fact>
        Public Sub ShrinkAndGrowStepThroughTheSizesAndBack()
            Dim start = Item(Of IconHolder)("=A1")
            Dim steps As New List(Of String)
            ' width is the start item's width at full size, so 4 * width / width rounds to
            ' quarters: 3 means 75%.
            Dim width = start.Width
            Harness.Ui(Sub()
                           For Each b In {"Shrink", "Shrink", "Shrink", "Shrink", "Expand", "Expand", "Expand", "Expand"}
                               Tool(Pane, "ToolStripFormula", "ToolStripButton" & b).PerformClick()
                               steps.Add(Tool(Pane, "ToolStripFormula", "ToolStripButtonShrink").Tag & "%" & Math.Round(4 * start.Width / width))
                           Next
                       End Sub)
            ' Three shrinks step 100 to 75, 50 and 25, and a fourth stays at 25. The expands climb
            ' back, and the last stays at 100.
            Assert.Equal({"75%3", "50%2", "25%1", "25%1", "50%2", "75%3", "100%4", "100%4"}, steps)
        End Sub

        <Fact>
        Public Sub HelpEntriesHandTheRightFileOrAddressToTheOpener()
            Dim start = Item(Of IconHolder)("=A1")
            Harness.Ui(Sub() Tool(start, "ToolStripIcons", "ToolStripSplitButtonIconLabel", "ToolStripMenuItemHelp", "ToolStripMenuItemExcelHelp").PerformClick())
            ' Excel Help only changes the status text. Nothing reaches the opener.
            Assert.Equal("Excel Help: Formula", Host.Status.Text)
            ' Reading Opened loads the log and advances OpenedRead before Clear empties the list,
            ' so older lines are not counted again.
            Harness.Opened.Clear()
            Harness.Ui(Sub()
                           ' Four opener calls are expected: the three pane Help entries and the
                           ' item's DiagramEX Help entry.
                           For Each entry In {"ToolStripMenuItemDiagramEXHelp", "ToolStripMenuItemSupport", "ToolStripMenuItemZenvaVanSoftware"}
                               Pane.ToolStripDropDownButtonHelp.DropDownItems(entry).PerformClick()
                           Next
                           Tool(start, "ToolStripIcons", "ToolStripSplitButtonIconLabel", "ToolStripMenuItemHelp", "ToolStripMenuItemDiagramEXHelp").PerformClick()
                       End Sub)
            Dim site = DEXUserControl.setupRegistryKey("WebSite", "")
            ' The expected targets come from the stored settings, with "" as the default. The help
            ' file name is appended to HelpLocation.
            Dim chm = DEXUserControl.setupRegistryKey("HelpLocation", "") & "DiagramEX.chm"
            ' The opener runs as a child process that appends to a log, so the count can lag.
            ' SpinUntil polls for up to 5000 ms.
            Assert.True(Threading.SpinWait.SpinUntil(Function() Harness.Opened.Count = 4, 5000))
            ' Sorting makes the order in which the processes wrote irrelevant. The expected array
            ' is given in that sorted order.
            Assert.Equal({chm, chm, site, site & "/Support.aspx"}, Harness.Opened.OrderBy(Function(s) s))
        End Sub

        <Fact>
        Public Sub TickingDoNotShowStoresItAndTheHideNoticeStops()
            Dim toggle As Action = Sub() Host.Ribbon.Items("toggleDiagramEX").PerformClick()
            Try
                ' The first toggle must show the hide notice. Ticking the box and pressing Ok
                ' should store the setting.
                Assert.Equal({"Hiding DiagramEX | "}, Harness.Dialogs(toggle, Function(f)
                                                                                CType(f.Controls("CheckBoxDoNotShow"), CheckBox).Checked = True
                                                                                Return Press(f, "Ok")
                                                                            End Function))
                Assert.Equal("True", DEXUserControl.setupRegistryKey("HideDoNotShow", ""))
                ' This toggle runs with no answers, so any dialog it opens is closed with Cancel
                ' or No. The toggle after it must open no modal window at all.
                Harness.Dialogs(toggle)
                Assert.Empty(Harness.Dialogs(toggle))
            Finally
                ' The host is shared across tests, so both the stored setting and the pane's copy
                ' are reset. Showing the pane again runs inside Dialogs, so any dialog it opens
                ' cannot block.
                DEXUserControl.updateRegistryKey("HideDoNotShow", "False")
                Pane.HideDoNotShow = "False"
                Harness.Dialogs(Sub() Pane.myParentObject.Visible = True)
            End Try
        End Sub
    End Class

End Namespace
