Imports Core = Microsoft.Office.Core

Partial Public NotInheritable Class DEXAddIn2003

    ''' <summary>
    ''' Builds the pane, then the toolbar, then hooks Excel's events; the task panel gets its parent
    ''' form and Excel only after it sits in the shown form.
    ''' </summary>
    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As EventArgs)

        myExcel = Me.Application

        myTaskPanel = New DiagramEX.DEXUserControl
        myFormTaskPane = New FormTaskPane
        ' The stored height comes back as a string; CInt throws if it is not a number, which stops
        ' the rest of startup.
        myFormTaskPane.Height = CInt(DiagramEX.DEXUserControl.setupRegistryKey("Height", "200"))
        ' Passing Excel's window as owner keeps the pane above Excel and minimises it along with
        ' Excel.
        myFormTaskPane.Show(New WindowWrapper(New IntPtr(myExcel.Hwnd)))
        'the pane goes in once its window shows, so Mono paints it (and runs the trial check)
        myTaskPanel.Dock = DockStyle.Fill
        myFormTaskPane.Controls.Add(myTaskPanel)
        myTaskPanel.myParentObject = myFormTaskPane
        myTaskPanel.passExcel = myExcel

        'buttons carry captions: a picture needs an IPictureDisp, which Mono cannot make
        Dim bar As Core.CommandBar = myExcel.CommandBars.Add(Name:="DiagramEX", Position:=Core.MsoBarPosition.msoBarTop, Temporary:=True)
        ' The bar is Temporary, so Excel drops it on exit instead of saving it with the user's
        ' toolbars.
        togglecontrol = AddButton(bar, "Toggle DiagramEX")
        ' Pressed from the start, matching the pane that was just shown.
        togglecontrol.State = Core.MsoButtonState.msoButtonDown
        purchasecontrol = AddButton(bar, "Purchase DiagramEX...")
        webcontrol = AddButton(bar, "ZenvaVan Software Online...")
        helpcontrol = AddButton(bar, "DiagramEX Help...")
        AddHandler togglecontrol.Click, AddressOf togglecontrol_Click
        AddHandler purchasecontrol.Click, AddressOf purchasecontrol_Click
        AddHandler webcontrol.Click, AddressOf webcontrol_Click
        AddHandler helpcontrol.Click, AddressOf helpcontrol_Click
        bar.Visible = True

        AddHandler Application.SheetSelectionChange, AddressOf Application_SheetSelectionChange
        AddHandler Application.WorkbookNewSheet, AddressOf Application_WorkbookNewSheet
        AddHandler Application.NewWorkbook, AddressOf Application_NewWorkbook
        AddHandler Application.WorkbookOpen, AddressOf Application_WorkbookOpen
        AddHandler Application.WorkbookActivate, AddressOf Application_WorkbookActivate
        AddHandler Application.WindowActivate, AddressOf Application_WindowActivate
        AddHandler Application.WindowResize, AddressOf Application_WindowResize

    End Sub

    Private Function AddButton(ByVal bar As Core.CommandBar, ByVal caption As String) As Core.CommandBarButton
        ' The function's own name holds the new button, which goes after any already on the bar
        ' and shows its caption only.
        AddButton = bar.Controls.Add(Type:=Core.MsoControlType.msoControlButton)
        AddButton.Style = Core.MsoButtonStyle.msoButtonCaption
        AddButton.Caption = caption
    End Function

End Class
