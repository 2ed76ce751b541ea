' Hosts a diagram editor that builds a worksheet formula from icons connected on a panel, and
' keeps the editor linked to an Excel application, worksheet and active cell. A toolkit button
' picks an icon type, and the next click on the panel places that icon. The icons are then
' dragged, selected, linked by their "Next" attribute, or hovered to highlight the cell range they
' hold. The mouse, drag and paint handlers share state such as myactivecontrol, offsetX/offsetY,
' newconnection, mydragicon and ColorRange, so the order in which they fire matters. On load,
' settings are read through setupRegistryKey; the first paint runs the licence check once, and
' later purchase or about dialogs clear the flag so the check runs again.
Imports System.Windows.Forms.BorderStyle
Imports System.ComponentModel.ByteConverter
Imports System.Drawing
Imports System.IO
Imports Microsoft.VisualBasic
Imports Registration
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Windows.Forms

Public Class DEXUserControl
    ''' <summary>
    ''' Guards DEXUserControl_Paint so ValidateRegistration runs once, until a purchase, the about
    ''' box or a "Not Registered" result sets it back to False.
    ''' </summary>
    Dim RegistrationValidated As Boolean = False
    ''' <summary>
    ''' Loaded as text by SetupConfiguration, with "False" stored as the default on first run.
    ''' </summary>
    Public HideDoNotShow As String = ""
    ''' <summary>
    ''' Late-bound; Paint hides it when the copy is not registered, and Resize saves its Height only
    ''' while it is set.
    ''' </summary>
    Public myParentObject As Object
    ''' <summary>
    ''' Text of the last toolkit button pressed; while it is non-empty, the next panel click places
    ''' an icon named from it, and every panel click clears it.
    ''' </summary>
    Dim currentcursor As String
    ''' <summary>
    ''' Fills the shared settings fields, writing any default back on first use. Email and
    ''' Authorization default to empty, so they stay empty until set. InstallDate becomes today's
    ''' short date on the first run, which starts the 30-day evaluation count.
    ''' </summary>
    Private Sub SetupConfiguration()
        Dim appdir As String = System.AppDomain.CurrentDomain.BaseDirectory
        WebSite = setupRegistryKey("WebSite", "http://www.software-vendor.example")
        Authorization = setupRegistryKey("Authorization", "")
        cursorpath = setupRegistryKey("CursorPath", appdir & "Resources\")
        Email = setupRegistryKey("Email", "")
        HelpLocation = setupRegistryKey("HelpLocation", appdir)
        HideDoNotShow = setupRegistryKey("HideDoNotShow", "False")
        InstallDate = setupRegistryKey("InstallDate", Now.ToShortDateString)
    End Sub
    ''' <summary>
    ''' Reads a value from My.Settings; a stored empty value is replaced by a non-empty default,
    ''' which is also saved. Example: an empty InstallDate stores and returns today's date, and
    ''' later calls return that stored date. An empty default leaves the empty value in place.
    ''' </summary>
    Public Shared Function setupRegistryKey(ByVal valuename As String, ByVal defaultvalue As String) As String
        Dim newvalue As String
        newvalue = My.Settings(valuename).ToString
        If newvalue = "" And defaultvalue <> "" Then
            newvalue = defaultvalue
            My.Settings(valuename) = defaultvalue
            My.Settings.Save()
        End If
        Return newvalue
    End Function

    ''' <summary>
    ''' Writes the value and saves it at once, then returns the same value; Resize passes an Integer
    ''' height, which is converted to text.
    ''' </summary>
    Public Shared Function updateRegistryKey(ByVal valuename As String, ByVal updatevalue As String) As String
        My.Settings(valuename) = updatevalue
        My.Settings.Save()
        Return updatevalue
    End Function
    ''' <summary>
    ''' myDEXUserControl is assigned first because the other handlers and shared helpers reach the
    ''' control through it.
    ''' </summary>
    Private Sub DEXUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        myDEXUserControl = Me
        SetupConfiguration()

        ''''''''''''''Clear Formula List on Startup'''''
        FormulaReset()
    End Sub

    ''' <summary>
    ''' A press drags the icon until the release. The click then selects it, or, while a
    ''' connection is pending, links the pending icon to this one.
    ''' </summary>
    Public Sub MyIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the left button starts a drag; a right press falls through to the selection step
        ' below.
        If e.Button = MouseButtons.Left Then
            myactivecontrol = sender
            ' Keeps the grab point inside the icon so the drag handlers subtract it and the icon
            ' does not jump under the pointer.
            offsetX = e.X
            offsetY = e.Y
            ' The first left press hides bubble help once and redraws the lines without it.
            If HideBubbleHelp = False Then
                HideBubbleHelp = True
                redrawDiagramLines(myDEXUserControl.PanelFormula.CreateGraphics())
            End If
            ' DoDragDrop does not return until the drop ends, so the drag handlers run before this
            ' method finishes. Mono gives an icon whose BorderStyle changes new windows and drops a
            ' release sent to the old ones, so the drag never ended: it now runs before the borders
            ' below change, and the panel holds the pointer, so a hover that changes them meanwhile
            ' cannot take the release. Windows ends the drag at the release either way.
            myDEXUserControl.PanelFormula.Capture = True
            myDEXUserControl.PanelFormula.DoDragDrop(sender.tag, DragDropEffects.Move)
        End If
        ' Runs after DoDragDrop returns: with no connection pending, the press selects this icon
        ' and clears the borders of the others.
        If newconnection = False Then
            resetall(sender)
            sender.BorderStyle = BorderStyle.Fixed3D
            myactivecontrol = sender
        End If
        If e.Button = MouseButtons.Left Then
            ' A pending connection ends here: the icon that started it gets this icon's Tag as its
            ' "Next" attribute, and the redraw shows the new link.
            If newconnection = True Then
                UpdateAttributeValue(mynewconnectcontrol.Tag.ToString, "Next", sender.tag)
                hideIconToolsMenu()
                resetall(sender)
                newconnection = False
                sender.BorderStyle = BorderStyle.Fixed3D
                myactivecontrol = sender
                redrawDiagramLines(myDEXUserControl.PanelFormula.CreateGraphics())
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter, Tab and the arrow keys on an icon act like OK and then move the active cell, as
    ''' OkClicked handles it.
    ''' </summary>
    Public Sub MyIcon_KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        OkClicked(e.KeyCode, e.Shift)
    End Sub
    Public Sub MyIcon_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim myvalue As String
        ' Only an icon not yet bordered is handled, so repeated hover events over the same icon do
        ' not recolour the sheet again.
        If sender.BorderStyle <> BorderStyle.Fixed3D Then
            resetall(sender)
            sender.BorderStyle = BorderStyle.Fixed3D
            hoverobject = sender
            If GetAttributeValue(hoverobject.Tag.ToString, "Type").ToString.ToLower = "cell.ico" Then
                myvalue = GetAttributeValue(hoverobject.Tag.ToString, "Value").ToString
                ' A cell icon whose text is no range yet (empty or a partial address) has nothing
                ' to highlight, so ColorRange only ever holds a range.
                If Not iscell(myvalue) Then
                    Exit Sub
                End If

                ' The previous range gets its saved ColorIndex back before ColorIndex is
                ' overwritten; otherwise that range's original colour would be lost and it would
                ' keep the highlight.
                If ColorRange <> "" Then
                    myExcel.Range(ColorRange).Interior.ColorIndex = ColorIndex
                    ColorRange = ""
                End If
                ColorRange = myvalue
                ' The original colour is saved before the range is painted with index 55, so
                ' PanelFormula_MouseMove can restore it.
                ColorIndex = myExcel.Range(myvalue).Interior.ColorIndex
                myExcel.Range(myvalue).Interior.ColorIndex = 55
            End If
        End If
    End Sub
    ''' <summary>
    ''' A drop either moves an existing icon (no mydragicon) or replaces the placeholder with the
    ''' icon added last. In both cases the offsets return to 0, so later placements are not shifted.
    ''' </summary>
    Private Sub PanelFormula_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelFormula.DragDrop
        Dim index As Integer
        Dim pointnew As New Point

        hideIconToolsMenu()
        ' Example: a screen drop at (500,300) with a grab offset of (10,8) gives (490,292), which
        ' is then converted to panel coordinates.
        pointnew = sender.PointToClient(New Point(e.X - offsetX, e.Y - offsetY))
        If mydragicon Is Nothing Then
            myactivecontrol.Location = pointnew
            offsetX = 0
            offsetY = 0
        Else
            PanelFormula.Controls.Remove(mydragicon)
            mydragicon = Nothing
            ' Takes the newest control in the panel, on the assumption that it is the icon the
            ' drag created.
            index = PanelFormula.Controls.Count - 1
            myactivecontrol = PanelFormula.Controls.Item(index)
            myactivecontrol.Location = pointnew
            offsetX = 0
            offsetY = 0
        End If
    End Sub

    Private Sub PanelFormula_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelFormula.DragEnter
        hideIconToolsMenu()
        ' The placeholder is parented to the panel so it becomes visible while DragOver moves it.
        If mydragicon IsNot Nothing Then
            mydragicon.Parent = PanelFormula
        End If
    End Sub
    Private Sub PanelFormula_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PanelFormula.DragOver
        Dim pointnew As New Point
        hideIconToolsMenu()
        ' The effect must be set on every DragOver, or the drop is refused and DragDrop never
        ' fires.
        e.Effect = DragDropEffects.Move
        pointnew = sender.PointToClient(New Point(e.X - offsetX, e.Y - offsetY))
        ' The icon follows the pointer live, so the drop only fixes a position that is already
        ' shown.
        If mydragicon Is Nothing Then
            myactivecontrol.Location = pointnew
        Else
            mydragicon.Location = pointnew
        End If
    End Sub

    Private Sub PanelFormula_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFormula.MouseDown
        Dim index As Integer
        Dim pointnew As New Point

        ' Any click on the empty panel clears the selection first.
        resetall(sender)
        hideIconToolsMenu()

        ' An icon is placed only when a toolkit cursor is active and a toolkit button set
        ' currentcursor.
        If ToolStripToolkit.Cursor <> Cursors.Default Then
            ' don't show cell if only set to default cursor
            If currentcursor <> "" Then

                ' Control.MousePosition is in screen coordinates; the new icon is placed 16 pixels
                ' up and left of the pointer.
                pointnew = sender.PointToClient(New Point(sender.MousePosition.X - 16, sender.MousePosition.Y - 16))
                index = PanelFormula.Controls.Count
                ' The current control count is passed as the new position, and the index
                ' ShowFormulaIcon returns is used to find the created icon.
                index = ShowFormulaIcon(currentcursor & ".ico", index, 3, "", False)
                myactivecontrol = PanelFormula.Controls.Item(index)
                myactivecontrol.Location = pointnew
                offsetX = 0
                offsetY = 0

            End If
        End If
        ' The cursor goes back to the default after every panel click, so each toolkit pick places
        ' at most one icon.
        currentcursor = ""
        ToolStripToolkit.Cursor = Cursors.Default
        PanelFormula.Cursor = ToolStripToolkit.Cursor

    End Sub
    Private Sub PanelFormula_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelFormula.MouseMove
        ' Leaving an icon for the bare panel undoes the hover highlight; iscell is checked before
        ' Excel is touched, and ColorRange is cleared either way.
        If ColorRange <> "" Then
            If iscell(ColorRange) Then
                myExcel.Range(ColorRange).Interior.ColorIndex = ColorIndex
            End If
            ColorRange = ""

        End If
        ' While a connection is pending, the pointer position feeds the line drawn from the source
        ' icon, which is redrawn on each move.
        If newconnection Then
            newconnectionx = e.X
            newconnectiony = e.Y
            redrawDiagramLines(PanelFormula.CreateGraphics())
        End If
    End Sub
    Private Sub PanelFormula_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelFormula.Paint
        ' Every repaint draws all the connection lines again so they survive invalidation.
        redrawDiagramLines(PanelFormula.CreateGraphics())
    End Sub

    ''' <summary>
    ''' Each edit stores the full text as the "Value" attribute of the icon whose Tag matches the
    ''' text box's Tag.
    ''' </summary>
    Private Sub mytextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' create dynamic attribute on hoveractivecontrol
        UpdateAttributeValue(sender.Tag.ToString, "Value", sender.text.ToString)

    End Sub

    ''' <summary>
    ''' Lays out the formula list above the icon panel. The list is 18 pixels per formula, with at
    ''' least one row. Example: 3 formulas and a list 18 high give increase 36, so the list becomes
    ''' 54 high. Any error jumps to eventerror and skips the rest of the layout.
    ''' </summary>
    Public Sub resizeFormulaWindow()
        Dim count As Integer
        Dim windowsize As Size

        On Error GoTo eventerror
        count = myDEXUserControl.ListViewFormulas.Items.Count
        If count = 0 Then
            count = 1
        End If
        If ListViewFormulas.Height <> count * 18 Then
            Dim increase As Integer = (count * 18) - ListViewFormulas.Height
            ListViewFormulas.Height = ListViewFormulas.Height + increase
            PanelFormula.Height = PanelFormula.Height - increase

        End If
        ListViewFormulas.Width = Me.Width

        ' Tiles are at least 640 wide and stretch to the control's width when it is wider.
        windowsize = New Size(640, 18)
        If Me.Width > 640 Then
            windowsize = New Size(Me.Width, 18)
        End If
        ListViewFormulas.TileSize = windowsize
        myDEXUserControl.ListViewFormulas.Visible = True

        ' Panel height is then recomputed from the control height, the bottom of the list and the
        ' toolkit height, so the panel fills the space left over.
        PanelFormula.Height = myDEXUserControl.Height - ListViewFormulas.Top - ListViewFormulas.Height - ToolStripToolkit.Height
        PanelFormula.Width = myDEXUserControl.Width
        PanelFormula.Left = 0
        PanelFormula.Top = ListViewFormulas.Top + ListViewFormulas.Height

eventerror:
        ' do nothing here, it just means resize called 
        '  before window loaded
    End Sub

    Private Sub ToolStripButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButtonCancel.Click
        reset()
    End Sub
    Private Sub ToolStripButtonModify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Enables the formula actions before hovercode loads the active cell's formula.
        ToolStripButtonOk.Enabled = True
        ToolStripButtonCancel.Enabled = True
        ToolStripButtonValidate.Enabled = True
        hovercode()
    End Sub

    ''' <summary>
    ''' Validates quietly with False. Above FormulaLevel 0 the editor stays on the cell after
    ''' success. Otherwise Enter and Tab move to the next cell, or the previous one with Shift, and
    ''' the arrows move one cell. Any other key, including the 0 the OK button passes, keeps the
    ''' cell but still selects it again and reloads the formula.
    ''' </summary>
    Private Sub OkClicked(ByVal mykey As Integer, ByVal shift As Boolean)
        Dim isresize As Boolean = False
        ' ok
        If FormulaTracking.FormulaLevel > 0 Then
            ' not showing full formula, so will not be leaving with tab 
            'so do not want to drop down back down to original templevel after OK
            isresize = True

        End If
        If formulavalidate(False) Then
            ' no movement
            If isresize Then
                Exit Sub
            End If
            ' if moved, staying within Diagram is objective
            Select Case mykey
                Case Keys.Enter, Keys.Tab
                    If shift = False Then
                        myactivecell = myactivecell.Cells.Next
                    Else
                        myactivecell = myactivecell.Cells.Previous
                    End If
                Case Keys.Down
                    ' Offset(1, 0) is one row down; the other arrows use the matching row or
                    ' column step.
                    myactivecell = myWorkSheet.Range(myactivecell.Address).Offset(1, 0)
                Case Keys.Right
                    myactivecell = myWorkSheet.Range(myactivecell.Address).Offset(0, 1)
                Case Keys.Up
                    myactivecell = myWorkSheet.Range(myactivecell.Address).Offset(-1, 0)
                Case Keys.Left
                    myactivecell = myWorkSheet.Range(myactivecell.Address).Offset(0, -1)
            End Select
            myactivecell.Select()
            hovercode()
        Else
            MsgBox("Failed Validation", , "Formula Validation")
        End If
    End Sub

    Private Sub ToolStripButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOk.Click
        OkClicked(0, False)
    End Sub

    Private Sub ToolStripButtonValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonValidate.Click
        ' Calls validation with True, unlike OkClicked, and reports both outcomes in a message
        ' box.
        If formulavalidate(True) Then
            MsgBox("Successful Validation", , "Formula Validation")
        Else
            MsgBox("Failed Validation", , "Formula Validation")
        End If


    End Sub
    Private Sub ToolStripMenuItemClearConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing "Next" removes the selected icon's outgoing connection, and the next redraw
        ' shows it gone.
        UpdateAttributeValue(myactivecontrol.Tag.ToString, "Next", "")
    End Sub

    Private Sub ToolStripMenuItemExcelHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Searches Excel's own help for the current HelpKey.
        myExcel.Assistance.SearchHelp(HelpKey, "")
    End Sub
    ''' <summary>
    ''' The pass... properties read and write the shared fields so outside code can set the Excel
    ''' objects and editor state that these handlers use.
    ''' </summary>
    Public Property passactivecell() As Microsoft.Office.Interop.Excel.Range
        Get
            Return myactivecell
        End Get
        Set(ByVal value As Microsoft.Office.Interop.Excel.Range)
            myactivecell = value
        End Set
    End Property
    Public Property passactivecontrol() As System.Windows.Forms.Control
        Get
            Return myactivecontrol
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            myactivecontrol = value
        End Set

    End Property
    Public Sub passhovercode()
        hovercode()
    End Sub
    Public Property passcurrentx() As Integer
        Get
            Return currentx
        End Get
        Set(ByVal value As Integer)
            currentx = value
        End Set
    End Property
    Public Property passcurrenty() As Integer
        Get
            Return currenty
        End Get
        Set(ByVal value As Integer)
            currenty = value
        End Set
    End Property
    Public Property passCellIcon() As DiagramEX.CellControl
        Get
            Return myCellIcon
        End Get
        Set(ByVal value As DiagramEX.CellControl)
            myCellIcon = value
        End Set
    End Property
    Public Property passWorkSheet() As Microsoft.Office.Interop.Excel.Worksheet
        Get
            Return myWorkSheet
        End Get
        Set(ByVal value As Microsoft.Office.Interop.Excel.Worksheet)
            myWorkSheet = value
        End Set
    End Property

    Public Property PassCellRangeMode() As String
        Get
            Return CellRangeMode
        End Get
        Set(ByVal value As String)
            CellRangeMode = value
        End Set
    End Property
    Public Property passExcel() As Microsoft.Office.Interop.Excel.Application
        Get
            Return myExcel
        End Get
        Set(ByVal value As Microsoft.Office.Interop.Excel.Application)
            myExcel = value
        End Set

    End Property

    ''' <summary>
    ''' Shows the purchase dialog modally and disposes it, then clears the flag so the next paint
    ''' checks the licence again.
    ''' </summary>
    Public Shared Sub PurchaseDiagramEX()
        Dim frm As New PurchaseForm
        frm.ShowDialog()
        frm.Dispose()
        myDEXUserControl.RegistrationValidated = False

    End Sub
    ''' <summary>
    ''' Hands a file or address to the system's opener. Mono on Linux does not fall back to
    ''' xdg-open when it shell-executes a document or URL, so that is called directly there.
    ''' </summary>
    Public Shared Sub OpenWithSystem(ByVal target As String)
        ' Only a Win32Exception on Unix is retried; any other failure goes to the caller. The
        ' target is wrapped in quotes so paths with spaces stay one argument.
        Try
            System.Diagnostics.Process.Start(target)
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            System.Diagnostics.Process.Start("xdg-open", """" & target & """")
        End Try
    End Sub
    Public Shared Sub VisitWebSite()
        OpenWithSystem(WebSite)
    End Sub
    Public Shared Sub Support()
        OpenWithSystem(WebSite & "/Support.aspx")
    End Sub
    Public Shared Sub DiagramEXHelp()
        ' HelpLocation defaults to the application folder, which ends with a separator, so
        ' appending the file name gives a path.
        OpenWithSystem(HelpLocation & "DiagramEX.chm")
    End Sub
    ''' <summary>
    ''' Matches the name without regard to case. Icons and bitmaps go through different converters,
    ''' and any unknown name falls back to the main icon.
    ''' </summary>
    Public Shared Function GetImage(ByVal imageName As String) As stdole.IPictureDisp
        ' We don't have a path to the image so we'll look in the resource file.
        Select Case imageName.ToLower()
            Case "diagramex"
                Return PictureConverter.IconToPictureDisp(My.Resources.Resources.DiagramEX)
            Case "diagramex_16color"
                Return PictureConverter.IconToPictureDisp(My.Resources.Resources.DiagramEX_16color)
            Case "zenvavan"
                Return PictureConverter.ImageToPictureDisp(My.Resources.Resources.ZenvaVan)
            Case "purchase"
                Return PictureConverter.ImageToPictureDisp(My.Resources.Resources.Purchase)
            Case "purchase_16color"
                Return PictureConverter.IconToPictureDisp(My.Resources.Resources.Purchase_16Color)
            Case "help_16color"
                Return PictureConverter.IconToPictureDisp(My.Resources.Resources.Help_16color)
            Case "cell"
                Return PictureConverter.ImageToPictureDisp(My.Resources.Resources.Cell)
            Case "diagramex_256color"
                Return PictureConverter.IconToPictureDisp(My.Resources.Resources.DiagramEX_256Color)
            Case "help"
                Return PictureConverter.ImageToPictureDisp(My.Resources.Resources.Help)
            Case Else
                Return PictureConverter.IconToPictureDisp(My.Resources.Resources.DiagramEX)
        End Select
    End Function

    ''' <summary>
    ''' Returns "" when licensed, "Not Registered" when the evaluation has expired and the user
    ''' declines to buy, and otherwise the evaluation day as text.
    ''' </summary>
    Public Function ValidateRegistration() As String
        Dim elapsed As TimeSpan
ReloadConfiguration:
        SetupConfiguration()
CheckRegistration:
        If Email = "" Or Authorization = "" Then
            ' not authorized
            elapsed = Today - DateValue(InstallDate)
            If elapsed.Days > 30 Or elapsed.Days < 0 Then
                If MsgBox("Your Evaluation Period of DiagramEX has expired.  To continue using DiagramEX you must purchase a license on-line.  Do you wish to do that now.", MsgBoxStyle.YesNo, "ZenvaVan Software") = MsgBoxResult.Yes Then
                    Dim frm As New PurchaseForm
                    frm.ShowDialog()

                    ' If the codes still do not match after the dialog, the settings are reloaded
                    ' and the check starts again, so the prompt repeats until the codes match or
                    ' the user declines.
                    If CheckCodes(Email, Authorization) Then
                        Return ""
                    Else
                        Authorization = ""
                        GoTo ReloadConfiguration
                    End If
                Else
                    ' do nothing here
                    Return "Not Registered"
                End If
            End If

            ' Example: installed 10 days ago gives elapsed 10 and returns "11", shown as day 11 of
            ' 30.
            Dim daycount As Integer = elapsed.Days + 1
            Return daycount.ToString
        End If
        ' A stored code that does not match is cleared and the check restarts; the now-empty
        ' Authorization sends it down the evaluation path.
        If CheckCodes(Email, Authorization) = False Then
            ' registration does not match email
            ' reset
            Authorization = ""
            GoTo CheckRegistration
        End If

        ToolStripMenuItemPurchaseDiagramEX.Visible = False
        Return ""
    End Function
    ''' <summary>
    ''' Returns False for an empty email or code before generating anything. Otherwise it builds the
    ''' expected code for the email and compares both with the hyphens removed, so "AB-CD" matches
    ''' "ABCD".
    ''' </summary>
    Public Shared Function CheckCodes(ByVal Email As String, ByVal Authorization As String) As Boolean
        Dim mycodes As New Registration.TalbeRenSoftware
        Dim validationmatched As Boolean

        If Email = "" Or Authorization = "" Then
            Return False
        End If
        validationmatched = (mycodes.generate_authorization(Email, "DiagramEX")).Replace("-", "") = Authorization.Replace("-", "")
        If validationmatched Then
            Return True
        End If
        Return False
    End Function

    Private Sub ToolStripMenuItemDiagramEXHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDiagramEXHelp.Click
        DiagramEXHelp()
    End Sub

    Private Sub ToolStripMenuItemZenvaVanSoftware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemZenvaVanSoftware.Click

        VisitWebSite()
    End Sub

    Private Sub ToolStripMenuItemPurchaseDiagramEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemPurchaseDiagramEX.Click
        PurchaseDiagramEX()
        ' Reloads the saved email and code and forces a new check on the next paint.
        SetupConfiguration()
        RegistrationValidated = False


    End Sub

    Private Sub ToolStripMenuItemSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSupport.Click

        Support()
    End Sub

    Private Sub ToolStripMenuItemAboutDiagramEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAboutDiagramEX.Click
        Dim myabout As New AboutBox
        myabout.ShowDialog(Me)
        myabout.Dispose()
        ' Reloads the settings and clears the flag, the same as after a purchase.
        SetupConfiguration()
        RegistrationValidated = False


    End Sub

    Private Sub DEXUserControl_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseCaptureChanged

    End Sub

    Private Sub DEXUserControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim registrationstatus As String
        If Not RegistrationValidated Then
            ' The flag is set before ValidateRegistration shows any message box, so paints raised
            ' during those dialogs do not start the check again.
            RegistrationValidated = True
            registrationstatus = ValidateRegistration()
            Select Case registrationstatus
                Case "Not Registered"
                    ToolStripMenuItemPurchaseDiagramEX.Visible = True
                    ' The parent is hidden and the flag cleared, so the next paint asks again.
                    myParentObject.Visible = False
                    RegistrationValidated = False
                Case ""
                    ToolStripLabelTrialStatus.Text = ""
                    ToolStripMenuItemPurchaseDiagramEX.Visible = False
                Case Else
                    ' Example: a result of "11" shows "[Day 11 of 30 Day Evaluation Period]".
                    ToolStripLabelTrialStatus.Text = "[Day " & registrationstatus & " of 30 Day Evaluation Period]"
                    ToolStripMenuItemPurchaseDiagramEX.Visible = True
            End Select
        End If

    End Sub

    Private Sub DEXUserControl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        resizeFormulaWindow()
        ' The parent's height is saved only when the parent is set and this control is visible.
        If myParentObject IsNot Nothing And Me.Visible = True Then
            updateRegistryKey("Height", myParentObject.Height)
        End If
    End Sub
    ''' <summary>
    ''' Shrink's Tag holds the current zoom level, 25, 50, 75 or 100. Each click moves one step and
    ''' scales the visible icons' size and position by a factor relative to their current size.
    ''' Example: 100 to 75 uses 75%, 75 to 50 uses 67%, and 50 to 25 uses 50%; expanding uses 200,
    ''' 150 and 133. At either end, or with an unknown Tag, change stays 100 and nothing moves.
    ''' </summary>
    Private Sub FormulaSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonShrink.Click, ToolStripButtonExpand.Click
        Dim change As Integer = 100
        Dim mycontrol As System.Windows.Forms.Control
        Dim mycell As CellControl
        Dim myconstant As ConstantControl
        Dim myfunction As FunctionControl
        Dim myiconholder As IconHolder
        If sender Is ToolStripButtonExpand Then
            Select Case ToolStripButtonShrink.Tag
                Case "25"
                    ToolStripButtonShrink.Tag = "50"
                    change = 200
                Case "50"
                    ToolStripButtonShrink.Tag = "75"
                    change = 150
                Case "75"
                    ToolStripButtonShrink.Tag = "100"
                    change = 133
                Case Else
                    ToolStripButtonShrink.Tag = "100"
            End Select
        End If
        If sender Is ToolStripButtonShrink Then
            Select Case ToolStripButtonShrink.Tag
                Case "100"
                    ToolStripButtonShrink.Tag = "75"
                    change = 75
                Case "75"
                    ToolStripButtonShrink.Tag = "50"
                    change = 67
                Case "50"
                    ToolStripButtonShrink.Tag = "25"
                    change = 50
                Case Else
                    ToolStripButtonShrink.Tag = "25"
            End Select
        End If
        For Each mycontrol In PanelFormula.Controls
            If mycontrol.Visible = True Then
                ' The results are converted to whole pixels; example: a 32-pixel icon shrunk to
                ' 75% becomes 24.
                mycontrol.Height = mycontrol.Height * (change / 100)
                mycontrol.Width = mycontrol.Width * (change / 100)

                mycontrol.Left = mycontrol.Left * (change / 100)
                mycontrol.Top = mycontrol.Top * (change / 100)
                ' GetType Is matches the exact type only, and each icon class receives the step
                ' factor in its sizing field.
                If mycontrol.GetType Is GetType(IconHolder) Then
                    myiconholder = mycontrol
                    myiconholder.sizing = change
                End If

                If mycontrol.GetType Is GetType(CellControl) Then
                    mycell = mycontrol
                    mycell.sizing = change
                End If
                If mycontrol.GetType Is GetType(FunctionControl) Then
                    myfunction = mycontrol
                    myfunction.sizing = change
                End If
                If mycontrol.GetType Is GetType(ConstantControl) Then
                    myconstant = mycontrol
                    myconstant.sizing = change
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Sends a VersionChecker element with the email, the code, the running version and empty
    ''' Message and URL attributes to the update web service. A reply with a URL offers a download;
    ''' a reply without one only shows its Message. Any error shows the same notice.
    ''' </summary>
    Private Sub ToolStripMenuItemUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemUpdate.Click
        Dim updateObject As System.Xml.XmlElement
        Dim updatechecker As New DiagramEX.localhost.UpdateChecker
        Dim au As System.Xml.XmlAttribute
        Dim updatedocument As New System.Xml.XmlDocument
        On Error GoTo eventerror
        updatechecker.Url = WebSite & "/UpdateChecker.asmx"
        Dim srchNode As System.Xml.XmlNode = updatedocument.CreateElement("VersionChecker")
        au = updatedocument.CreateAttribute("EMail")
        au.Value = Email
        srchNode.Attributes.Append(au)
        au = updatedocument.CreateAttribute("Validation")
        au.Value = Authorization
        srchNode.Attributes.Append(au)

        au = updatedocument.CreateAttribute("CurrentVersion")
        au.Value = My.Application.Info.Version.ToString
        srchNode.Attributes.Append(au)
        au = updatedocument.CreateAttribute("Message")
        au.Value = ""
        srchNode.Attributes.Append(au)
        au = updatedocument.CreateAttribute("URL")
        au.Value = ""
        srchNode.Attributes.Append(au)
        updatedocument.AppendChild(srchNode)

        updateObject = updatechecker.Version(updatedocument)

        If updateObject.Attributes("URL").Value <> "" Then
            If MsgBox(updateObject.Attributes("Message").Value & ".  Do you want to download it now", MsgBoxStyle.YesNo, "Upgrade Available") = MsgBoxResult.Yes Then
                Dim incomingstring As String = updateObject.Attributes("URL").Value
                Dim downloaduri As System.Uri = Nothing
                ' Only an absolute http or https address is passed to the system opener; anything
                ' else is handled as an error.
                If Not System.Uri.TryCreate(incomingstring, System.UriKind.Absolute, downloaduri) OrElse (downloaduri.Scheme <> System.Uri.UriSchemeHttp AndAlso downloaduri.Scheme <> System.Uri.UriSchemeHttps) Then
                    GoTo eventerror
                End If
                OpenWithSystem(downloaduri.AbsoluteUri)
                Exit Sub
            End If
        Else
            MsgBox(updateObject.Attributes("Message").Value, MsgBoxStyle.Information, "DiagramEX Update")
        End If
        Exit Sub
eventerror:
        MsgBox("Unable to check for updates at this time.  Please make sure you have a working internet connection and try again later.", MsgBoxStyle.Information, "DiagramEX Update")

    End Sub

    Private Sub Toolkit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonAdd.Click, ToolStripButtonSubtract.Click, ToolStripButtonMultiply.Click, ToolStripButtonDivide.Click, ToolStripButtonCell.Click, ToolStripButtonConstant.Click, ToolStripButtonFunction.Click, ToolStripButtonLeftParenthesis.Click, ToolStripButtonRightParenthesis.Click, ToolStripButtonAmpersand.Click, ToolStripButtonPowerOf.Click
        ' The button text names both the cursor file and the icon type. Example: "Cell" loads
        ' cursorpath & "Cell.cur", and the next panel click places "Cell.ico".
        Dim seticon As String = cursorpath & sender.text & ".cur"
        currentcursor = sender.text
        ToolStripToolkit.Cursor = New Cursor(seticon)
        PanelFormula.Cursor = ToolStripToolkit.Cursor
    End Sub
    Private Sub ToolStripButtonDefaultPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDefaultPoint.Click
        ' Clears the pending icon type, so a panel click only changes the selection.
        currentcursor = ""
        ToolStripToolkit.Cursor = Cursors.Default
        PanelFormula.Cursor = ToolStripToolkit.Cursor
    End Sub

End Class
