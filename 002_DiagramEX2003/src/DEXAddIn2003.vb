' Hosts the add-in inside Excel. The runtime constructs it with a service provider, and Initialize
' pulls the Excel Application and the cache services from that provider, registers the instance in
' Globals and opens a BeginInit that InitializeDataBindings later closes. Command bar buttons
' toggle a floating task pane form and forward help, purchase and web actions to shared methods of
' DEXUserControl. Workbook, sheet and window handlers refresh myExcel and feed the active cell to
' the selection handler, which either finishes a pass-cell range pick or records the new cell on
' myTaskPanel and calls passhovercode. On shutdown every command bar named diagramex, in any
' letter case, is deleted.
Imports Microsoft.Office.Interop
Imports Core = Microsoft.Office.Core
Imports System.Windows.Forms

<Global.System.Runtime.InteropServices.ComVisibleAttribute(False), _
 Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0)> _
Partial Public NotInheritable Class DEXAddIn2003
    Inherits Global.Microsoft.Office.Tools.AddIn
    Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup

    ''' <summary>
    ''' Service provider handed to the constructor; Initialize resolves both the host item provider
    ''' and the cached data provider from it.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private RuntimeCallback As Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IRuntimeServiceProvider

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private HostItemHost As Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider

    ''' <summary>
    ''' May be Nothing when the provider offers no cached data service; InitializeCachedData is the
    ''' only member here that checks for that.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private DataHost As Global.Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataProvider

    ''' <summary>
    ''' Set once in Initialize from the host object named Application, cast to the Excel interop
    ''' type.
    ''' </summary>
    Friend WithEvents Application As Excel.Application

    ''' <summary>
    ''' Floating form whose Visible flag decides the toggle button state and makes the selection
    ''' handler return early while the pane is hidden.
    ''' </summary>
    Dim myFormTaskPane As FormTaskPane
    ''' <summary>
    ''' Pane control that holds the selected cell, its sheet, row and column, the cell label and the
    ''' pending pass-cell mode.
    ''' </summary>
    Public myTaskPanel As DiagramEX.DEXUserControl
    ''' <summary>
    ''' Replaced by Wb.Application in each workbook and window handler here, and read on shutdown to
    ''' find the command bars to delete.
    ''' </summary>
    Public myExcel As Excel.Application
    ''' <summary>
    ''' Its pressed state mirrors pane visibility: togglecontrol_Click sets it down when showing the
    ''' pane and up when hiding it.
    ''' </summary>
    Public WithEvents togglecontrol As Core.CommandBarButton
    Public WithEvents purchasecontrol As Core.CommandBarButton
    Public WithEvents webcontrol As Core.CommandBarButton
    Public WithEvents helpcontrol As Core.CommandBarButton

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New(ByVal RuntimeCallback As Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IRuntimeServiceProvider)
        ' The base class gets the host item provider resolved from the same callback, plus the
        ' fixed item names AddIn and ThisAddIn.
        MyBase.New(CType(RuntimeCallback.GetService(GetType(Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider)), Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider), RuntimeCallback, "AddIn", Nothing, "ThisAddIn")
        Me.RuntimeCallback = RuntimeCallback
        AddHandler Me.Startup, AddressOf Me.ThisAddIn_Startup
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub Initialize() Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup.Initialize
        Me.HostItemHost = CType(Me.RuntimeCallback.GetService(GetType(Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider)), Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider)
        Me.DataHost = CType(Me.RuntimeCallback.GetService(GetType(Global.Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataProvider)), Global.Microsoft.VisualStudio.Tools.Applications.Runtime.ICachedDataProvider)
        Dim hostObject As Object = Nothing
        ' GetHostObject returns the object through its third, ByRef argument, so hostObject starts
        ' as Nothing and is cast only afterwards.
        Me.HostItemHost.GetHostObject("Microsoft.Office.Interop.Excel.Application", "Application", hostObject)
        Me.Application = CType(hostObject, Excel.Application)
        ' Globals accepts a single assignment, so running Initialize a second time would throw
        ' NotSupportedException here.
        Globals.DEXAddIn2003 = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
        ' The BeginInit opened here is balanced by EndInit in InitializeDataBindings, which runs
        ' it after BindToData.
        Me.BeginInitialization()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub FinishInitialization() Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup.FinishInitialization
        Me.OnStartup()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeDataBindings() Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup.InitializeDataBindings
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub OnShutdown()
        MyBase.OnShutdown()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeCachedData()
        ' Without a cached data service there is nothing to restore.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        ' Members are filled only when the host reports an initialized cache; otherwise they keep
        ' their defaults.
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeData()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub BindToData()
    End Sub

    ''' <summary>
    ''' These cache helpers call DataHost without a null check, so they need the service to have
    ''' been resolved in Initialize.
    ''' </summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub BeginInitialization()
        Me.BeginInit()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub EndInitialization()
        Me.EndInit()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeControls()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeComponents()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    Private Sub togglecontrol_Click1(ByVal Ctrl As Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles togglecontrol.Click

    End Sub

    Public Sub togglecontrol_Click(ByVal ctrl As Core.CommandBarButton, ByRef canceldefault As Boolean)

        ' Hiding a shown pane raises the button, and showing a hidden one presses it, so the
        ' button always matches the form after a click.
        If myFormTaskPane.Visible = True Then
            myFormTaskPane.Visible = False
            togglecontrol.State = Core.MsoButtonState.msoButtonUp
        Else
            myFormTaskPane.Visible = True
            togglecontrol.State = Core.MsoButtonState.msoButtonDown
        End If

    End Sub

    ''' <summary>
    ''' These three handlers ignore their arguments and forward to shared DEXUserControl methods, so
    ''' they need no pane instance.
    ''' </summary>
    Public Sub helpcontrol_Click(ByVal ctrl As Core.CommandBarButton, ByRef canceldefault As Boolean)
        DiagramEX.DEXUserControl.DiagramEXHelp()
    End Sub

    Public Sub purchasecontrol_Click(ByVal ctrl As Core.CommandBarButton, ByRef canceldefault As Boolean)
        DiagramEX.DEXUserControl.PurchaseDiagramEX()
    End Sub

    Public Sub webcontrol_Click(ByVal ctrl As Core.CommandBarButton, ByRef canceldefault As Boolean)
        DiagramEX.DEXUserControl.VisitWebSite()
    End Sub

    Private Sub ThisAddIn_Shutdown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shutdown

        'remove DiagramEX's Custom DiagramEX Menu Bar ControlBar used for all entries 
        'such as Toggle DiagramEX Task Pane, Purchase and Help
        For i As Integer = myExcel.CommandBars.Count To 1 Step -1
            ' The loop counts down from Count to 1 because deleting bar i shifts the later bars
            ' down, and an upward loop would skip the bar after each deleted one. ToLower makes
            ' the name match case-insensitive.
            If myExcel.CommandBars(i).Name.ToLower() = "diagramex" Then
                myExcel.CommandBars(i).Delete()
            End If
        Next

    End Sub

    'must have a reference to the Application object holding cell address from the initial loaded state
    '  .Net Macro Application_SheetSelectionChange

    Private Sub Application_SheetSelectionChange(ByVal Sh As Object, ByVal Target As Excel.Range)


        'If Task Pane isn't visible also the update below
        '   saves time

        If myFormTaskPane.Visible = False Then Exit Sub


        'Coming back from pass cell range button Click, user has finished selecting a 
        '   new cell and now the passCellIcon and the top part needs to be updated 

        If myTaskPanel.PassCellRangeMode <> "" Then
            ' PassCellRangeMode holds a sheet name while a pick is pending. Picking $B$3 on Sheet2
            ' while it holds Sheet1 gives Sheet2!B3, and on Sheet1 it gives just B3. Replace
            ' strips every $, so a range shows as B3:C4.
            If myTaskPanel.PassCellRangeMode <> Target.Cells.Worksheet.Name Then
                myTaskPanel.passCellIcon.Text = Target.Cells.Worksheet.Name & "!" & Target.Cells.Address.Replace("$", "")
            Else
                myTaskPanel.passCellIcon.Text = Target.Cells.Address.Replace("$", "")
            End If
            ' Clearing the mode ends the pick. The stored sheet and cell are then activated again,
            ' so the selection returns to where the pick started.
            myTaskPanel.PassCellRangeMode = ""
            myTaskPanel.passWorkSheet.Activate()
            myTaskPanel.passactivecell.Activate()
        Else

            ' A cell of another sheet or workbook is new to the pane, even at the same address.
            If Not Target.Worksheet Is myTaskPanel.passWorkSheet Then myTaskPanel.ToolStripLabelCell.Text = ""
            ' Is Nothing = False reads as (Is Nothing) = False. The same-cell exit applies only
            ' with a stored cell and a non-empty label. Example: A1 on Sheet1, then A1 on Sheet2.
            ' The label was cleared above, so the address test is skipped and the pane refreshes.
            If myTaskPanel.passactivecell Is Nothing = False And myTaskPanel.ToolStripLabelCell.Text <> "" Then
                'if they are on the same cell then exit
                If Target.Cells.Address = _
                   myTaskPanel.passactivecell.Cells.Address Then
                    Exit Sub
                End If
            End If
            myTaskPanel.passactivecell = Target
            ' Row goes into passcurrentx and Column into passcurrenty, so C5 gives x = 5 and y =
            ' 3.
            myTaskPanel.passcurrentx = myTaskPanel.passactivecell.Row
            myTaskPanel.passcurrenty = myTaskPanel.passactivecell.Column
            ' The active sheet stored here is what the sheet test above compares the next Target's
            ' worksheet against.
            myTaskPanel.passWorkSheet = myTaskPanel.passactivecell.Application.ActiveSheet
            ' passhovercode runs only after every pass field has been updated for the new cell.
            myTaskPanel.passhovercode()
        End If

    End Sub
    Private Sub Application_WorkbookNewSheet(ByVal Wb As Excel.Workbook, ByVal Sh As Object)

        ' Each workbook and window handler refreshes the Excel reference, re-anchors the pane on
        ' the active cell and replays the selection handler. It needs myTaskPanel to exist, and
        ' it stops where there is no active cell, as on a chart sheet.
        myExcel = Wb.Application

        If myExcel.ActiveCell Is Nothing Then Exit Sub
        myExcel.ActiveCell.Activate()

        myTaskPanel.passExcel = myExcel
        myTaskPanel.passactivecell = myExcel.ActiveCell

        ' ActiveSheet and ActiveCell stand in for Sh and Target, so a pass-cell pick that is still
        ' pending is completed by this call as well.
        Application_SheetSelectionChange(myExcel.ActiveSheet, myExcel.ActiveCell)

    End Sub

    Private Sub Application_NewWorkbook(ByVal Wb As Excel.Workbook)

        myExcel = Wb.Application


        If myExcel.ActiveCell Is Nothing Then Exit Sub
        myExcel.ActiveCell.Activate()

        myTaskPanel.passExcel = myExcel
        myTaskPanel.passactivecell = myExcel.ActiveCell

        Application_SheetSelectionChange(myExcel.ActiveSheet, myExcel.ActiveCell)

    End Sub

    Private Sub Application_WorkbookOpen(ByVal Wb As Excel.Workbook)

        myExcel = Wb.Application


        If myExcel.ActiveCell Is Nothing Then Exit Sub
        myExcel.ActiveCell.Activate()

        myTaskPanel.passExcel = myExcel
        myTaskPanel.passactivecell = myExcel.ActiveCell

        Application_SheetSelectionChange(myExcel.ActiveSheet, myExcel.ActiveCell)

    End Sub

    Private Sub Application_WindowResize(ByVal Wb As Excel.Workbook, ByVal Wn As Excel.Window)

    End Sub

    Private Sub Application_WorkbookActivate(ByVal Wb As Excel.Workbook)

        myExcel = Wb.Application

        If myExcel.ActiveCell Is Nothing Then Exit Sub
        myExcel.ActiveCell.Activate()

        myTaskPanel.passExcel = myExcel
        myTaskPanel.passactivecell = myExcel.ActiveCell

        Application_SheetSelectionChange(myExcel.ActiveSheet, myExcel.ActiveCell)

    End Sub

    Private Sub Application_WindowActivate(ByVal Wb As Excel.Workbook, ByVal Wn As Excel.Window)


        myExcel = Wb.Application

        If myExcel.ActiveCell Is Nothing Then Exit Sub
        myExcel.ActiveCell.Activate()

        myTaskPanel.passExcel = myExcel
        myTaskPanel.passactivecell = myExcel.ActiveCell

        Application_SheetSelectionChange(myExcel.ActiveSheet, myExcel.ActiveCell)

    End Sub

End Class
