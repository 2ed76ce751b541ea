' Stands in for the VSTO runtime (Microsoft.VisualStudio.Tools.Applications.Runtime, Microsoft.Office.Tools,
' Microsoft.Office.Tools.Excel): the start-up interfaces the host implements and drives, the add-in base
' class and the custom task panes. The host's IHostItemProvider hands over the Excel Application for
' "Microsoft.Office.Interop.Excel.Application" and its own window for "System.Windows.Forms.Control".
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Office.Core

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    Public Interface IRuntimeServiceProvider
        Function GetService(serviceType As Type) As Object
    End Interface

    Public Interface IHostItemProvider
        Sub GetHostObject(primaryType As String, primaryCookie As String, ByRef hostObject As Object)
    End Interface

    Public Interface ICachedDataProvider
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(hostItem As Object)
        Sub StartCaching(hostItem As Object, memberName As String)
        Sub StopCaching(hostItem As Object, memberName As String)
        Function IsCached(hostItem As Object, memberName As String) As Boolean
        Function NeedsFill(hostItem As Object, memberName As String) As Boolean
    End Interface

    Public Interface IStartup
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
    End Interface

    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute
        Public ReadOnly Property Index As Integer

        Public Sub New(index As Integer)
            Me.Index = index
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Tools

    Public Class AddIn
        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler
        Private ReadOnly host As Control

        Public Sub New(hostItemProvider As IHostItemProvider, runtimeCallback As IRuntimeServiceProvider, primaryCookie As String, container As Object, identifier As String)
            host = HostWindow(hostItemProvider, primaryCookie)
        End Sub

        Friend Shared Function HostWindow(provider As IHostItemProvider, cookie As String) As Control
            Dim window As Object = Nothing
            provider.GetHostObject(GetType(Control).FullName, cookie, window)
            Return CType(window, Control)
        End Function

        ''' <summary>The host window lays out what the add-in adds during initialization in one go.</summary>
        Public Sub BeginInit()
            host.SuspendLayout()
        End Sub

        Public Sub EndInit()
            host.ResumeLayout()
        End Sub

        Public Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Public Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Function RequestService(serviceGuid As Guid) As Object
            Return Nothing
        End Function

        ''' <summary>Not VSTO's: the host asks the add-in for a service here (IRibbonExtensibility), as
        ''' Office does.</summary>
        Public Function GetService(serviceGuid As Guid) As Object
            Return RequestService(serviceGuid)
        End Function
    End Class

    Public Class CustomTaskPaneCollection
        Implements IDisposable
        Private ReadOnly host As Control, panes As New List(Of CustomTaskPane)

        Public Sub New(hostItemProvider As IHostItemProvider, runtimeCallback As IRuntimeServiceProvider, primaryCookie As String, container As Object, identifier As String)
            host = AddIn.HostWindow(hostItemProvider, primaryCookie)
        End Sub

        Public Sub BeginInit()
            host.SuspendLayout()
        End Sub

        Public Sub EndInit()
            host.ResumeLayout()
        End Sub

        ''' <summary>Puts control into the host window, hidden until the pane's Visible is set.</summary>
        Public Function Add(control As UserControl, title As String) As CustomTaskPane
            Dim pane As New CustomTaskPane(control, title)
            panes.Add(pane)
            host.Controls.Add(control)
            Return pane
        End Function

        ''' <summary>Removes the panes' controls from the host window.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each pane In panes
                pane.Control.Dispose()
            Next
            panes.Clear()
        End Sub
    End Class

    Public Class CustomTaskPane
        Public Event VisibleChanged As EventHandler
        Public ReadOnly Property Control As UserControl
        Public ReadOnly Property Title As String
        Private side As MsoCTPDockPosition, shown As Boolean

        Friend Sub New(control As UserControl, title As String)
            Me.Control = control
            Me.Title = title
            control.Visible = False
            DockPosition = MsoCTPDockPosition.msoCTPDockPositionRight
        End Sub

        ''' <summary>Docks the control on that side of the host window.</summary>
        Public Property DockPosition As MsoCTPDockPosition
            Get
                Return side
            End Get
            Set(value As MsoCTPDockPosition)
                side = value
                Control.Dock = {DockStyle.Left, DockStyle.Top, DockStyle.Right, DockStyle.Bottom}(value)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return Control.Height
            End Get
            Set(value As Integer)
                Control.Height = value
            End Set
        End Property

        ''' <summary>Shows or hides the control and raises VisibleChanged when that changes.</summary>
        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(value As Boolean)
                If value = shown Then Return
                shown = value
                Control.Visible = value
                RaiseEvent VisibleChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Excel

    Public NotInheritable Class ExcelLocale1033Proxy
        ''' <summary>Excel here reads and writes every formula in the en-US form already, so the object
        ''' itself serves.</summary>
        Public Shared Function Wrap(type As Type, instance As Object) As Object
            Return instance
        End Function
    End Class

End Namespace
