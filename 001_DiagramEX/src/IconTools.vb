' Displays one diagram icon as a tool-strip split button whose drop-down menu offers connecting,
' deleting, cell-range selection and help. The menu handlers work through module-level state
' shared with other code, copying ParentControl into myactivecontrol or myCellIcon and setting
' newconnection. ParentControl must be set before any menu action runs. Deleting removes the
' icon's node from the myxmlformula XML and then disposes the parent control. The sizing property
' scales the tool strip and label font by a percentage.
Imports System.Resources

Public Class IconTools
    Inherits System.Windows.Forms.UserControl
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
    Private myParentControl As Windows.Forms.Control
    Public Overloads Property Text() As String
        Get
            Return ToolStripSplitButtonIconLabel.Text
        End Get
        Set(ByVal value As String)
            ToolStripSplitButtonIconLabel.Text = value
            'you can't connect from end icon , can't delete start or start and end icons
            If value = "Start" Or value = "End" Then ToolStripMenuItemDelete.Visible = False
            If value = "End" Then ToolStripMenuItemConnections.Visible = False
        End Set
    End Property
    Public Property ParentControl() As Windows.Forms.Control
        Get
            Return myParentControl
        End Get
        Set(ByVal value As Windows.Forms.Control)
            myParentControl = value
        End Set
    End Property

    Private Sub ToolStripMenuItemConnections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemConnections.Click
        ' The parent becomes both the active control and the connection source, and newconnection
        ' lets later label MouseDown events be forwarded.
        myactivecontrol = ParentControl
        mynewconnectcontrol = myactivecontrol
        newconnection = True
    End Sub

    Private Sub ToolStripMenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelete.Click
        'remove controls icon attrib from myxmlformula xml
        myactivecontrol = ParentControl
        ' The node is found by comparing its Sequence attribute with the parent's Tag string, so
        ' every child node needs Sequence, Type and Next attributes.
        For Each item As Xml.XmlNode In myxmlformula.FirstChild.ChildNodes
            If item.Attributes("Sequence").Value = myactivecontrol.Tag.ToString Then
                Dim itype As String = item.Attributes("Type").Value.ToLower
                ' Type is lowercased first, so "Start.ICO" also matches; Exit Sub here also skips
                ' disposing the control.
                If itype = "start.ico" Or itype = "end.ico" Then
                    MsgBox("Start and End Icons can not be deleted", , "Delete Error")
                    Exit Sub
                Else
                    ' Links into the deleted item are cleared, so validation reports the gap.
                    For Each other As Xml.XmlNode In myxmlformula.FirstChild.ChildNodes
                        If other.Attributes("Next").Value = item.Attributes("Sequence").Value Then other.Attributes("Next").Value = ""
                    Next
                    ' Exit For stops the enumeration right after the node is removed from the
                    ' collection being walked. If no node matches, the loop ends and the control
                    ' is still disposed.
                    myxmlformula.FirstChild.RemoveChild(item)
                    Exit For
                End If

            End If
        Next

        'remove control from parent/form control 
        myactivecontrol.Dispose()

    End Sub
    ''' <summary>
    ''' It has no Handles clause, so it runs only when attached with AddHandler or called directly.
    ''' </summary>
    Public Sub ToolStripMenuItemCellRef_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'set the myCellIcon object to indicate we are seleting a range for the formula
        myCellIcon = ParentControl
        CellRangeMode = myExcel.ActiveSheet.Name   'to know which sheet we have to switch to after 
        HideBubbleHelp = False  'toggle Bubblehelp UI cues

        'check if this icon created line(s)
        redrawDiagramLines(myDEXUserControl.PanelFormula.CreateGraphics)

    End Sub


    Private Sub ToolStripIcons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripIcons.Click
        'if data cell has no formula assigned like after data validation
        ToolStripSplitButtonIconLabel.DropDown.Visible = True 'make sure drop down enabled on click
    End Sub

  
    Private Sub ToolStripMenuItemDiagramEXHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDiagramEXHelp.Click
        ' HelpLocation is concatenated as is, so it must already end with a path separator.
        Dim path As String = HelpLocation + "DiagramEX.chm"

        DEXUserControl.OpenWithSystem(path)
    End Sub

    Private Sub ToolStripMenuItemExcelHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExcelHelp.Click
        myExcel.Assistance.SearchHelp("Formula", "")
    End Sub

    Private Sub ToolStripSplitButtonIconLabel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStripSplitButtonIconLabel.MouseDown
        ' Outside connection mode the label's mouse-down is not passed on to subscribers.
        If newconnection = True Then
            RaiseEvent MouseDown(Me, e)
        End If
    End Sub

    Private Sub ToolStripSplitButtonIconLabel_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButtonIconLabel.MouseHover
        ' Hover is always forwarded, with this control as sender instead of the tool-strip item.
        RaiseEvent MouseHover(Me, e)
    End Sub
    ''' <summary>
    ''' The getter returns the Integer default 0. The setter takes a percentage, and 0 leaves the
    ''' size unchanged.
    ''' </summary>
    Public Property sizing() As Integer
        Get

        End Get
        Set(ByVal value As Integer)
            If value = 0 Then
                'do nothing
            Else
                resizecontrol(ToolStripIcons, value)
            End If

        End Set
    End Property

    Private Sub resizecontrol(ByVal mycontrol As Windows.Forms.Control, ByVal value As Integer)
        ' Scaling is relative to the current size: at 150, a height of 40 becomes 60 and Left 10
        ' becomes 15, and setting 200 twice gives four times the original.
        mycontrol.Height = mycontrol.Height * (value / 100)
        mycontrol.Width = mycontrol.Width * (value / 100)
        mycontrol.Left = mycontrol.Left * (value / 100)
        mycontrol.Top = mycontrol.Top * (value / 100)
        ' The new font keeps only the old name and the scaled size, so size 8 at 150 becomes 12.
        Dim myfont As System.Drawing.Font = New System.Drawing.Font(ToolStripSplitButtonIconLabel.Font.Name, ToolStripSplitButtonIconLabel.Font.Size * (value / 100))
        ToolStripSplitButtonIconLabel.Font = myfont
    End Sub
End Class
