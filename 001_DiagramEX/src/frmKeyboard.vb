''' <summary>
''' Shows an on-screen keyboard that edits a copy of the picker's text and writes it back only when
''' OK is pressed. Load lays out each key by calling CreateButton with a row and a column measured
''' in template-button widths. Each returned column feeds into the next call, so the keys in a row
''' sit side by side. Every generated key stores its alternate label in Tag, and all key clicks go
''' to one handler. That handler either swaps Text and Tag on the buttons (shift) or edits
''' TextBoxNumber at its caret and selection.
''' </summary>
Public Class frmKeyboard

    Private Sub frmKeyboard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' i is the running column, in template-button widths, where the next key goes; starting at
        ' 1 puts the first key at the left edge.
        Dim i As Double = 1
        ' Editing starts from the picker's current text; nothing is written back until OK.
        TextBoxNumber.Text = myPickerClass.TextPicker
        ' Each call returns the column after the key it placed, so the 13 small keys fill columns
        ' 1 to 13 and back lands at column 14.
        i = CreateButton("`", "small", 1, i, "~")
        i = CreateButton("1", "small", 1, i, "!")
        i = CreateButton("2", "small", 1, i, "@")
        i = CreateButton("3", "small", 1, i, "#")
        i = CreateButton("4", "small", 1, i, "$")
        i = CreateButton("5", "small", 1, i, "%")
        i = CreateButton("6", "small", 1, i, "^")
        i = CreateButton("7", "small", 1, i, "&")
        i = CreateButton("8", "small", 1, i, "*")
        i = CreateButton("9", "small", 1, i, "(")
        i = CreateButton("0", "small", 1, i, ")")
        i = CreateButton("-", "small", 1, i, "_")
        i = CreateButton("=", "small", 1, i, "+")
        i = CreateButton("back", "large", 1, i, "back")
        'second row
        i = CreateButton("q", "small", 2, 2.5, "Q")
        i = CreateButton("w", "small", 2, i, "W")
        i = CreateButton("e", "small", 2, i, "E")
        i = CreateButton("r", "small", 2, i, "R")
        i = CreateButton("t", "small", 2, i, "T")
        i = CreateButton("y", "small", 2, i, "Y")
        i = CreateButton("u", "small", 2, i, "U")
        i = CreateButton("i", "small", 2, i, "I")
        i = CreateButton("o", "small", 2, i, "O")
        i = CreateButton("p", "small", 2, i, "P")
        i = CreateButton("[", "small", 2, i, "{")
        i = CreateButton("]", "small", 2, i, "}")
        i = CreateButton("\", "small", 2, i, "|")
        'third row
        i = CreateButton("a", "small", 3, 2.75, "A")
        i = CreateButton("s", "small", 3, i, "S")
        i = CreateButton("d", "small", 3, i, "D")
        i = CreateButton("f", "small", 3, i, "F")
        i = CreateButton("g", "small", 3, i, "G")
        i = CreateButton("h", "small", 3, i, "H")
        i = CreateButton("j", "small", 3, i, "J")
        i = CreateButton("k", "small", 3, i, "K")
        i = CreateButton("l", "small", 3, i, "L")
        i = CreateButton(";", "small", 3, i, ":")
        i = CreateButton("'", "small", 3, i, """")
        'fourth row
        i = CreateButton("shift", "large", 4, 1, "SHIFT")
        i = CreateButton("z", "small", 4, i, "Z")
        i = CreateButton("x", "small", 4, i, "X")
        i = CreateButton("c", "small", 4, i, "C")
        i = CreateButton("v", "small", 4, i, "V")
        i = CreateButton("b", "small", 4, i, "B")
        i = CreateButton("n", "small", 4, i, "N")
        i = CreateButton("m", "small", 4, i, "M")
        i = CreateButton(",", "small", 4, i, "<")
        i = CreateButton(".", "small", 4, i, ">")
        i = CreateButton("/", "small", 4, i, "?")
        ' Both shift keys carry Tag SHIFT, so after a swap their text still passes the lowercase
        ' check in the click handler.
        i = CreateButton("shift", "large", 4, i, "SHIFT")
        'fifth row
        i = CreateButton("space", "exlarge", 5, 5, "space")

    End Sub

    ''' <summary>
    ''' Builds one key from the template's font, style and sizing, then places it. Top is the key
    ''' height times the row, and Left is the template width times (column minus 1), so column 2.5
    ''' sits 1.5 widths in. A small key advances the column by 1, and any other size advances it by
    ''' 2.
    ''' </summary>
    Private Function CreateButton(ByVal ButtonText As String, ByVal Buttonsize As String, ByVal buttonrow As Integer, ByVal Buttoncol As Double, ByVal AltText As String) As Double

        Dim mynewbutton As New Windows.Forms.Button
        mynewbutton.Font = buttonTemplate.Font
        mynewbutton.FlatStyle = buttonTemplate.FlatStyle
        mynewbutton.AutoSize = buttonTemplate.AutoSize

        If Buttonsize = "small" Then
            mynewbutton.Size = buttonTemplate.Size
        ElseIf Buttonsize = "large" Then
            mynewbutton.Height = buttonTemplate.Height
            mynewbutton.Width = buttonTemplate.Width * 2
        Else
            mynewbutton.Height = buttonTemplate.Height
            mynewbutton.Width = buttonTemplate.Width * 5
        End If


        ' Every generated key shares the template button's click handler.
        AddHandler mynewbutton.Click, AddressOf buttonTemplate_Click
        ' Tag holds the alternate label that shift swaps into Text.
        mynewbutton.Tag = AltText
        mynewbutton.Text = ButtonText
        mynewbutton.Top = mynewbutton.Height * buttonrow
        mynewbutton.Left = CInt(buttonTemplate.Width * (Buttoncol - 1))
        Me.Controls.Add(mynewbutton)
        mynewbutton.Visible = True
        If Buttonsize = "small" Then
            Return Buttoncol + 1
        Else
            Return Buttoncol + 2
        End If

    End Function

    ''' <summary>
    ''' Handles every key: shift swaps labels, back deletes, and anything else inserts the key's
    ''' current Text (a blank for space) at the caret, replacing any selection.
    ''' </summary>
    Private Sub buttonTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonTemplate.Click
        Dim ct As Object
        Dim b As System.Windows.Forms.Button
        Dim tval As String
        b = CType(sender, Button)

        Dim nvalue, lastpos, mystart, lvalue As Integer
        Dim newText, txtTyped As String

        ' Compared in lowercase because the shift key reads SHIFT after a swap.
        If b.Text.ToLower = "shift" Then
            For Each ct In Me.Controls
                ' Only controls whose type is exactly the template's type are toggled, and ones
                ' with no Tag are left alone.
                If ct.GetType() Is buttonTemplate.GetType() Then
                    b = CType(ct, Button)
                    If b.Tag IsNot Nothing Then
                        tval = b.Text
                        ' Swapping rather than overwriting means a second shift restores the
                        ' original labels.
                        b.Text = b.Tag.ToString
                        b.Tag = tval
                    End If
                End If
            Next
        Else
            newText = ""
            txtTyped = b.Text
            Select Case txtTyped
                Case "BACK", "back"
                    ' At caret 0 with nothing selected there is nothing to delete; a selection
                    ' starting at 0 is deleted below.
                    If TextBoxNumber.Text.Length = 0 Or (TextBoxNumber.SelectionStart = 0 And TextBoxNumber.SelectionLength = 0) Then
                        Beep()
                        Return
                    End If
                    If TextBoxNumber.SelectionLength > 0 Then
                        nvalue = TextBoxNumber.SelectionStart
                        ' Keeps the text before the selection and after its end; e.g. "abcdef"
                        ' with start 1 and length 2 gives "a" & "def".
                        TextBoxNumber.Text = TextBoxNumber.Text.Substring(0, TextBoxNumber.SelectionStart) & TextBoxNumber.Text.Substring(TextBoxNumber.SelectionStart + TextBoxNumber.SelectionLength, TextBoxNumber.Text.Length - TextBoxNumber.SelectionLength - TextBoxNumber.SelectionStart)
                        ' The caret goes back to where the selection started, using the position
                        ' saved before Text was replaced.
                        TextBoxNumber.SelectionStart = nvalue
                        Return
                    End If
                    If TextBoxNumber.SelectionStart = TextBoxNumber.Text.Length Then
                        TextBoxNumber.Text = TextBoxNumber.Text.Substring(0, TextBoxNumber.Text.Length - 1)
                        TextBoxNumber.SelectionStart = TextBoxNumber.Text.Length
                    Else
                        lvalue = TextBoxNumber.SelectionStart
                        ' With the caret at 1, the character before it is the first one, so only
                        ' the text from the caret on is kept.
                        If lvalue = 1 Then
                            TextBoxNumber.Text = TextBoxNumber.Text.Substring(TextBoxNumber.SelectionStart, TextBoxNumber.TextLength - TextBoxNumber.SelectionStart)
                        Else
                            ' Drops the character just before the caret: "abcd" with the caret at
                            ' 2 becomes "a" & "cd" = "acd", and the caret moves to 1.
                            TextBoxNumber.Text = TextBoxNumber.Text.Substring(0, TextBoxNumber.SelectionStart - 1) & TextBoxNumber.Text.Substring(TextBoxNumber.SelectionStart, TextBoxNumber.TextLength - TextBoxNumber.SelectionStart)
                        End If
                        TextBoxNumber.SelectionStart = lvalue - 1
                    End If
                    Return
                Case "SPACE", "space"
                    newText = " "
                Case Else
                    newText = b.Text
            End Select
            ' A selection is deleted first so the typed character replaces it.
            If TextBoxNumber.SelectionLength > 0 Then
                lastpos = TextBoxNumber.SelectionStart
                TextBoxNumber.Text = TextBoxNumber.Text.Substring(0, TextBoxNumber.SelectionStart) & TextBoxNumber.Text.Substring(TextBoxNumber.SelectionStart + TextBoxNumber.SelectionLength, TextBoxNumber.Text.Length - TextBoxNumber.SelectionLength - TextBoxNumber.SelectionStart)
                TextBoxNumber.SelectionStart = lastpos
            End If
            If TextBoxNumber.SelectionStart = TextBoxNumber.Text.Length Then
                TextBoxNumber.Text = TextBoxNumber.Text & newText
                TextBoxNumber.SelectionStart = TextBoxNumber.Text.Length
            Else
                mystart = TextBoxNumber.SelectionStart
                If mystart = 0 Then
                    TextBoxNumber.Text = newText & TextBoxNumber.Text.Substring(TextBoxNumber.SelectionStart, TextBoxNumber.Text.Length - TextBoxNumber.SelectionStart)
                Else
                    ' Inserts at the caret and moves the caret one past the new character: "abc"
                    ' with the caret at 1 and key x becomes "axbc" with the caret at 2.
                    TextBoxNumber.Text = TextBoxNumber.Text.Substring(0, TextBoxNumber.SelectionStart) & newText & TextBoxNumber.Text.Substring(TextBoxNumber.SelectionStart, TextBoxNumber.Text.Length - TextBoxNumber.SelectionStart)
                End If
                TextBoxNumber.SelectionStart = mystart + 1
            End If
        End If
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Only OK copies the edited text back to the picker; Cancel closes without writing.
        myPickerClass.TextPicker = TextBoxNumber.Text
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class
