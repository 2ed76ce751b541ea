Public Class ConstantControl
    Private WithEvents myCalendar As frmCalendar
    Private WithEvents myCalculator As frmCalculator
    Private WithEvents myKeyboard As frmKeyboard

    '*************************************************************
    'Private routines to handle methods for the constantcontrol object
    '*************************************************************

    'Form_load
    Private Sub ConstantControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'bring panel holder to front - sends all else to its back
        PanelConstantHolder.BringToFront()
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Overloads hides the inherited Text rather than overriding it, so code holding a Control
    ''' reference reaches the base Text, not the text box.
    ''' </summary>
    Public Overloads Property Text() As String
        '************************************************************
        'Returns and sets the entire value in the constantControl
        '************************************************************
        Get
            Text = TextBoxValue.Text
        End Get
        Set(ByVal Value As String)
            TextBoxValue.Text = Value
        End Set
    End Property

    Private Sub myIconToolStrip_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles myIconToolStrip.MouseDown

        '***************************************************************
        'starts the move element process - enabled on mouse down
        '***************************************************************

        If newconnection = True Then
            RaiseEvent MouseDown(Me, e)
        End If
    End Sub
 
    Private Sub MyIcon_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxValue.MouseHover, PanelConstantHolder.MouseHover
        RaiseEvent MouseHover(Me, e)
    End Sub


    ''' <summary>
    ''' Child events are raised again with Me as sender, so the host sees the whole control as the
    ''' source.
    ''' </summary>
    Private Sub MyIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxValue.MouseDown, PanelConstantHolder.MouseDown
        RaiseEvent MouseDown(Me, e)
        ' The handler gives this control a new border once the press's drag ends. Mono rebuilds a
        ' UserControl's windows for that, so the box loses the focus that the press gave it; Windows
        ' keeps it. The box takes it back.
        If sender Is TextBoxValue Then TextBoxValue.Focus()
    End Sub

    Private Sub TextBoxValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxValue.TextChanged
        ' Not raised while read-only, including when the Text property is set in code.
        If TextBoxValue.ReadOnly = False Then
            RaiseEvent TextChanged(Me, e)
        End If
    End Sub

    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)


    '*************************************************************
    'Public routines that the user may call
    '*************************************************************
    Public Property WriteLocked() As String
        Get
            ' The setter accepts what CBool accepts, such as "True" or "1". Other text throws
            ' InvalidCastException.
            WriteLocked = CStr(TextBoxValue.ReadOnly)
        End Get
        Set(ByVal Value As String)
            TextBoxValue.ReadOnly = CBool(Value)
        End Set
    End Property

    '*************************************************************
    'Private routines to select information from the user
    '*************************************************************

    Private Sub ToolStripMenuItemCalendar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCalendar.Click
        'CALENDAR
        'convert the existing date value to the format used to open the userform
        myPickerClass.DatePicker = TextBoxValue.Text

        'Open the form - calendar picker so the procedure stops until the
        'calendar form is closed
        myCalendar = New frmCalendar
        ' The DatePicker setter has already normalised the text, so non-date text enters the
        ' dialog as today's date. ShowDialog blocks, so the next line reads what the form left in
        ' myPickerClass.
        myCalendar.ShowDialog(Me)

        'Take date value from PickerClass and return it to the text field
        TextBoxValue.Text = myPickerClass.DatePicker

    End Sub

    Private Sub ToolStripMenuItemCalculator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCalculator.Click
        'CALCULATOR
        'set the current value = to the value in the class
        myPickerClass.NumberPicker = TextBoxValue.Text

        'Open the form - calculator picker so the procedure stops until the
        'calculator form is closed
        myCalculator = New frmCalculator()
        ' Non-numeric text enters the calculator as an empty string.
        myCalculator.ShowDialog(Me)

        'Take number value from PickerClass and return it to the text field
        TextBoxValue.Text = myPickerClass.NumberPicker

    End Sub

    Private Sub ToolStripMenuItemKeyboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemKeyboard.Click
        'place the actual value in the class
        myPickerClass.TextPicker = TextBoxValue.Text

        'Open the form - keyboard picker so the procedure stops until the
        'keyboard form is closed
        myKeyboard = New frmKeyboard
        ' Text goes to the keyboard form unchanged.
        myKeyboard.ShowDialog(Me)

        'Take text value from PickerClass and return it to the text field
        TextBoxValue.Text = myPickerClass.TextPicker

    End Sub

    '****************************************************************
    'key strokes
    '****************************************************************

    Public Delegate Sub KeyPressedEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

    Public Event KeyPressed As KeyPressedEventHandler

    Private Sub TextBoxValue_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TextBoxValue.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Only Enter, the arrow keys and Tab are passed on, and the sender is the text
                ' box, not this control.
                RaiseEvent KeyPressed(sender, e)
            Case Keys.Up
                RaiseEvent KeyPressed(sender, e)
            Case Keys.Down
                RaiseEvent KeyPressed(sender, e)
            Case Keys.Left
                RaiseEvent KeyPressed(sender, e)
            Case Keys.Right
                RaiseEvent KeyPressed(sender, e)
            Case Keys.Tab
                RaiseEvent KeyPressed(sender, e)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' A percentage applied to the current sizes, so repeated sets compound: 150 then 200 gives
    ''' 300%. 100 leaves everything unchanged. A value of 0 or less makes the Font constructor
    ''' throw.
    ''' </summary>
    Public Property sizing() As Integer
        Get

        End Get
        Set(ByVal value As Integer)
            'set the form size attributes
            resizecontrol(PanelConstantHolder, value)
            resizecontrol(ToolStripPicker, value)
            resizecontrol(TextBoxValue, value)
            resizecontrol(myIconToolStrip, value)
        End Set
    End Property

    Private Sub resizecontrol(ByVal mycontrol As Control, ByVal value As Integer)
        ' CInt rounds half to even, so scaling does not always reverse. A height of 25 at 50
        ' becomes 12, and at 200 it becomes 24.
        mycontrol.Height = CInt(mycontrol.Height * (value / 100))
        mycontrol.Width = CInt(mycontrol.Width * (value / 100))
        mycontrol.Left = CInt(mycontrol.Left * (value / 100))
        mycontrol.Top = CInt(mycontrol.Top * (value / 100))

        Dim myfont As System.Drawing.Font
        ' Only the name and size carry over. Style and unit reset to Regular and Point.
        myfont = New System.Drawing.Font(mycontrol.Font.Name, CSng(mycontrol.Font.Size * (value / 100)))
        mycontrol.Font = myfont

        'If the type if iconTools then call the sizing method
        Dim myIconTools As IconTools
        ' An exact type match, so a class derived from IconTools is not matched.
        If mycontrol.GetType Is GetType(IconTools) Then
            myIconTools = CType(mycontrol, IconTools)
            myIconTools.sizing = value
        End If

        Dim myToolStrip As ToolStrip
        If GetType(ToolStrip) Is mycontrol.GetType Then
            'properties of a tool strip object
            myToolStrip = CType(mycontrol, ToolStrip)
            Dim myIcons As ToolStripDropDownButton
            ' Every item is cast to ToolStripDropDownButton. ToolStripPicker holds only that
            ' button.
            For Each myIcons In myToolStrip.Items
                myfont = New System.Drawing.Font(myIcons.Font.Name, CSng(myIcons.Font.Size * (value / 100)))
                myIcons.Font = myfont
            Next myIcons
        End If

    End Sub


End Class
