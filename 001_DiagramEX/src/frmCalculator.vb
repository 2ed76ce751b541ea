''' <summary>
''' Number picker that works on a copy of myPickerClass.NumberPicker and writes the shown number
''' back only when Ok is pressed.
''' </summary>
Public Class frmCalculator
    ' The running total, the operator waiting for its second number, and whether the next digit
    ' starts a new number (true after an operator, a result, Clear and on opening).
    Private total As Double
    Private pending As String = ""
    Private newNumber As Boolean = True

    Private Sub frmCalculator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim keys() As String = {"7", "8", "9", "/", "C", "4", "5", "6", "*", "Back", "1", "2", "3", "-", "+/-", "0", ".", "=", "+"}
        Dim i As Integer
        LabelNumber.Text = myPickerClass.NumberPicker
        ' Five keys a row under the number, each the size of the hidden template.
        For i = 0 To keys.Length - 1
            Dim mynewbutton As New Windows.Forms.Button
            mynewbutton.Font = buttonTemplate.Font
            mynewbutton.FlatStyle = buttonTemplate.FlatStyle
            mynewbutton.Size = buttonTemplate.Size
            mynewbutton.Text = keys(i)
            mynewbutton.Left = mynewbutton.Width * (i Mod 5)
            mynewbutton.Top = LabelNumber.Height + mynewbutton.Height * (i \ 5)
            AddHandler mynewbutton.Click, AddressOf buttonTemplate_Click
            Me.Controls.Add(mynewbutton)
        Next
    End Sub

    ''' <summary>
    ''' Shared click handler for every generated key. An operator first works out the one still
    ''' pending, so 2 + 3 * 4 = gives 20.
    ''' </summary>
    Private Sub buttonTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim key As String = CType(sender, Button).Text
        Select Case key
            Case "C"
                total = 0
                pending = ""
                LabelNumber.Text = "0"
                newNumber = True
            Case "Back"
                ' Editing the shown number, even a result, makes it the number being typed.
                If LabelNumber.Text.Length > 0 Then LabelNumber.Text = LabelNumber.Text.Substring(0, LabelNumber.Text.Length - 1)
                newNumber = False
            Case "+/-"
                If LabelNumber.Text.StartsWith("-") Then LabelNumber.Text = LabelNumber.Text.Substring(1) Else LabelNumber.Text = "-" & LabelNumber.Text
            Case "+", "-", "*", "/", "="
                ' A second operator in a row only replaces the pending one.
                If Not newNumber Or pending = "" Then
                    Select Case pending
                        Case "+" : total += Val(LabelNumber.Text)
                        Case "-" : total -= Val(LabelNumber.Text)
                        Case "*" : total *= Val(LabelNumber.Text)
                        Case "/" : total /= Val(LabelNumber.Text)
                        Case Else : total = Val(LabelNumber.Text)
                    End Select
                    ' Val and the invariant culture keep "." as the decimal point that formulas use.
                    LabelNumber.Text = total.ToString(Globalization.CultureInfo.InvariantCulture)
                End If
                pending = If(key = "=", "", key)
                newNumber = True
            Case Else
                ' A digit or the point; a second point in one number is ignored.
                If newNumber Then LabelNumber.Text = ""
                newNumber = False
                If Not (key = "." And LabelNumber.Text.Contains(".")) Then LabelNumber.Text &= key
        End Select
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Only Ok writes back. Cancel and the close box leave NumberPicker unchanged.
        myPickerClass.NumberPicker = LabelNumber.Text
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class
