Namespace DiagramEX.Tests

    ''' <summary>
    ''' The Calculator, Purchase and About dialogs as a user opens them from the pane in the stand-in
    ''' Excel 2007, and the trial check they feed. Each test puts the settings it changes back.
    ''' </summary>
    Public Class DialogTests
        Implements IDisposable
        Private ReadOnly Pane As DEXUserControl = Harness.StartExcel("2007").AddIn.myTaskPanel
        Private ReadOnly Installed As String = DEXUserControl.setupRegistryKey("InstallDate", "")
        Private Const Expired As String = "ZenvaVan Software | Your Evaluation Period of DiagramEX has expired.  To continue using DiagramEX you must purchase a license on-line.  Do you wish to do that now."

        Public Sub Dispose() Implements IDisposable.Dispose
            DEXUserControl.updateRegistryKey("InstallDate", Installed)
            DEXUserControl.updateRegistryKey("Email", "")
            DEXUserControl.updateRegistryKey("Authorization", "")
            ' Shown again and repainted, the pane checks the licence with the restored settings.
            Harness.Dialogs(Sub()
                                Pane.myParentObject.Visible = True
                                Pane.Refresh()
                            End Sub)
        End Sub

        Private Sub Help(name As String)
            Tool(Pane, "ToolStripFormula", "ToolStripDropDownButtonHelp", name).PerformClick()
        End Sub

        ''' <summary>
        ''' Shows =C1+5 of Sheet1!C3, puts start into its constant, opens its Calculator..., presses keys (their texts,
        ''' space-separated), then button. Returns the number shown on opening and after the keys, and the
        ''' constant's value afterwards.
        ''' </summary>
        Private Function Calculate(start As String, keys As String, button As String) As String()
            Dim k As ConstantControl = Nothing
            Dim r(2) As String
            Harness.Show("C3", "=C1+5")
            Harness.Ui(Sub()
                           k = Pane.Controls.Find("PanelFormula", True)(0).Controls.OfType(Of ConstantControl).First()
                           k.Text = start
                       End Sub)
            Dim shown = Harness.Dialogs(Sub() Tool(k, "ToolStripPicker", "ToolStripDropDownButtonText", "ToolStripMenuItemCalculator").PerformClick(),
                                        Function(f)
                                            r(0) = f.Controls("LabelNumber").Text
                                            Press(f, keys)
                                            r(1) = f.Controls("LabelNumber").Text
                                            CType(f.Controls(button), Button).PerformClick()
                                            Return True
                                        End Function)
            Harness.Ui(Sub() r(2) = k.Text)
            Assert.Equal({"Calculator | "}, shown)
            Return r
        End Function

        <Theory>
        <InlineData("ButtonOk", "36")>
        <InlineData("ButtonCancel", "12")>
        Public Sub CalculatorHandsItsNumberToTheConstantOnlyOnOk(button As String, kept As String)
            Assert.Equal({"12", "36", kept}, Calculate("12", "* 3 =", button))
        End Sub

        <Theory>
        <InlineData("", "2 + 3 * 4 =", "20")>
        <InlineData("", "9 - * 2 =", "18")>
        <InlineData("", "1 . 5 . 2 +/- + 4 =", "2.48")>
        <InlineData("12", "* 3 C 2 + 5 =", "7")>
        <InlineData("", "6 * 7 = Back 5", "45")>
        Public Sub CalculatorRules(start As String, keys As String, expected As String)
            ' Chained operators each work out the pending one, a second operator replaces it, a number
            ' takes one point; Clear drops the total and the pending operator; Back-space edits even a result.
            Assert.Equal(expected, Calculate(start, keys, "ButtonCancel")(1))
        End Sub

        <Fact>
        Public Sub PurchaseStoresTheCodesAndARefusedCodeLeavesTheTrial()
            Dim site As String = DEXUserControl.setupRegistryKey("WebSite", "")
            Dim status As String = Nothing
            Harness.Opened.Clear()
            Dim shown = Harness.Dialogs(Sub() Help("ToolStripMenuItemPurchaseDiagramEX"),
                                        Function(f)
                                            f.Controls("TextBoxEmail").Text = "buyer@example.com"
                                            f.Controls("TextBoxAuthorization").Text = "1234-ABCD"
                                            CType(f.Controls("ButtonPurchase"), Button).PerformClick()
                                            CType(f.Controls("ButtonOk"), Button).PerformClick()
                                            Return True
                                        End Function)
            Assert.Empty(Harness.Dialogs(Sub() Pane.Refresh()))
            Harness.Ui(Sub() status = Pane.ToolStripFormula.Items("ToolStripLabelTrialStatus").Text)
            Assert.Equal({"Purchase DiagramEX | "}, shown)
            Assert.True(Threading.SpinWait.SpinUntil(Function() Harness.Opened.Contains(site), 5000))
            Assert.Equal("buyer@example.com", DEXUserControl.setupRegistryKey("Email", ""))
            Assert.Equal("1234-ABCD", DEXUserControl.setupRegistryKey("Authorization", ""))
            Assert.Equal("[Day 1 of 30 Day Evaluation Period]", status)
        End Sub

        <Fact>
        Public Sub AboutShowsTheVersion()
            Dim version As String = Nothing
            Dim shown = Harness.Dialogs(Sub() Help("ToolStripMenuItemAboutDiagramEX"),
                                        Function(f)
                                            version = f.Controls("LabelVersion").Text
                                            CType(f.Controls("ButtonOk"), Button).PerformClick()
                                            Return True
                                        End Function)
            Assert.Equal({"About DiagramEX | "}, shown)
            Assert.Equal("Version " & GetType(DEXUserControl).Assembly.GetName().Version.ToString(), version)
        End Sub

        <Theory>
        <InlineData(30, "", "31")>
        <InlineData(31, "", "Not Registered")>
        <InlineData(-1, "", "Not Registered")>
        <InlineData(3, "1234-ABCD", "4")>
        Public Sub TrialRules(daysBack As Integer, code As String, expected As String)
            ' The install day is day 1, so 30 days on is the last trial day and 31 days on prompts; a clock
            ' before the install date prompts too; a refused code leaves the trial counting.
            Dim result As String = Nothing
            DEXUserControl.updateRegistryKey("InstallDate", Today.AddDays(-daysBack).ToShortDateString)
            DEXUserControl.updateRegistryKey("Email", "buyer@example.com")
            DEXUserControl.updateRegistryKey("Authorization", code)
            Dim shown = Harness.Dialogs(Sub() result = Pane.ValidateRegistration())
            Assert.Equal(expected, result)
            Assert.Equal(If(expected = "Not Registered", {Expired}, New String() {}), shown)
        End Sub

        <Fact>
        Public Sub ExpiredTrialPromptsAndNoHidesThePane()
            Dim visible As Boolean
            DEXUserControl.updateRegistryKey("InstallDate", Today.AddDays(-40).ToShortDateString)
            ' About makes the pane check the licence again at its next paint.
            Dim shown = Harness.Dialogs(Sub()
                                            Help("ToolStripMenuItemAboutDiagramEX")
                                            Pane.Refresh()
                                        End Sub)
            Harness.Ui(Sub() visible = Pane.myParentObject.Visible)
            Assert.Equal({"About DiagramEX | ", Expired, "Hiding DiagramEX | "}, shown)
            Assert.False(visible)
        End Sub
    End Class

End Namespace
