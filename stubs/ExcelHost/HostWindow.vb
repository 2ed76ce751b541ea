' Stands in for Excel's window and for the VSTO loader: shows the active sheet of the stand-in Excel
' (stubs/OfficeStandIns) and starts the 2003 or the 2007 DiagramEX add-in the way VSTO starts it.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualStudio.Tools.Applications.Runtime

Public Class HostWindow
    Inherits Form
    Implements IRuntimeServiceProvider, IHostItemProvider, IRibbonUI

    Public ReadOnly Application As New Microsoft.Office.Interop.Excel.Application
    Public AddIn As Object
    Public ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True, .AllowUserToAddRows = False, .RowHeadersWidth = 50}
    Public ReadOnly NameBox As New ToolStripTextBox With {.ToolTipText = "Name Box"}
    Public ReadOnly SheetBox As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly Ribbon As New ToolStrip
    Public ReadOnly Status As New ToolStripStatusLabel
    Private ReadOnly Splitter As New Splitter With {.Dock = DockStyle.Bottom, .Visible = False}
    Private ReadOnly Version As String
    Private RibbonObject As Object, RibbonXml As New XmlDocument, Syncing As Boolean, Pressed As DataGridView.HitTestInfo
    ' Excel's default palette, ColorIndex 1 to 56.
    Private Shared ReadOnly Palette() As Integer = {&H0, &HFFFFFF, &HFF0000, &HFF00, &HFF, &HFFFF00, &HFF00FF, &HFFFF, &H800000, &H8000, &H80, &H808000, &H800080, &H8080, &HC0C0C0, &H808080, &H9999FF, &H993366, &HFFFFCC, &HCCFFFF, &H660066, &HFF8080, &H66CC, &HCCCCFF, &H80, &HFF00FF, &HFFFF00, &HFFFF, &H800080, &H800000, &H8080, &HFF, &HCCFF, &HCCFFFF, &HCCFFCC, &HFFFF99, &H99CCFF, &HFF99CC, &HCC99FF, &HFFCC99, &H3366FF, &H33CCCC, &H99CC00, &HFFCC00, &HFF9900, &HFF6600, &H666699, &H969696, &H3366, &H339966, &H3300, &H333300, &H993300, &H993366, &H333399, &H333333}

    ''' <summary>ExcelHost.exe 2003 or ExcelHost.exe 2007.</summary>
    <STAThread>
    Public Shared Sub Main(args() As String)
        System.Windows.Forms.Application.Run(New HostWindow(args(0)))
    End Sub

    Public Sub New(version As String)
        Me.Version = version
        Size = New Size(900, 700)
        For c = 1 To 26
            Grid.Columns.Add(ChrW(64 + c), ChrW(64 + c))
        Next
        Grid.RowCount = 50
        For r = 0 To 49
            Grid.Rows(r).HeaderCell.Value = CStr(r + 1)
        Next
        AddHandler Grid.CellValueNeeded, Sub(s, e) e.Value = Application.ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Formula
        AddHandler Grid.CellFormatting, Sub(s, e)
                                            Dim ci As Integer = Application.ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Interior.ColorIndex
                                            If ci >= 1 And ci <= 56 Then e.CellStyle.BackColor = Color.FromArgb(255, Color.FromArgb(Palette(ci - 1)))
                                            If e.CellStyle.BackColor.GetBrightness() < 0.4 Then e.CellStyle.ForeColor = Color.White
                                        End Sub
        AddHandler Grid.CellValuePushed, Sub(s, e)
                                             Try
                                                 Application.ActiveSheet.Cells(e.RowIndex + 1, e.ColumnIndex + 1).Formula = CStr(e.Value)
                                             Catch ex As Runtime.InteropServices.COMException
                                                 MsgBox("There's a problem with this formula.", MsgBoxStyle.Exclamation, "Microsoft Excel")
                                             End Try
                                         End Sub
        AddHandler Grid.SelectionChanged, Sub() If Not Syncing And Grid.SelectedCells.Count > 0 And MouseButtons = MouseButtons.None Then SelectFromGrid()
        ' Mono's grid changes its selection in steps while it handles a press, and a drag selects no more
        ' cells: Excel gets the cells from the pressed one to the released one once the button is up.
        AddHandler Grid.MouseDown, Sub(s, e) Pressed = Grid.HitTest(e.X, e.Y)
        AddHandler Grid.MouseUp, Sub(s, e)
                                     Dim released = Grid.HitTest(e.X, e.Y)
                                     Syncing = True
                                     If Pressed?.Type = DataGridViewHitTestType.Cell And released.Type = DataGridViewHitTestType.Cell Then Grid(released.ColumnIndex, released.RowIndex).Selected = True
                                     Syncing = False
                                     If Grid.SelectedCells.Count > 0 Then SelectFromGrid()
                                 End Sub
        ' Mono lays a tool strip's text box out at the preferred width of the box inside (a few pixels), where
        ' Windows keeps the item's width.
        NameBox.TextBox.MinimumSize = New Size(100, 0)
        AddHandler NameBox.KeyDown, Sub(s, e)
                                        If e.KeyCode <> Keys.Enter Then Return
                                        Try
                                            Application.Range(NameBox.Text).Select()
                                        Catch ex As Runtime.InteropServices.COMException
                                            Application.Names.Add(NameBox.Text, Application.Selection)
                                        End Try
                                    End Sub
        AddHandler SheetBox.SelectedIndexChanged, Sub() If Not Syncing Then Application.Worksheets(SheetBox.SelectedIndex + 1).Activate()
        Dim file As New ToolStripMenuItem("&File")
        file.DropDownItems.Add("&New Workbook", Nothing, Sub() Application.Workbooks.Add())
        file.DropDownItems.Add("&Open...", Nothing, Sub()
                                                        Using dialog As New OpenFileDialog With {.Filter = "Tab-separated text|*.txt;*.tsv|All files|*.*"}
                                                            If dialog.ShowDialog(Me) = DialogResult.OK Then Application.Workbooks.Open(dialog.FileName)
                                                        End Using
                                                    End Sub)
        file.DropDownItems.Add("New &Sheet", Nothing, Sub() Application.ActiveWorkbook.Worksheets.Add())
        Dim window As New ToolStripMenuItem("&Window")
        window.DropDownItems.Add("-")
        AddHandler window.DropDownOpening, Sub()
                                                window.DropDownItems.Clear()
                                                For Each wb As Workbook In Application.Workbooks
                                                    window.DropDownItems.Add(New ToolStripMenuItem(wb.Name, Nothing, Sub() wb.Activate()) With {.Checked = wb Is Application.ActiveWorkbook})
                                                Next
                                            End Sub
        MainMenuStrip = New MenuStrip
        MainMenuStrip.Items.AddRange({file, window})
        Dim statusBar As New StatusStrip
        statusBar.Items.Add(Status)
        Controls.AddRange({Grid, Splitter, New ToolStrip(NameBox, SheetBox), Ribbon, MainMenuStrip, statusBar})
        ' What the add-in adds goes inside the menus and status bar; a task pane gets the splitter above it
        ' and is painted when shown (X11 sends no paint to a control its children cover, Windows does).
        AddHandler ControlAdded, Sub(s, e)
                                     Controls.SetChildIndex(e.Control, 2)
                                     If TypeOf e.Control Is UserControl Then AddHandler e.Control.VisibleChanged, Sub()
                                                                                                                    Splitter.Visible = e.Control.Visible
                                                                                                                    e.Control.Invalidate()
                                                                                                                End Sub
                                 End Sub
        ' Mono sets a window's size again from X's late reports, so a quick hide and show of the pane can
        ' leave the grid sized as when the pane was hidden, over it: each change of size lays out again.
        AddHandler Grid.Resize, Sub() If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf PerformLayout))
        AddHandler Application.Changed, Sub() ShowSheet()
        AddHandler Application.Assistance.HelpShown, Sub(topic) Status.Text = "Excel Help: " & topic
        ShowSheet()
    End Sub

    ''' <summary>Loads the add-in as VSTO does once Excel's window exists.</summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Application.Hwnd = Handle.ToInt32()
        Dim asm = Reflection.Assembly.Load(If(Version = "2003", "DiagramEX2003", "DiagramEX2007"))
        AddIn = Activator.CreateInstance(asm.GetType(If(Version = "2003", "DiagramEX2003.DEXAddIn2003", "DiagramEX.DEXAddIn2007")), CObj(Me))
        Dim startup As IStartup = AddIn
        startup.Initialize()
        RibbonObject = DirectCast(AddIn, Microsoft.Office.Tools.AddIn).GetService(GetType(IRibbonExtensibility).GUID)
        If RibbonObject IsNot Nothing Then
            RibbonXml.LoadXml(DirectCast(RibbonObject, IRibbonExtensibility).GetCustomUI("Microsoft.Excel.Workbook"))
            CallByName(RibbonObject, RibbonXml.DocumentElement.GetAttribute("onLoad"), CallType.Method, Me)
            InvalidateRibbon()
        End If
        startup.InitializeDataBindings()
        startup.FinishInitialization()
        For i = 1 To Application.CommandBars.Count
            Dim strip As New ToolStrip With {.Name = Application.CommandBars(i).Name}
            For j = 1 To Application.CommandBars(i).Controls.Count
                Dim button As CommandBarButton = Application.CommandBars(i).Controls(j)
                Dim item As New ToolStripButton(button.Caption) With {.Checked = button.State = MsoButtonState.msoButtonDown}
                AddHandler item.Click, Sub()
                                           button.Execute()
                                           item.Checked = button.State = MsoButtonState.msoButtonDown
                                       End Sub
                strip.Items.Add(item)
            Next
            Controls.Add(strip)
        Next
    End Sub

    ''' <summary>Paints every window once, as Windows does when Excel's window first shows: X11 skips
    ''' controls that their children cover, such as the add-in's pane.</summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        For Each f As Form In System.Windows.Forms.Application.OpenForms
            f.Invalidate(True)
        Next
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        DirectCast(AddIn, Microsoft.Office.Tools.AddIn).OnShutdown()
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>Shows each button and toggleButton of the ribbon XML by its label; a click calls its onAction.</summary>
    Private Sub InvalidateRibbon() Implements IRibbonUI.Invalidate
        Ribbon.Items.Clear()
        For Each node As XmlElement In RibbonXml.SelectNodes("//*[local-name()='button' or local-name()='toggleButton']")
            Dim item As New ToolStripButton(node.GetAttribute("label")) With {.Name = node.GetAttribute("id"), .CheckOnClick = node.LocalName = "toggleButton"}
            Dim action As String = node.GetAttribute("onAction")
            AddHandler item.Click, Sub()
                                       If item.CheckOnClick Then
                                           CallByName(RibbonObject, action, CallType.Method, New RibbonControl(item.Name), item.Checked)
                                       Else
                                           CallByName(RibbonObject, action, CallType.Method, New RibbonControl(item.Name))
                                       End If
                                   End Sub
            Ribbon.Items.Add(item)
        Next
    End Sub

    ''' <summary>Brings the grid, sheet list, name box and title in line with the active sheet.</summary>
    Private Sub ShowSheet()
        Syncing = True
        Dim sheet As Worksheet = Application.ActiveSheet, sel As Range = Application.Selection
        Text = "Microsoft Excel " & Version & " - " & Application.ActiveWorkbook.Name
        SheetBox.Items.Clear()
        For Each ws As Worksheet In Application.Worksheets
            SheetBox.Items.Add(ws.Name)
        Next
        SheetBox.SelectedItem = sheet.Name
        NameBox.Text = sel.Address.Replace("$", "")
        Dim last As Range = sheet.Range(sel.Address.Split(":"c).Last())
        If sel.Row <= 50 And sel.Column <= 26 AndAlso Grid.CurrentCell IsNot Grid(sel.Column - 1, sel.Row - 1) Then Grid.CurrentCell = Grid(sel.Column - 1, sel.Row - 1)
        For r = 1 To 50
            For c = 1 To 26
                Dim inside As Boolean = r >= sel.Row And r <= last.Row And c >= sel.Column And c <= last.Column
                If Grid(c - 1, r - 1).Selected <> inside Then Grid(c - 1, r - 1).Selected = inside
            Next
        Next
        Grid.Invalidate()
        Syncing = False
    End Sub

    ''' <summary>Selects the grid's selection in Excel, which raises SheetSelectionChange, unless Excel
    ''' has it already.</summary>
    Private Sub SelectFromGrid()
        Dim cells = Grid.SelectedCells.Cast(Of DataGridViewCell)()
        Dim sheet As Worksheet = Application.ActiveSheet
        Dim target As Range = sheet.Range(sheet.Cells(cells.Min(Function(x) x.RowIndex) + 1, cells.Min(Function(x) x.ColumnIndex) + 1).Address & ":" &
                    sheet.Cells(cells.Max(Function(x) x.RowIndex) + 1, cells.Max(Function(x) x.ColumnIndex) + 1).Address)
        If target.Address <> Application.Selection.Address Then target.Select()
    End Sub

    Private Function RuntimeService(serviceType As Type) As Object Implements IRuntimeServiceProvider.GetService
        Return If(serviceType Is GetType(IHostItemProvider), Me, Nothing)
    End Function

    ''' <summary>Hands over the Excel Application, or this window for "System.Windows.Forms.Control".</summary>
    Private Sub GetHostObject(primaryType As String, primaryCookie As String, ByRef hostObject As Object) Implements IHostItemProvider.GetHostObject
        hostObject = If(primaryType = GetType(Control).FullName, CObj(Me), Application)
    End Sub

    Private Class RibbonControl
        Implements IRibbonControl
        Public ReadOnly Property Id As String Implements IRibbonControl.Id

        Public Sub New(id As String)
            Me.Id = id
        End Sub
    End Class
End Class
