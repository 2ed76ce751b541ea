' Shows an image in a picture box on a panel, re-raises mouse events from both as the control's
' own, and scales its child controls by a percentage through sizing.
Option Explicit On

Imports System.Windows.Forms

Partial Public Class IconHolder
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Event MouseHover(ByVal sender As Object, ByVal e As EventArgs)
    Public Property Image() As Drawing.Image
        Get
            Return Me.PictureBoxIcon.Image
        End Get
        Set(ByVal value As Drawing.Image)
            Me.PictureBoxIcon.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Passes Me as sender, so handlers see the holder rather than the inner control.
    ''' </summary>
    Private Sub MyIcon_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBoxIcon.MouseHover, PanelIconHolder.MouseHover
        RaiseEvent MouseHover(Me, e)
    End Sub
    Private Sub MyIcon_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBoxIcon.MouseDown, PanelIconHolder.MouseDown
        RaiseEvent MouseDown(Me, e)
    End Sub

    Public Property sizing As Integer
        Get

        End Get
        Set(ByVal value As Integer)
            ' Scaling is relative to the current size, so repeated sets compound: setting 50 twice
            ' turns a height of 40 into 10.
            resizecontrol(Me.PanelIconHolder, value)
            resizecontrol(Me.PictureBoxIcon, value)
            resizecontrol(Me.myIconToolStrip, value)
        End Set
    End Property
    Private Sub resizecontrol(ByVal mycontrol As Control, ByVal value As Integer)
        ' The Double ratio is rounded back to Integer, so a value of 150 turns a height of 40 into
        ' 60.
        mycontrol.Height = mycontrol.Height * (value / 100)
        mycontrol.Width = mycontrol.Width * (value / 100)
        mycontrol.Left = mycontrol.Left * (value / 100)
        mycontrol.Top = mycontrol.Top * (value / 100)
        Dim myIconTools As IconTools
        ' This is an exact type match, so subclasses of IconTools are not forwarded the
        ' percentage.
        If mycontrol.GetType Is GetType(IconTools) Then
            myIconTools = CType(mycontrol, IconTools)
            myIconTools.sizing = value
        End If

    End Sub

    Private Sub IconHolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Keeps the tool strip behind the other controls.
        Me.myIconToolStrip.SendToBack()
    End Sub
End Class
