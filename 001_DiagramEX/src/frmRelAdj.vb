''' <summary>
''' Lets the user switch the column and row parts of the cell or range reference in LabelReference
''' between absolute ($) and relative form. Each time the label text changes,
''' ConfigureRelAbsToolStrip splits the reference into a sheet prefix, a first cell and an optional
''' second cell. ConfigureButtons then loads each button with its part already toggled by
''' convertrange. A click rebuilds the reference from the clicked button's text and the other parts
''' toggled back, then writes it to the label, and TextChanged reconfigures the buttons. Cancel
''' restores the text held in Tag.
''' </summary>
Public Class frmRelAdj

    Private Sub ToolStripButtonColRowAbsRel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonCol1.Click, ToolStripButtonRow1.Click, ToolStripButtonCol2.Click, ToolStripButtonRow2.Click
        Dim TempStr As String = ""
        Dim myRange, SheetName, ColRowAbsRel1, ColRowAbsRel2, ColRowAbsRel3, ColRowAbsRel4 As String
        myRange = LabelReference.Text
        SheetName = ""
        Dim iPos As Integer = myRange.IndexOf("!")
        If iPos > -1 Then
            ' The prefix keeps its "!" so it can be put back unchanged; only the first "!" is
            ' looked for.
            SheetName = myRange.Substring(0, iPos + 1)
            myRange = myRange.Substring(iPos + 1, myRange.Length - iPos - 1)
        End If
        ColRowAbsRel1 = ""
        ColRowAbsRel2 = ""
        ColRowAbsRel3 = ""
        ColRowAbsRel4 = ""
        ' Button texts hold the toggled form of each part, so toggling them again gives back the
        ' part as it now stands in the reference; only the clicked button's own text is used as
        ' is.
        ColRowAbsRel1 = convertrange(ToolStripButtonCol1.Text)
        ColRowAbsRel3 = convertrange(ToolStripButtonRow1.Text)
        If ToolStripButtonCol2.Visible Then
            ColRowAbsRel2 = convertrange(ToolStripButtonCol2.Text)
            ColRowAbsRel4 = convertrange(ToolStripButtonRow2.Text)
        End If
        ' For "A1" the buttons show "$A" and "$1"; clicking the column button gives "$A" & "1" =
        ' "$A1", and the following TextChanged sets the buttons to "A" and "$1".
        If sender Is ToolStripButtonCol1 Then
            TempStr = SheetName & ToolStripButtonCol1.Text & ColRowAbsRel3
            If ToolStripButtonCol2.Visible Then TempStr = TempStr & ":" & ColRowAbsRel2 & ColRowAbsRel4
        End If

        If sender Is ToolStripButtonRow1 Then TempStr = SheetName & ColRowAbsRel1 & ToolStripButtonRow1.Text & If(ToolStripButtonCol2.Visible, ":" & ColRowAbsRel2 & ColRowAbsRel4, "")
        If sender Is ToolStripButtonCol2 Then TempStr = SheetName & ColRowAbsRel1 & ColRowAbsRel3 & ":" & ToolStripButtonCol2.Text & ColRowAbsRel4
        If sender Is ToolStripButtonRow2 Then TempStr = SheetName & ColRowAbsRel1 & ColRowAbsRel3 & ":" & ColRowAbsRel2 & ToolStripButtonRow2.Text
        LabelReference.Text = TempStr
    End Sub
    Private Sub ConfigureRelAbsToolStrip(ByVal CellRef As String)
        'errors could be generated in the iscell function
        On Error GoTo DontShowToolStrip
        If CellRef.ToLower = "cellref.ico" Then
            ToolStripRelAbs.Visible = False
            Exit Sub
        End If

        If CellRef = "" Then
            ToolStripRelAbs.Visible = False
            Exit Sub
        End If
        If Not iscell(CellRef) Then    'In this case we know that LabelReference does not contain a range
            ToolStripRelAbs.Visible = False
            Exit Sub
        End If
        Dim myName As Microsoft.Office.Interop.Excel.Name
        Dim i, iPos, iPos2 As Integer
        Dim tmpstr, tmpstr2 As String
        tmpstr = ""
        tmpstr2 = ""
        ' A reference equal to a defined workbook name, ignoring case, has no column or row parts
        ' to toggle. The Names collection is indexed from 1, hence i + 1.
        If myExcel.Names.Count > 0 Then
            For i = 0 To myExcel.Names.Count - 1
                myName = myExcel.Names.Item(i + 1)
                If CellRef.ToLower = myName.Name.ToLower Then
                    ToolStripRelAbs.Visible = False
                    Exit Sub
                End If
            Next
        End If
        iPos = CellRef.IndexOf("!")
        If iPos > -1 Then CellRef = CellRef.Substring(iPos + 1, CellRef.Length - iPos - 1)

        iPos2 = CellRef.IndexOf(":")
        tmpstr = ""
        tmpstr2 = ""
        ' The second-cell buttons and the colon are shown only for a range such as "A1:B2", which
        ' is split at its first colon.
        ToolStripRelAbs.Visible = True
        If iPos2 > -1 Then
            tmpstr = CellRef.Substring(0, iPos2)
            tmpstr2 = CellRef.Substring(iPos2 + 1, CellRef.Length - iPos2 - 1)
            ToolStripButtonCol2.Visible = True
            ToolStripButtonRow2.Visible = True
            ToolStripLabelColon.Visible = True
        Else
            tmpstr = CellRef
            ToolStripButtonCol2.Visible = False
            ToolStripButtonRow2.Visible = False
            ToolStripLabelColon.Visible = False
        End If
        ConfigureButtons(tmpstr, 1)
        If iPos2 > -1 Then ConfigureButtons(tmpstr2, 2)

        Exit Sub
' Reached on any runtime error in this method, so a reference that cannot be handled leaves the
' toolbar hidden instead of raising an error.
DontShowToolStrip:
        ToolStripRelAbs.Visible = False
    End Sub

    Public Sub ConfigureButtons(ByVal cellref As String, ByVal level As Integer)
        Dim i As Integer
        Dim ColPart, RowPart As String
        ColPart = ""
        RowPart = ""
        ' Scanning starts at index 1, so the first character always belongs to the column even
        ' when it is "$". The split falls at the first later digit or "$": "$B$3" gives "$B" and
        ' "$3", which are stored as "B" and "3". If no such character is found, both parts stay
        ' empty and each button shows "$".
        For i = 1 To cellref.Length - 1
            If IsNumeric(cellref.Substring(i, 1)) Or cellref.Substring(i, 1) = "$" Then
                ColPart = cellref.Substring(0, i)
                RowPart = cellref.Substring(i, cellref.Length - i)
                Exit For
            End If
        Next
        ColPart = convertrange(ColPart)
        RowPart = convertrange(RowPart)
        If level = 1 Then
            ToolStripButtonCol1.Text = ColPart
            ToolStripButtonRow1.Text = RowPart
        Else
            ToolStripButtonCol2.Text = ColPart
            ToolStripButtonRow2.Text = RowPart
        End If
    End Sub

    ''' <summary>
    ''' Toggles one part: any "$" is removed everywhere, otherwise one is put in front, so "A"
    ''' becomes "$A" and "$A" becomes "A".
    ''' </summary>
    Function convertrange(ByVal myRange As String) As String
        If myRange.IndexOf("$") <> -1 Then
            myRange = Replace(myRange, "$", "")
        Else
            myRange = "$" & myRange
        End If
        Return myRange
    End Function

    Private Sub frmRelAdj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConfigureRelAbsToolStrip(LabelReference.Text)
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Putting back the Tag text also fires TextChanged, so the toolbar matches the restored
        ' reference.
        LabelReference.Text = Me.Tag
        Me.Close()
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Nothing is restored here, so LabelReference keeps the edited reference.
        Me.Close()
    End Sub

    Private Sub LabelReference_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LabelReference.TextChanged
        ' Keeps the button texts in step with the label after every change, including those made
        ' by the toolbar clicks.
        ConfigureRelAbsToolStrip(LabelReference.Text)
    End Sub

End Class
