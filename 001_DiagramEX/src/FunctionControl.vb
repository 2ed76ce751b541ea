' Shows a function call from a diagram formula as a row of controls. Setting Text splits the
' formula into a label for the name and opening parenthesis, one button per top-level argument
' with comma labels between them, and a closing label. Clicking an argument button validates
' first, then works out where that argument sits in the formula one level up and passes it to
' FormulaTracking before showing it as a formula of its own. Mouse-down and hover on the labels
' are raised again as this control's own events. The sizing setter scales the panel and icon strip
' by a percentage, children and fonts included.
Imports System.Windows.Forms
Imports System.Drawing
Public Class FunctionControl
    ''' <summary>
    ''' Holds the formula last given to Text; Button_Click searches for it in the formula line one
    ''' level up.
    ''' </summary>
    Private Formula As String
    ''' <summary>
    ''' These events carry this control as sender, so a listener sees the whole function control
    ''' rather than the part under the mouse; buttons relay only hover, since their clicks go to
    ''' Button_Click.
    ''' </summary>
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The argument's place in this function's text is the length of the labels and buttons
        ' that Text built before it, which together spell the text. It is counted before
        ' validation redraws the diagram and disposes them.
        Dim myOffset As Integer = 0
        For Each mypart As Control In Me.PanelFunctions.Controls
            If mypart Is sender Then Exit For
            If mypart IsNot LabelTemplate Then myOffset = myOffset + Len(mypart.Text)
        Next
        ' When validation fails the click does nothing, so no tracking entry is added and the
        ' diagram is not updated.
        If formulavalidate(False) = False Then Exit Sub
        If myDEXUserControl.ListViewFormulas.Items.Count > 0 Then myDEXUserControl.ListViewFormulas.Items(0).Tag = 0
        ' The sender is always one of the argument buttons built in Text, so its text is the bare
        ' argument without the separator. It is looked for from its place in this function, so a
        ' same text earlier in the parent line is passed over.
        FormulaTracking.FormulaAdd(sender.text, InStr(myDEXUserControl.ListViewFormulas.Items(FormulaTracking.FormulaLevel).Text, Formula) + myOffset)
        ' The argument is shown with a leading equals sign, as a formula of its own.
        UpdateDiagramFormula("=" & sender.text)
    End Sub
    Private Sub FunctionControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Mono raises Load again each time the handle is recreated (setting BorderStyle does);
        ' Windows raises it once, so later runs are skipped.
        Static loaded As Boolean
        ' A Static local in an instance method keeps one flag for each control instance, not one
        ' shared by all of them.
        If loaded Then Exit Sub Else loaded = True
        Me.AutoSize = True
        Me.Visible = True
    End Sub
    Private Sub MyIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent MouseDown(Me, e)
    End Sub
    Private Sub MyIcon_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MouseHover(Me, e)
    End Sub
    Public Property Text() As String
        Get
            Return Formula
        End Get
        Set(ByVal value As String)
            Formula = value
            ' The labels and buttons of an earlier Text go first.
            For Each mypart As Control In New ArrayList(Me.PanelFunctions.Controls)
                If mypart IsNot LabelTemplate Then mypart.Dispose()
            Next
            Dim txt As String = ""
            ' Stage 1 gathers the function name up to the first opening parenthesis, and stage 2
            ' gathers arguments. parenthdepth is updated before the character is tested, so a
            ' comma inside a nested call sits at depth 2 and stays part of its argument.
            Dim stage As Integer = 1
            Dim myLabel As New Label
            Dim parenthdepth As Integer = 0
            Dim nextleft As Integer
            For i = 1 To Len(Formula)
                txt = txt & Mid(Formula, i, 1)
                If Mid(Formula, i, 1) = "(" Then parenthdepth = parenthdepth + 1
                If Mid(Formula, i, 1) = ")" Then parenthdepth = parenthdepth - 1


                If stage = 1 Then
                    If Mid(Formula, i, 1) = "(" Then
                        myLabel.AutoSize = True
                        myLabel.Font = LabelTemplate.Font
                        myLabel.Text = txt
                        myLabel.Left = 0
                        myLabel.Top = 5
                        myLabel.TextAlign = ContentAlignment.MiddleLeft
                        AddHandler myLabel.MouseDown, AddressOf MyIcon_MouseDown
                        AddHandler myLabel.MouseHover, AddressOf MyIcon_MouseHover
                        myLabel.Visible = True
                        Me.PanelFunctions.Controls.Add(myLabel)
                        ' nextleft is the running x position: each new part is placed at it and
                        ' then moves it on by its own width.
                        nextleft = myLabel.Left + myLabel.Width
                        txt = ""
                        stage = 2
                    End If
                Else
                    ' The last character ends the last argument and is taken to be the closing
                    ' parenthesis, so it is cut from the button text and drawn as a separate
                    ' label. For SUM(A1,B2) this gives the label SUM(, button A1, a comma label,
                    ' button B2 and the label ).
                    If i = Len(Formula) Then
                        Dim mybutton2 As New Button
                        mybutton2.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                        mybutton2.AutoSize = False
                        mybutton2.Font = LabelTemplate.Font
                        mybutton2.Text = Mid(txt, 1, txt.Length - 1)
                        mybutton2.AutoSize = True
                        mybutton2.Left = nextleft
                        mybutton2.Top = 2
                        mybutton2.TextAlign = ContentAlignment.MiddleLeft
                        mybutton2.Visible = True
                        AddHandler mybutton2.Click, AddressOf Button_Click
                        AddHandler mybutton2.MouseHover, AddressOf MyIcon_MouseHover
                        Me.PanelFunctions.Controls.Add(mybutton2)
                        ' The closing label starts 2 pixels to the left of the button's right
                        ' edge, so the two overlap.
                        nextleft = mybutton2.Width + nextleft - 2

                        Dim myLabel2 As New Label
                        myLabel2.AutoSize = True
                        myLabel2.Font = LabelTemplate.Font
                        myLabel2.Text = ")"
                        myLabel2.Left = nextleft
                        myLabel2.Top = 5
                        myLabel2.TextAlign = ContentAlignment.MiddleLeft
                        AddHandler myLabel2.MouseDown, AddressOf MyIcon_MouseDown
                        AddHandler myLabel2.MouseHover, AddressOf MyIcon_MouseHover
                        myLabel2.Visible = True
                        Me.PanelFunctions.Controls.Add(myLabel2)
                        nextleft = nextleft + myLabel2.Width
                    Else
                        ' Only commas at the top level split arguments. The comma is cut from the
                        ' button text and drawn as its own label, and txt restarts for the next
                        ' argument.
                        If Mid(Formula, i, 1) = "," And parenthdepth = 1 Then
                            Dim mybutton As New Button
                            mybutton.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                            mybutton.AutoSize = True
                            mybutton.Font = LabelTemplate.Font
                            mybutton.Text = Mid(txt, 1, txt.Length - 1)
                            mybutton.AutoSize = True
                            txt = ""
                            mybutton.Left = nextleft
                            mybutton.Top = 2
                            mybutton.TextAlign = ContentAlignment.MiddleLeft
                            mybutton.Visible = True
                            AddHandler mybutton.Click, AddressOf Button_Click
                            AddHandler mybutton.MouseHover, AddressOf MyIcon_MouseHover
                            Me.PanelFunctions.Controls.Add(mybutton)

                            nextleft = mybutton.Width + nextleft
                            Dim myLabel2 As New Label
                            myLabel2.AutoSize = True
                            myLabel2.Font = LabelTemplate.Font
                            myLabel2.Text = ","
                            myLabel2.Left = nextleft
                            myLabel2.Top = 5
                            myLabel2.TextAlign = ContentAlignment.MiddleLeft
                            AddHandler myLabel2.MouseDown, AddressOf MyIcon_MouseDown
                            AddHandler myLabel2.MouseHover, AddressOf MyIcon_MouseHover
                            myLabel2.Visible = True
                            Me.PanelFunctions.Controls.Add(myLabel2)
                            nextleft = nextleft + myLabel2.Width

                        End If
                    End If
                End If
            Next
            ' AutoSize is turned off so the fixed height and the width summed in nextleft both
            ' hold. A formula with no opening parenthesis never leaves stage 1, so it builds no
            ' parts and ends with width 0.
            Me.AutoSize = False
            Me.Height = 53
            Me.Width = nextleft
        End Set
    End Property
    Public Property sizing() As Int32
        Get

        End Get
        Set(ByVal value As Int32)
            ' value is a percentage of the current size, so 150 turns a 200-pixel width into 300.
            ' Each call scales whatever sizes the previous call left behind.
            resizecontrol(Me.PanelFunctions, value)
            resizecontrol(myIconToolStrip, value)
        End Set
    End Property
    ''' <summary>
    ''' Products are turned back into whole pixels on assignment, so repeated scaling need not
    ''' return to the first size. The type test is exact, so a class derived from IconTools goes
    ''' through NestedControls instead of its own sizing, and the passed control's own font is left
    ''' unchanged.
    ''' </summary>
    Private Sub resizecontrol(ByVal mycontrol As Control, ByVal value As Int32)
        mycontrol.Height = mycontrol.Height * (value / 100)
        mycontrol.Width = mycontrol.Width * (value / 100)
        mycontrol.Left = mycontrol.Left * (value / 100)
        mycontrol.Top = mycontrol.Top * (value / 100)
        Dim myIcontool As IconTools
        If mycontrol.GetType Is GetType(IconTools) Then
            myIcontool = mycontrol
            myIcontool.sizing = value
        Else
            NestedControls(mycontrol, value)
        End If

    End Sub
    ''' <summary>
    ''' Walks the whole child tree depth first, scaling each child's bounds and font by the same
    ''' percentage. The new font is built from name and size only, so it takes the regular style.
    ''' </summary>
    Private Sub NestedControls(ByVal mycontrol As Control, ByVal value As Int32)
        For Each childcontrol As Control In mycontrol.Controls
            childcontrol.Height = childcontrol.Height * (value / 100)
            childcontrol.Width = childcontrol.Width * (value / 100)
            childcontrol.Left = childcontrol.Left * (value / 100)
            childcontrol.Top = childcontrol.Top * (value / 100)
            'For FontSizing
            Dim myfont As System.Drawing.Font
            myfont = New System.Drawing.Font(childcontrol.Font.Name, childcontrol.Font.Size * (value / 100))
            childcontrol.Font = myfont
            'End FontSizing
            NestedControls(childcontrol, value)
        Next
    End Sub
End Class
