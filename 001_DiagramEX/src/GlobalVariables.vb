' Holds the state that the add-in's Excel hooks and its formula diagram panel share, and converts
' between a cell formula and a diagram of linked items. UpdateDiagramFormula splits formula text
' into tokens and calls ShowFormulaIcon once per token. Each call adds a control to PanelFormula
' and an Item element to myxmlformula, whose Next attribute links it to the item added after it.
' redrawDiagramLines draws an arrow for each link by matching control Tags to Sequence values.
' formulavalidate walks the same links from Start to End to rebuild the formula text and write it
' to the active cell, while hovercode and reset start the cycle from the cell, so myactivecell,
' myWorkSheet and myDEXUserControl are dereferenced throughout and need to be set first.
Option Strict Off
Option Explicit On 
Imports System.Collections.Generic
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Drawing.StringFormat
Imports System.Drawing
Imports System.Reflection
Imports System.Array
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.VBMath
Imports System.Math
Imports System.Xml
Imports System.String

Module GlobalVariables
    Public myPickerClass As New cPickerClass
    Public HelpLocation As String = ""
    Public WebSite As String = ""
    Public Email As String = ""
    Public Authorization As String = ""
    Public InstallDate As String = ""
    Public cursorpath As String = ""
    Public lastformula As String = ""
    ''' <summary>
    ''' Holds one Root element whose Item children each carry Sequence, Type, Value and Next
    ''' attributes. Next is the Sequence of the following item and is empty on the End item, so the
    ''' walk from Start along Next gives the formula's order. UpdateDiagramFormula replaces the
    ''' whole document on each rebuild.
    ''' </summary>
    Public myxmlformula As New XmlDocument
    ''' <summary>
    ''' The sheet that getcol, getrow, highlightcell and ConvertR1C1ToCell resolve addresses
    ''' against. iscell moves it to another sheet while checking and puts it back before returning.
    ''' </summary>
    Public myWorkSheet As Excel.Worksheet = New Excel.Worksheet
    ''' <summary>
    ''' The cell whose formula is read and written; when it spans several cells, hovercode and
    ''' formulavalidate narrow it to a single cell first.
    ''' </summary>
    Public myactivecell As Excel.Range
    ''' <summary>
    ''' Non-empty while a cell item's reference box is recoloured; resetall restores the box colours
    ''' and clears it.
    ''' </summary>
    Public CellRangeMode As String = ""
    ''' <summary>
    ''' While True, redrawDiagramLines draws a blue arrow from mynewconnectcontrol to the point
    ''' newconnectionx, newconnectiony, and skips the bubble help.
    ''' </summary>
    Public newconnection As Boolean = False
    Public mynewconnectcontrol As Control
    Public newconnectionx As Single
    Public newconnectiony As Single
    Public offsetX As Single
    Public offsetY As Single
    Public HelpKey As String = ""
    ''' <summary>
    ''' When False and no connection is being drawn, redrawDiagramLines draws the help bubble beside
    ''' hoverobject; resetall sets it back to True and redraws.
    ''' </summary>
    Public HideBubbleHelp As Boolean = True
    Public PassedFunction As String = ""
    Public myExcel As Excel.Application
    Public myDiagramEXAddin As Object
    Public ColorRange As String = "" 'address of the range whose fill color is to be restored
    Public ColorIndex As Integer 'preserves previous color index
    Public myCellIcon As CellControl
    Public myDEXUserControl As DEXUserControl
    Public currentx As Integer = 1
    Public currenty As Integer = 1
    ''' <summary>
    ''' Control the help bubble points at; UpdateDiagramFormula clears it because it disposes every
    ''' item control.
    ''' </summary>
    Public hoverobject As Object
    Public myactivecontrol As Control
    Public mydragicon As PictureBox
    Private highlightarray() As String

    ''' <summary>
    ''' Converts 1-based row and column numbers to an address by offsetting from A1: row 3, column 2
    ''' gives Offset(2, 1), cell B3, returned as the absolute address $B$3.
    ''' </summary>
    Public Function ConvertR1C1ToCell(ByVal row As Integer, ByVal col As Integer) As String
        Dim r As Excel.Range
        r = myWorkSheet.Range("A1").Offset(row - 1, col - 1)
        Return r.Address
    End Function

    ''' <summary>
    ''' Returns the named attribute of the first Item whose Sequence matches, or an empty string
    ''' when none does.
    ''' </summary>
    Public Function GetAttributeValue(ByVal Sequence As String, ByVal Type As String) As String
        For Each xn As XmlNode In myxmlformula.FirstChild.ChildNodes
            If xn.Attributes("Sequence").Value = Sequence Then
                Return xn.Attributes(Type).Value
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Column number of an address on myWorkSheet, e.g. 3 for C5. Any address that Range rejects
    ''' jumps to out and gives 1, so from the result alone a bad address looks like column A.
    ''' </summary>
    Public Function getcol(ByVal mycell As String) As Integer
        On Error GoTo out
        Dim myrng As Excel.Range
        myrng = myWorkSheet.Range(mycell)
        Return myrng.Column
out:
        Return 1
    End Function

    ''' <summary>
    ''' Row counterpart of getcol: 5 for C5, and 1 for any address that Range rejects.
    ''' </summary>
    Public Function getrow(ByVal mycell As String) As Integer
        On Error GoTo out
        Dim myrng As Excel.Range
        myrng = myWorkSheet.Range(mycell)
        Return myrng.Row
out:
        Return 1
    End Function

    ''' <summary>
    ''' Appends the address to highlightarray only after myWorkSheet.Range accepts it; any error
    ''' skips straight to out and leaves the array as it was.
    ''' </summary>
    Private Sub highlightcell(ByVal myhighlightcell As String)
        Dim myrng As Excel.Range
        On Error GoTo out
        myrng = myWorkSheet.Range(myhighlightcell)
        ReDim Preserve highlightarray(0 To UBound(highlightarray) + 1)
        highlightarray(UBound(highlightarray)) = myhighlightcell
out:
    End Sub

    ''' <summary>
    ''' Adds both ends and, when their first characters match, every row between them under that
    ''' letter. For example, A3 to A6 adds A3, A3, A4, A5, A6, A6, so the ends appear twice, while
    ''' ends with different first letters add only the two ends.
    ''' </summary>
    Private Sub highlightextended(ByVal extendstart As String, ByVal extendend As String)
        Dim mystartrow, myendrow, mycurrentrow As Integer
        Dim myrange As String
        highlightcell(extendstart)
        If Mid(extendstart, 1, 1) = Mid(extendend, 1, 1) Then
            mystartrow = Val(Mid(extendstart, 2, Len(extendstart) - 1))
            myendrow = Val(Mid(extendend, 2, Len(extendend) - 1))
            For mycurrentrow = mystartrow To myendrow
                highlightcell(Mid(extendstart, 1, 1) & mycurrentrow.ToString)
            Next
        End If
        highlightcell(extendend)
    End Sub

    ''' <summary>
    ''' Rebuilds formula text by walking the diagram from the item after Start to End and writes it
    ''' to the cell, returning True when the cell accepted it. A test run or nested level restores
    ''' the old formula. A loose end or a walk that never reaches End shows a message and returns
    ''' False.
    ''' </summary>
    Public Function formulavalidate(ByVal validatemode As Boolean) As Boolean
        ' Any error sets the result to False and resumes at the line after the failing one. The
        ' check after the Formula write relies on this to restore the old formula when Excel
        ' rejects the text.
        On Error GoTo out
        Dim myxnode As XmlNode
        Dim mysequence As String
        Dim mystandardformula, myxmlsequence As String
        Dim myformuladiagram As Boolean
        Dim myvalidcell As Excel.Range
        Dim oldValue As String
        ' A multi-cell selection is narrowed to one cell by stepping to the next cell and back, so
        ' the formula goes into a single cell.
        If myactivecell.Cells.Count > 1 Then
            myvalidcell = myactivecell.Cells.Next
            myvalidcell = myvalidcell.Cells.Previous
        Else
            myvalidcell = myactivecell
        End If
        ' Kept so the cell can be restored after a test write, a rejected write or a nested level.
        oldValue = myvalidcell.Formula
        mystandardformula = ""
        mysequence = ""
        ' The walk begins at Start's Next; with no Start item mysequence stays empty, the walk is
        ' skipped and the text is empty.
        For Each myxnode In myxmlformula.FirstChild.ChildNodes
            If myxnode.Attributes("Type").Value.ToLower = "start.ico" Then
                mysequence = myxnode.Attributes("Next").Value
                Exit For
            End If
        Next
        'Test all connect items are connected.
        For Each myxnode In myxmlformula.FirstChild.ChildNodes
            ' Only End may have an empty Next. Any other loose end stops validation before the
            ' cell is touched, and the function returns its default False.
            If myxnode.Attributes("Next").Value = "" Then
                If myxnode.Attributes("Type").Value.ToLower <> "end.ico" Then
                    MsgBox("All items must be connected.  Connect the [" & myxnode.Attributes("Type").Value.Replace(".ico", "") & " Item] into flow of the formula and try again", , "Can not validate")
                    Exit Function
                End If
            End If
        Next
        ' Walks the chain from the item after Start, following each Next until End's empty Next;
        ' every Sequence value has to be unique. A walk of more steps than there are items is in a
        ' loop, or a Next names no item, and End is never reached.
        Dim mysteps As Integer = 0
        While mysequence <> ""
            mysteps = mysteps + 1
            If mysteps > myxmlformula.FirstChild.ChildNodes.Count Then
                MsgBox("All items must be connected.  Connect the [End Item] into flow of the formula and try again", , "Can not validate")
                Exit Function
            End If
            For Each myxnode In myxmlformula.FirstChild.ChildNodes
                If myxnode.Attributes("Sequence").Value = mysequence Then
                    Select Case myxnode.Attributes("Type").Value.ToLower
                        Case "constant.ico"
                            ' An empty constant becomes Excel's empty text literal, two quote
                            ' marks.
                            If myxnode.Attributes("Value").Value = "" Then
                                mystandardformula = mystandardformula & """"""
                            ElseIf IsNumeric(myxnode.Attributes("Value").Value) Then
                                mystandardformula = mystandardformula & myxnode.Attributes("Value").Value
                            ElseIf IsDate(myxnode.Attributes("Value").Value) Then
                                mystandardformula = mystandardformula & myxnode.Attributes("Value").Value
                            Else
                                ' Text constants are quoted only when the diagram has more than
                                ' three items. Start, one constant and End make three, so a lone
                                ' text constant is written raw and the cell simply holds that
                                ' text. Start, Cell A1, Ampersand, Constant hello and End give
                                ' A1&"hello".
                                If (myxmlformula.FirstChild.ChildNodes.Count > 3) Then
                                    mystandardformula = mystandardformula & """" & myxnode.Attributes("Value").Value & """"
                                Else
                                    mystandardformula = mystandardformula & myxnode.Attributes("Value").Value
                                End If
                            End If
                        Case "if.ico"
                            mystandardformula = mystandardformula & "If"
                        Case "greaterthan.ico"
                            mystandardformula = mystandardformula & ">"
                        Case "lessthan.ico"
                            mystandardformula = mystandardformula & "<"
                        Case "lessthanequalto.ico"
                            mystandardformula = mystandardformula & "<="
                        Case "greaterthanequalto.ico"
                            mystandardformula = mystandardformula & ">="
                        ' Function and cell items already hold their full text, such as SUM(A1,B2)
                        ' or B3, so it is added unchanged.
                        Case "function.ico", "cell.ico"
                            mystandardformula = mystandardformula & myxnode.Attributes("Value").Value
                        Case "equal.ico"
                            mystandardformula = mystandardformula & "="
                        Case "add.ico"
                            mystandardformula = mystandardformula & "+"
                        Case "subtract.ico"
                            mystandardformula = mystandardformula & "-"
                        Case "divide.ico"
                            mystandardformula = mystandardformula & "/"
                        Case "multiply.ico"
                            mystandardformula = mystandardformula & "*"
                        Case "ampersand.ico"
                            mystandardformula = mystandardformula & "&"
                        Case "leftparenth.ico"
                            mystandardformula = mystandardformula & "("
                        Case "rightparenth.ico"
                            mystandardformula = mystandardformula & ")"
                        Case "comma.ico"
                            mystandardformula = mystandardformula & ","
                        Case "powerof.ico"
                            mystandardformula = mystandardformula & "^"
                        ' End adds nothing; its empty Next ends the While loop.
                        Case "end.ico"
                        ' Any type not listed shows its name in a message box and adds nothing,
                        ' but the walk still follows its Next.
                        Case Else
                            MsgBox(myxnode.Attributes("Type").Value.ToLower)
                    End Select
                    mysequence = myxnode.Attributes("Next").Value
                    Exit For
                End If
            Next myxnode
        End While
        ' Text without the leading "=+" sign pair, used as-is at nested levels.
        myxmlsequence = mystandardformula
        myformuladiagram = False
        ' The text counts as a formula when there are more than three items or any function or
        ' cell item; otherwise the lone constant is written as a plain value.
        If (myxmlformula.FirstChild.ChildNodes.Count > 3) Then
            myformuladiagram = True
        Else
            For Each myxnode In myxmlformula.FirstChild.ChildNodes
                Select Case (myxnode.Attributes("Type").Value.ToLower)
                    Case "constant.ico"
                        'no function
                    Case "function.ico", "cell.ico"
                        myformuladiagram = True
                        Exit For
                End Select
            Next myxnode
        End If
        If myformuladiagram = True Then
            ' re-add beginning equal sign to formula
            If Mid(mystandardformula, 1, 2) = "=+" Then
                mystandardformula = mystandardformula
            ElseIf Mid(mystandardformula, 1, 1) = "=" Then
                mystandardformula = "=+" & Mid(mystandardformula, 2, Len(mystandardformula) - 1)
            ElseIf Mid(mystandardformula, 1, 1) = "+" Then
                mystandardformula = "=" & mystandardformula
            Else
                mystandardformula = "=+" & mystandardformula
            End If
        End If
        ' Set before the write, so only an error during the write, through the handler at out,
        ' turns it False.
        formulavalidate = True
        myvalidcell.Formula = mystandardformula
        If formulavalidate = False Then
            myvalidcell.Formula = oldValue
            Exit Function
        End If
        ' At a nested level the cell keeps its formula and the unprefixed text is passed on
        ' instead.
        If FormulaLevel > 0 Then
            myvalidcell.Formula = oldValue
            mystandardformula = myxmlsequence
        End If
        ' Outside a test run, the text goes to FormulaOk and the diagram is rebuilt from the
        ' formula list's line for the current level; a test write is undone.
        If validatemode <> True Then
            FormulaOk(mystandardformula)
            UpdateDiagramFormula(myDEXUserControl.ListViewFormulas.Items(FormulaLevel).Text)
        Else
            myvalidcell.Formula = oldValue
        End If
        Exit Function
out:
        formulavalidate = False
        Resume Next
    End Function

    ''' <summary>
    ''' Reads the active cell's formula and rebuilds the diagram from it. The formula list is reset
    ''' and seeded only when the cell's address differs from the cell label, so staying on the same
    ''' cell keeps the list.
    ''' </summary>
    Public Sub hovercode()
        Dim myrng As Excel.Range
        Dim mystandardformula As String
        Dim myRangeAddress As String

        If myactivecell.Cells.Count > 1 Then
            myrng = myactivecell.Cells.Next
            myrng = myrng.Cells.Previous
        Else
            myrng = myactivecell
        End If

        mystandardformula = myrng.Formula.ToString
        ' An empty cell gives "= ", which UpdateDiagramFormula turns into Start, one Constant
        ' holding a space, and End.
        If mystandardformula = "" Then mystandardformula = "= "
        ' Address comes back absolute, $B$3, so the dollar signs are removed before comparing with
        ' the label text B3.
        myRangeAddress = Strings.Replace(myrng.Address, "$", "")
        If myDEXUserControl.ToolStripLabelCell.Text <> myRangeAddress Then
            myDEXUserControl.ToolStripLabelCell.Text = myRangeAddress
            FormulaReset()
            FormulaAdd(mystandardformula)
        End If
        UpdateDiagramFormula(mystandardformula)
    End Sub

    ''' <summary>
    ''' True when the address resolves to a range. That is on myWorkSheet, or, with a sheet prefix
    ''' such as Sheet2!A1 or 'My Sheet'!A1, on the named sheet, matched ignoring case, with or
    ''' without the quotes.
    ''' </summary>
    Public Function iscell(ByVal myaddress As String) As Boolean
        On Error GoTo notcell
        Dim myrng As Excel.Range
        Dim currentworksheet As Excel.Worksheet
        Dim mysheetname As String
        currentworksheet = myWorkSheet
        If myaddress.IndexOf("!") > 0 Then
            mysheetname = myaddress.Substring(0, myaddress.IndexOf("!"))
            ' myWorkSheet itself is the loop variable, so the shared sheet moves here and both
            ' exits put back the sheet saved above. When no name matches, the loop leaves it on
            ' the last sheet and the test below sends control to notcell.
            For Each myWorkSheet In myExcel.Worksheets
                If myWorkSheet.Name.ToLower = mysheetname.ToLower Or "'" & myWorkSheet.Name.ToLower & "'" = mysheetname.ToLower Then Exit For
            Next
            If myWorkSheet.Name.ToLower <> mysheetname.ToLower And "'" & myWorkSheet.Name.ToLower & "'" <> mysheetname.ToLower Then GoTo notcell
        End If
        ' Range raises an error for text that is not an address, which lands in notcell.
        myrng = myWorkSheet.Range(myaddress)
        iscell = True
        myWorkSheet = currentworksheet
        Exit Function
notcell:
        iscell = False
        myWorkSheet = currentworksheet
    End Function

    ''' <summary>
    ''' The item's Tag holds its Sequence, so typed text goes straight into that item's Value
    ''' attribute; the calls on sender are late-bound.
    ''' </summary>
    Private Sub mytextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateAttributeValue(sender.Tag.ToString, "Value", sender.text.ToString)
    End Sub

    ''' <summary>
    ''' At a nested level, leaves that level and redraws its parent; at level 0, rebuilds everything
    ''' from the active cell.
    ''' </summary>
    Public Sub reset()
        If FormulaLevel > 0 Then
            FormulaCancel()
            ' The parent line is redrawn as it reads and the cell is left alone. Only lines of
            ' nested levels lack the leading "="; level 0 holds the cell's formula with its own.
            UpdateDiagramFormula(IIf(FormulaLevel = 0, "", "=") & myDEXUserControl.ListViewFormulas.Items(FormulaLevel).Text.Trim)
            Exit Sub
        End If
        lastformula = "blank"
        ' Clearing the label makes hovercode see a new address, so it resets the formula list
        ' before rebuilding.
        myDEXUserControl.ToolStripLabelCell.Text = ""
        hovercode()
    End Sub

    ''' <summary>
    ''' Closes the drop-down menu of the first IconTools child in each visible panel control.
    ''' </summary>
    Public Sub hideIconToolsMenu()
        Dim myitem, myitem2 As Control
        Dim ic As IconTools
        For Each myitem In myDEXUserControl.PanelFormula.Controls
            If myitem.Visible = True Then
                For Each myitem2 In myitem.Controls
                    If myitem2.GetType Is GetType(IconTools) Then
                        ic = myitem2
                        ic.ToolStripSplitButtonIconLabel.DropDown.Visible = False
                        Exit For
                    End If
                Next myitem2
            End If
        Next myitem
    End Sub

    ''' <summary>
    ''' Returns the panel to its idle look: reference box colours, bubble help, the Excel cell fill
    ''' and raised borders. A PictureBox passed as sender keeps its Fixed3D border.
    ''' </summary>
    Public Sub resetall(ByVal sender As Object)
        Dim myitem2 As PictureBox
        If CellRangeMode <> "" Then 'there is residula coloring in the formula diagram
            myCellIcon.ToolStripTextBoxReference.ForeColor = Color.Black
            myCellIcon.ToolStripTextBoxReference.BackColor = Color.LightSteelBlue
        End If
        CellRangeMode = ""
        If HideBubbleHelp = False Then
            HideBubbleHelp = True
            redrawDiagramLines(myDEXUserControl.PanelFormula.CreateGraphics)
        End If
        If ColorRange <> "" Then 'clean up the coloring of referenced cells
            ' Restores the fill saved in ColorIndex and clears ColorRange, so the restore runs
            ' once.
            myExcel.Range(ColorRange).Interior.ColorIndex = ColorIndex
            ColorRange = ""
        End If
        For Each mycontrol As Object In myDEXUserControl.PanelFormula.Controls
            If mycontrol.GetType Is GetType(PictureBox) Then
                myitem2 = mycontrol
                If myitem2.BorderStyle = BorderStyle.Fixed3D Then
                    If sender IsNot myitem2 Then myitem2.BorderStyle = BorderStyle.None
                End If
                Continue For
            End If
            ' Controls of the formula strip's type are left alone; the rest are set late-bound, so
            ' each one needs a BorderStyle property.
            If myDEXUserControl.ToolStripFormula.GetType Is mycontrol.GetType Then
            ElseIf mycontrol.BorderStyle = BorderStyle.Fixed3D Then
                mycontrol.BorderStyle = BorderStyle.None
            End If
        Next mycontrol
        hideIconToolsMenu()
    End Sub

    ''' <summary>
    ''' Clears the panel, then draws an arrow for each Item with a Next, then the connection being
    ''' dragged, then the bubble help.
    ''' </summary>
    Public Sub redrawDiagramLines(ByVal gAllLines As Graphics)
        ' Any drawing error ends the redraw silently at out. The callers make gAllLines for this
        ' redraw alone, so out disposes it, and each pen is disposed once drawn with.
        On Error GoTo out

        ' With no active cell yet, the selection moves to B2 and then to A1, so Excel's active
        ' cell changes and ends on A1.
        If myactivecell Is Nothing Then
            myExcel.Range("b2").Activate()
            myExcel.Range("a1").Activate()
        End If
        gAllLines.Clear(myDEXUserControl.PanelFormula.BackColor)

        Dim myfirstnode, mysecondnode As Control
        Dim myxnode As XmlNode
        Dim nextseq As String = ""
        Dim myi As Integer

        ' A document that was never rebuilt has no Root, so the redraw skips straight to out.
        If Not myxmlformula.HasChildNodes Then GoTo out

        For Each myxnode In myxmlformula.FirstChild.ChildNodes
            myfirstnode = Nothing
            mysecondnode = Nothing

            If Not myxnode.Attributes("Next").Value = "" Then
                nextseq = myxnode.Attributes("Next").Value

                ' Controls of the formula strip's type are skipped; the rest are matched by Tag,
                ' which holds the Sequence as text.
                For myi = 0 To myDEXUserControl.PanelFormula.Controls.Count - 1
                    If myDEXUserControl.ToolStripFormula.GetType IsNot myDEXUserControl.PanelFormula.Controls(myi).GetType Then
                        If myDEXUserControl.PanelFormula.Controls(myi).Tag = myxnode.Attributes("Sequence").Value Then
                            myfirstnode = myDEXUserControl.PanelFormula.Controls(myi)
                            Exit For
                        End If
                    End If
                Next

                For myi = 0 To myDEXUserControl.PanelFormula.Controls.Count - 1
                    If myDEXUserControl.ToolStripFormula.GetType IsNot myDEXUserControl.PanelFormula.Controls(myi).GetType Then
                        If myDEXUserControl.PanelFormula.Controls(myi).Tag = nextseq Then
                            mysecondnode = myDEXUserControl.PanelFormula.Controls(myi)
                            Exit For
                        End If
                    End If
                Next

                ' Arrows start at the centre of the first item, and the end point depends on where
                ' the two items sit. For two 40 px items at Top 10, one at Left 10 and one at Left
                ' 80, the start is 30, 30. Equal tops give end y 30, and since 10 + 40 < 80 the
                ' end x is 75, so the arrow stops 5 px left of the second item at mid height.
                If Not myfirstnode Is Nothing And Not mysecondnode Is Nothing Then
                    Dim myRedPen As New Pen(Color.DarkRed, 4)
                    myRedPen.StartCap = System.Drawing.Drawing2D.LineCap.Flat
                    myRedPen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
                    Dim mylinestartx, mylinestarty As Single
                    Dim mylineendx, mylineendy As Single
                    mylinestartx = Int(myfirstnode.Width / 2)
                    mylinestarty = Int(myfirstnode.Height / 2)
                    mylineendx = 0
                    mylineendy = 0
                    ' Vertically, a source more than two of its heights above ends 5 px above the
                    ' target. One further below than two target heights ends the source's height
                    ' plus 5 below the target top. Closer offsets end at half an item's height.
                    If myfirstnode.Top = mysecondnode.Top Then
                        mylineendy = Int(mysecondnode.Height / 2)
                    ElseIf myfirstnode.Top + (myfirstnode.Height * 2) < mysecondnode.Top Then
                        mylineendy = -5
                    ElseIf myfirstnode.Top < mysecondnode.Top Then
                        mylineendy = Int(mysecondnode.Height / 2)
                    ElseIf myfirstnode.Top > mysecondnode.Top + (mysecondnode.Height * 2) Then
                        mylineendy = myfirstnode.Height + 5
                    ElseIf myfirstnode.Top > mysecondnode.Top Then
                        mylineendy = Int(myfirstnode.Height / 2)
                    End If
                    ' Horizontally, a source wholly left of the target ends 5 px before its left
                    ' edge, one wholly right ends at its right edge, and overlapping ones end at
                    ' half an item's width.
                    If myfirstnode.Left = mysecondnode.Left Then
                        mylineendx = Int(mysecondnode.Width / 2)
                    ElseIf myfirstnode.Left + myfirstnode.Width < mysecondnode.Left Then
                        mylineendx = -5
                    ElseIf myfirstnode.Left < mysecondnode.Left Then
                        mylineendx = Int(mysecondnode.Width / 2)
                    ElseIf myfirstnode.Left > mysecondnode.Left + mysecondnode.Width Then
                        mylineendx = mysecondnode.Width
                    ElseIf myfirstnode.Left > mysecondnode.Left Then
                        mylineendx = Int(myfirstnode.Width / 2)
                    End If
                    gAllLines.DrawLine(myRedPen, myfirstnode.Left + mylinestartx, myfirstnode.Top + mylinestarty, mysecondnode.Left + mylineendx, mysecondnode.Top + mylineendy)
                    myRedPen.Dispose()
                End If
            End If
        Next
        ' The pending connection starts 15 px right of the source's centre and ends at the pointer
        ' position in newconnectionx and newconnectiony.
        If newconnection Then
            Dim mylinestartx, mylinestarty As Single
            mylinestartx = Int(mynewconnectcontrol.Width / 2) + 15
            mylinestarty = Int(mynewconnectcontrol.Height / 2)
            Dim myBluePen As New Pen(Color.DarkBlue, 2)
            myBluePen.StartCap = System.Drawing.Drawing2D.LineCap.Flat
            myBluePen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor
            gAllLines.DrawLine(myBluePen, mynewconnectcontrol.Left + mylinestartx, mynewconnectcontrol.Top + mylinestarty, _
                    newconnectionx, newconnectiony)
            myBluePen.Dispose()
        End If
        ' The bubble is a 90 by 60 ellipse placed 75 px right of the hovered control and 20 px
        ' below its top, joined to the control's centre by a line. For a control 40 px wide at
        ' Left 10, Top 10, the ellipse starts at 125, 30 and its centre is 170, 60.
        If HideBubbleHelp = False AndAlso Not newconnection Then
            If hoverobject IsNot Nothing Then
                Dim ctrlheight As Integer = 60
                Dim ctrlWidth As Integer = 90
                Dim xloc As Integer = hoverobject.Left + hoverobject.width + 75
                Dim yloc As Integer = CInt(hoverobject.top) + 20
                Dim myLine As Pen = New Pen(Color.DarkBlue, 6)
                gAllLines.DrawLine(myLine, CInt(hoverobject.Left + (hoverobject.width / 2)), CInt(hoverobject.top + (hoverobject.height / 2)), xloc + CInt(ctrlWidth / 2), yloc + CInt(ctrlheight / 2))
                myLine.Dispose()
                gAllLines.FillEllipse(Brushes.DarkBlue, xloc, yloc, ctrlWidth, ctrlheight)

                Dim drawstring As String = "Select Cell(s) Reference"
                Dim sized2 As Drawing.SizeF
                Dim rectF1 As System.Drawing.RectangleF
                ' The text is measured wrapped to the ellipse width, then centred on the ellipse
                ' centre.
                sized2 = gAllLines.MeasureString(drawstring, myDEXUserControl.LabelHelpFont.Font, ctrlWidth)
                rectF1 = New RectangleF((xloc + CInt(ctrlWidth / 2)) - CInt(sized2.Width / 2), (yloc + CInt(ctrlheight / 2)) - CInt(sized2.Height / 2), sized2.Width, sized2.Height)
                gAllLines.DrawString(drawstring, myDEXUserControl.LabelHelpFont.Font, Brushes.White, rectF1)
            End If
        End If
out:
        gAllLines.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the hover text for an item type and sets HelpKey. Matching ignores case, and HelpKey
    ''' is the name without .ico for the listed types but the full IconName, Comma.ico say, for any
    ''' other.
    ''' </summary>
    Public Function GetIconDescriptionString(ByVal IconName As String) As String
        Dim mydescription As String
        mydescription = IconName.Replace(".ico", "")
        HelpKey = mydescription
        Select Case mydescription.ToLower
            Case "start"
                mydescription = "All formulas begin with a [Start Item]."
            Case "end"
                mydescription = "All formulas finish with an [End Item]."
            Case "cell"
                mydescription = "A [Cell Item] point to a cell or range of cells."
            Case "constant"
                mydescription = "A [Constant Item] an entered value (date, number or string)."
            Case "add", "subtract", "multiply", "divide"
                mydescription = "[+], [-], [/] and [X] Items are used to tie expressions together."
            Case "function"
                mydescription = "Detailed description of this function is in development."
            Case Else
                mydescription = "Detailed description of the [" & IconName & " Item] is in development."
                HelpKey = IconName
        End Select
        mydescription = mydescription & " Right-click for available options."
        Return mydescription
    End Function

    ''' <summary>
    ''' Sets the attribute on the first Item with that Sequence; an unknown Sequence changes
    ''' nothing.
    ''' </summary>
    Public Sub UpdateAttributeValue(ByVal Sequence As String, ByVal Type As String, ByVal AttributeValue As String)
        For Each xn As XmlNode In myxmlformula.FirstChild.ChildNodes
            If xn.Attributes("Sequence").Value = Sequence Then
                xn.Attributes(Type).Value = AttributeValue
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Discards the diagram and rebuilds it from formula text as Start, one item per token and End,
    ''' each linked to the next in the order added. For =+A1+5 this gives Start 1, Cell A1 2, Add 3,
    ''' Constant 5 4 and End 5.
    ''' </summary>
    Public Sub UpdateDiagramFormula(ByVal myFormula As String)
        Dim myCount As Integer
        Dim mySequence As String = ""
        Dim myitem As Control
        Dim myLetter As String
        Dim myMidFormula As String
        Dim myi As Integer
        Dim myiconname As String
        Dim mysubelement As Integer
        Dim searchstart, searchend, myConstantFirstCharacterIndex As Integer
        Dim parenthdepth As Integer

        hoverobject = Nothing

        ' Restores the referenced cell's saved fill and clears ColorRange, as resetall does.
        If Not ColorRange = "" Then
            myExcel.Range(ColorRange).Interior.ColorIndex = ColorIndex
            ColorRange = ""
        End If

        myDEXUserControl.ToolStripButtonShrink.Tag = 100
        ' An empty lastformula becomes "blank"; any other value is replaced by the formula being
        ' shown.
        If lastformula = "" Then
            lastformula = "blank"
        Else
            lastformula = myFormula
        End If
        ' Every item control is removed and rebuilt from the formula; the toolkit strip stays and
        ' the formula strip is only hidden. Open item menus are closed first: Mono leaves an
        ' item's menu on screen when the item is disposed, and its next paint throws; Windows
        ' disposes the menu with its item.
        hideIconToolsMenu()
        ' Loops over a copy, because disposing a control removes it from Controls and would shift
        ' the live collection.
        For Each myitem In New ArrayList(myDEXUserControl.PanelFormula.Controls)
            If myitem.Name <> myDEXUserControl.ToolStripToolkit.Name Then
                If myitem.Name <> myDEXUserControl.ToolStripFormula.Name Then
                    myitem.Dispose()
                Else
                    myitem.Visible = False
                End If
            End If
        Next
        myCount = 0
        mysubelement = 0
        mySequence = ""
        ' A fresh document with an empty Root, so Sequences restart at 1 with Start.
        myxmlformula = New XmlDocument
        Dim xmlnode As XmlNode = myxmlformula.CreateElement("Root")
        myxmlformula.AppendChild(xmlnode)
        myCount = ShowFormulaIcon("Start.ico", myCount, mysubelement, "", True)
        ' No text gives a single empty constant, and text not starting with = or + is shown whole
        ' as one constant.
        If myFormula = "" Then
            myCount = ShowFormulaIcon("Constant.ico", myCount, mysubelement, "", True)
        ElseIf Mid(myFormula, 1, 1) <> "=" And Mid(myFormula, 1, 1) <> "+" Then
            myCount = ShowFormulaIcon("Constant.ico", myCount, mysubelement, myFormula, True)
        Else
            ' Skips a leading =+, ==, = or +, so parsing starts at the first operand.
            myConstantFirstCharacterIndex = 1
            If Mid(myFormula, 1, 2) = "=+" Then
                myConstantFirstCharacterIndex = 3
            ElseIf Mid(myFormula, 1, 2) = "==" Then
                myConstantFirstCharacterIndex = 3
            ElseIf Mid(myFormula, 1, 1) = "=" Then
                myConstantFirstCharacterIndex = 2
            ElseIf Mid(myFormula, 1, 1) = "+" Then
                myConstantFirstCharacterIndex = 2
            Else
                myConstantFirstCharacterIndex = 1
            End If
            For myi = myConstantFirstCharacterIndex To Len(myFormula)
                myMidFormula = Mid(myFormula, myi, 1)
                Select Case myMidFormula
                    ' Each of these characters becomes its own item. Other operators such as ^, a
                    ' comma or < are not split out and stay inside the operand text around them.
                    Case "+", "-", "/", "*", "(", ")", "&"
                        myiconname = ""
                        Select Case myMidFormula
                            Case "+"
                                myiconname = "Add.ico"
                            Case "-"
                                myiconname = "Subtract.ico"
                            Case "/"
                                myiconname = "Divide.ico"
                            Case "*"
                                myiconname = "Multiply.ico"
                            Case "&"
                                myiconname = "Ampersand.ico"
                            Case "("
                                myiconname = "LeftParenth.ico"
                            Case ")"
                                myiconname = "RightParenth.ico"
                        End Select
                        myCount = ShowFormulaIcon(myiconname, myCount, mysubelement, "", True)
                    ' Otherwise an operand is read from myi, adding characters until the next one
                    ' is an operator or closing bracket, or the text ends. myi is then set to its
                    ' last character, so the For continues after it.
                    Case Else
                        searchstart = myi
                        mySequence = ""
                        Do While True
                            mySequence = mySequence & Mid(myFormula, searchstart, 1)
                            ' An opening bracket after a name reads through its matching bracket,
                            ' counting nested pairs, and the whole call becomes one Function item,
                            ' so SUM(A1,MAX(B1,B2)) stays one item. Without a closing bracket it
                            ' takes the rest of the text.
                            If Mid(myFormula, searchstart, 1) = "(" Then
                                searchend = searchstart + 1
                                parenthdepth = 0
                                Do While True
                                    If searchend > Len(myFormula) Then
                                        myi = Len(myFormula)
                                        Exit Do
                                    End If
                                    mySequence = mySequence & Mid(myFormula, searchend, 1)
                                    If Mid(myFormula, searchend, 1) = ")" Then
                                        If parenthdepth = 0 Then
                                            myi = searchend
                                            Exit Do
                                        End If
                                        parenthdepth = parenthdepth - 1
                                    End If
                                    If Mid(myFormula, searchend, 1) = "(" Then parenthdepth = parenthdepth + 1
                                    searchend = searchend + 1
                                Loop
                                myCount = ShowFormulaIcon("Function.ico", myCount, mysubelement, mySequence, True)
                                Exit Do
                            End If
                            ' At the end of the text, the operand becomes a Cell item when iscell
                            ' resolves it, else a Constant.
                            If searchstart >= Len(myFormula) Then
                                If iscell(mySequence) Then
                                    myCount = ShowFormulaIcon("Cell.ico", myCount, mysubelement, mySequence, True)
                                Else
                                    myCount = ShowFormulaIcon("Constant.ico", myCount, mysubelement, mySequence, True)
                                End If
                                myi = searchstart
                                Exit Do
                            End If
                            myLetter = Mid(myFormula, searchstart + 1, 1)
                            Select Case myLetter
                                ' An opening bracket is not in this list, so a name followed by
                                ' one carries on into the function branch on the next pass.
                                Case "+", "-", "/", "*", "&", ")"
                                    If iscell(mySequence) Then
                                        myCount = ShowFormulaIcon("Cell.ico", myCount, mysubelement, mySequence, True)
                                    Else
                                        myCount = ShowFormulaIcon("Constant.ico", myCount, mysubelement, mySequence, True)
                                    End If
                                    myi = searchstart
                                    Exit Do
                            End Select
                            searchstart = searchstart + 1
                        Loop
                End Select
            Next myi
        End If
        ' End is always added last, so every rebuilt chain runs from Start to End.
        myCount = ShowFormulaIcon("End.ico", myCount, mysubelement, "", True)

        myDEXUserControl.resizeFormulaWindow()
        redrawDiagramLines(myDEXUserControl.PanelFormula.CreateGraphics)
        ' After layout and drawing, focus goes to the item with Sequence 2, the one right after
        ' Start.
        SelectConstantControl()
    End Sub

    ''' <summary>
    ''' Adds one diagram item right of the control at index count (row subelement) and returns the
    ''' new control's index in PanelFormula.Controls. Sequences run 1, 2, ... in order of adding.
    ''' </summary>
    Public Function ShowFormulaIcon(ByVal IconName As String, ByVal count As Integer, ByVal subelement As Integer, ByVal value As String, ByVal connect As Boolean) As Integer
        Dim myitem As Object
        Dim mytools As IconTools
        Dim mysequence As Integer = 1
        Dim myxnode As XmlElement
        ' Cell, constant and function items get their own editable controls; any other type is an
        ' IconHolder showing the image keyed by IconName.
        Select Case IconName.ToLower
            Case "cell.ico"
                Dim mycell As New CellControl
                AddHandler mycell.MouseDown, AddressOf myDEXUserControl.MyIcon_MouseDown
                AddHandler mycell.MouseHover, AddressOf myDEXUserControl.MyIcon_MouseHover
                AddHandler mycell.TextChanged, AddressOf mytextbox_TextChanged
                myitem = mycell
                mytools = mycell.myIconToolStrip
            Case "constant.ico"
                Dim myconstant As New ConstantControl
                AddHandler myconstant.MouseDown, AddressOf myDEXUserControl.MyIcon_MouseDown
                AddHandler myconstant.MouseHover, AddressOf myDEXUserControl.MyIcon_MouseHover
                AddHandler myconstant.KeyPressed, AddressOf myDEXUserControl.MyIcon_KeyPressed
                AddHandler myconstant.TextChanged, AddressOf mytextbox_TextChanged
                myitem = myconstant
                mytools = myconstant.myIconToolStrip
            Case "function.ico"
                Dim myfunction As New FunctionControl
                AddHandler myfunction.MouseDown, AddressOf myDEXUserControl.MyIcon_MouseDown
                AddHandler myfunction.MouseHover, AddressOf myDEXUserControl.MyIcon_MouseHover
                myitem = myfunction
                mytools = myfunction.myIconToolStrip
            Case Else
                Dim myholder As New IconHolder
                myholder.Image = myDEXUserControl.ImageList32.Images(IconName)
                AddHandler myholder.MouseDown, AddressOf myDEXUserControl.MyIcon_MouseDown
                AddHandler myholder.MouseHover, AddressOf myDEXUserControl.MyIcon_MouseHover
                myitem = myholder
                mytools = myholder.myIconToolStrip
        End Select
        ' The tool strip is labelled with the name minus its last four characters, the .ico
        ' extension, so Add.ico gives Add.
        mytools.Text = IconName.Substring(0, IconName.Length - 4)
        mytools.ParentControl = myitem
        ' A new Sequence is one above the highest in the diagram, so Start gets 1 and deleted
        ' items' numbers are never reused by an item still linked to them.
        For Each myxnode In myxmlformula.FirstChild.ChildNodes
            mysequence = Max(mysequence, CInt(myxnode.GetAttribute("Sequence")) + 1)
        Next
        ' The Tag ties the control to its Item node; redrawDiagramLines, mytextbox_TextChanged and
        ' SelectConstantControl find items by it.
        myitem.Tag = mysequence.ToString
        myxnode = myxmlformula.CreateElement("Item")
        myxnode.SetAttribute("Sequence", mysequence)
        myxnode.SetAttribute("Type", IconName)
        myxnode.SetAttribute("Value", value)
        myxnode.SetAttribute("Next", "")
        ' With connect, the item added before this one, the Root's last child, now points here, so
        ' items added in order form the chain from Start.
        If connect And myxmlformula.FirstChild.HasChildNodes Then myxmlformula.FirstChild.LastChild.Attributes("Next").Value = mysequence
        myxmlformula.FirstChild.AppendChild(myxnode)
        ' Items sit 30 px apart, leaving room for the arrows, in rows 70 px apart.
        myitem.Left = 10
        ' count is the index returned by the previous call, so the new item sits to the right of
        ' that control; an index past the end leaves it at the left margin, 10.
        If count < myDEXUserControl.PanelFormula.Controls.Count Then myitem.Left = myDEXUserControl.PanelFormula.Controls(count).Right + 30
        myitem.Top = 10 + subelement * 70
        ' Text is set once the item is in the panel: a FunctionControl sizes itself to its Text
        ' only after its Load.
        myDEXUserControl.PanelFormula.Controls.Add(myitem)
        myitem.Text = value
        ' The index returned here is what the next call passes in as count.
        Return myDEXUserControl.PanelFormula.Controls.IndexOf(myitem)
    End Function

    ''' <summary>
    ''' Focuses the first panel control whose Tag is 2; controls with no Tag are skipped before the
    ''' late-bound comparison.
    ''' </summary>
    Public Sub SelectConstantControl()
        For Each myControl As Control In myDEXUserControl.PanelFormula.Controls
            If Not myControl.Tag = Nothing Then
                If myControl.Tag = 2 Then
                    myControl.Focus()
                    Exit Sub
                End If
            End If
        Next
    End Sub
End Module
