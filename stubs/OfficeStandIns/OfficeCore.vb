' Stands in for Office's shared library (Microsoft.Office.Core): the command bars the 2003 add-in adds
' (the host draws them as tool strips), the ribbon interfaces of the 2007 add-in, task-pane dock
' positions and Excel's help search.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Core

    Public Enum MsoButtonState
        msoButtonUp = 0
        msoButtonDown = -1
    End Enum

    Public Enum MsoControlType
        msoControlButton = 1
    End Enum

    Public Enum MsoBarPosition
        msoBarTop = 1
    End Enum

    Public Enum MsoButtonStyle
        msoButtonCaption = 2
    End Enum

    Public Enum MsoCTPDockPosition
        msoCTPDockPositionLeft = 0
        msoCTPDockPositionTop = 1
        msoCTPDockPositionRight = 2
        msoCTPDockPositionBottom = 3
    End Enum

    <Guid("000C0396-0000-0000-C000-000000000046")>
    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
    End Interface

    Public Class CommandBars
        Private ReadOnly list As New List(Of CommandBar)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As CommandBar
            Get
                Return list(Index - 1)
            End Get
        End Property

        ''' <summary>Bars sit at the top; MenuBar and Temporary change nothing, as no bar outlives the host.</summary>
        Public Function Add(Optional Name As String = "", Optional Position As MsoBarPosition = MsoBarPosition.msoBarTop, Optional MenuBar As Boolean = False, Optional Temporary As Boolean = False) As CommandBar
            Dim bar As New CommandBar(list, Name)
            list.Add(bar)
            Return bar
        End Function
    End Class

    Public Class CommandBar
        Private ReadOnly bars As List(Of CommandBar)
        Public ReadOnly Property Name As String
        Public ReadOnly Property Controls As New CommandBarControls
        Public Property Visible As Boolean

        Friend Sub New(bars As List(Of CommandBar), barName As String)
            Me.bars = bars
            Name = barName
        End Sub

        Public Sub Delete()
            bars.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarControls
        Private ReadOnly list As New List(Of CommandBarButton)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As CommandBarButton
            Get
                Return list(Index - 1)
            End Get
        End Property

        ''' <summary>Buttons are the only controls here.</summary>
        Public Function Add(Optional Type As MsoControlType = MsoControlType.msoControlButton) As CommandBarButton
            Dim button As New CommandBarButton
            list.Add(button)
            Return button
        End Function
    End Class

    Public Class CommandBarButton
        Public Event Click(Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)
        Public Property Caption As String
        Public Property Style As MsoButtonStyle
        Public Property State As MsoButtonState

        ''' <summary>Presses the button, as a click on it in the host's tool strip does.</summary>
        Public Sub Execute()
            Dim cancel As Boolean
            RaiseEvent Click(Me, cancel)
        End Sub
    End Class

    ''' <summary>Excel's help search: keeps the topic asked for and tells the host to show it.</summary>
    Public Class Assistance
        Public Event HelpShown(Topic As String)
        Public ReadOnly Property LastTopic As String

        Public Sub SearchHelp(Query As String, Optional Scope As String = "")
            _LastTopic = Query
            RaiseEvent HelpShown(Query)
        End Sub
    End Class

End Namespace
