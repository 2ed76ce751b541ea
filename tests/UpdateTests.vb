Namespace DiagramEX.Tests

    ''' <summary>
    ''' Help > Check for Updates... in the stand-in Excel 2007 against the stand-in update servers .ci/run
    ''' starts (127.0.0.1:8531 with latest version 1.0.0.0, 127.0.0.1:8532 with 2.0.0.0; none on 8539), the
    ''' pane pointed at one by its WebSite setting. Each test puts the setting back.
    ''' </summary>
    Public Class UpdateTests
        Implements IDisposable
        Private ReadOnly Pane As DEXUserControl = Harness.StartExcel("2007").AddIn.myTaskPanel
        Private ReadOnly Site As String = DEXUserControl.setupRegistryKey("WebSite", "")

        Public Sub Dispose() Implements IDisposable.Dispose
            UseSite(Site)
        End Sub

        Private Sub UseSite(url As String)
            DEXUserControl.updateRegistryKey("WebSite", url)
            ' The pane re-reads its settings when it checks the licence.
            Harness.Ui(Sub() Pane.ValidateRegistration())
        End Sub

        Private Function CheckForUpdates(port As Integer, ParamArray answers() As Func(Of Form, Boolean)) As List(Of String)
            UseSite("http://127.0.0.1:" & port)
            Harness.Opened.Clear()
            Return Harness.Dialogs(Sub() Pane.ToolStripDropDownButtonHelp.DropDownItems("ToolStripMenuItemUpdate").PerformClick(), answers)
        End Function

        <Fact>
        Public Sub CheckForUpdatesOffersANewerVersionAndYesOpensItsDownload()
            Dim shown = CheckForUpdates(8532, Function(f)
                                                  f.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick()
                                                  Return True
                                              End Function)
            Assert.Equal({"Upgrade Available | DiagramEX 2.0.0.0 is available.  Do you want to download it now"}, shown)
            Assert.True(Threading.SpinWait.SpinUntil(Function() Harness.Opened.Contains("http://127.0.0.1:8532/DiagramEX-2.0.0.0.zip"), 5000))
        End Sub

        <Theory>
        <InlineData(8531, "DiagramEX is up to date.")>
        <InlineData(8539, "Unable to check for updates at this time.  Please make sure you have a working internet connection and try again later.")>
        Public Sub CheckForUpdatesOnlyTellsWhenUpToDateOrTheServerIsDown(port As Integer, message As String)
            Assert.Equal({"DiagramEX Update | " & message}, CheckForUpdates(port))
        End Sub
    End Class

End Namespace
