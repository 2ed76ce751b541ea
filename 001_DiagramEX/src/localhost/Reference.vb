' Calls a remote SOAP operation, Version, which sends one XmlNode and returns one XmlNode, either
' blocking through Invoke or in the background through InvokeAsync. The background path routes
' completion through OnVersionOperationCompleted, which raises VersionCompleted with a
' VersionCompletedEventArgs whose Result reads the first returned object. The endpoint comes from
' application settings at construction. A flag records whether default credentials were chosen by
' the caller or only implied by a local endpoint, so that a later Url change can drop the implied
' ones.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml

Namespace localhost
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UpdateCheckerSoap", [Namespace]:="http://PeldaRel.com/")>  _
    Public Class UpdateChecker
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first VersionAsync call and reused by every later call, so all background
        ''' completions share one delegate.
        ''' </summary>
        Private VersionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on by the constructor for a local
        ''' endpoint; any assignment through UseDefaultCredentials makes it True, and from then on
        ''' Url changes leave credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.DiagramEX_localhost_UpdateChecker
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: moving from localhost:8080 to a remote host while the flag is False
                ' turns default credentials off; if the caller set them, or either URL fails the
                ' local test, they stay as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event VersionCompleted As VersionCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://PeldaRel.com/Version", RequestNamespace:="http://PeldaRel.com/", ResponseNamespace:="http://PeldaRel.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Version(ByVal myXMLDocSent As System.Xml.XmlNode) As System.Xml.XmlNode
            ' Invoke returns the response parts as an object array, and index 0 holds the single
            ' XmlNode response.
            Dim results() As Object = Me.Invoke("Version", New Object() {myXMLDocSent})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        Public Overloads Sub VersionAsync(ByVal myXMLDocSent As System.Xml.XmlNode)
            Me.VersionAsync(myXMLDocSent, Nothing)
        End Sub
        
        Public Overloads Sub VersionAsync(ByVal myXMLDocSent As System.Xml.XmlNode, ByVal userState As Object)
            If (Me.VersionOperationCompleted Is Nothing) Then
                Me.VersionOperationCompleted = AddressOf Me.OnVersionOperationCompleted
            End If
            ' userState comes back in the completion arguments and is the key CancelAsync uses to
            ' find this call.
            Me.InvokeAsync("Version", New Object() {myXMLDocSent}, Me.VersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersionOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the completion is dropped without casting or raising
            ' anything.
            If (Not (Me.VersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VersionCompleted(Me, New VersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not a valid absolute URI makes this constructor throw instead of
            ' returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Local means the host equals localhost, ignoring case, and the port is at least 1024;
            ' localhost:8080 passes, while localhost:80 fails.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class VersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response parts copied from InvokeCompletedEventArgs; only index 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Xml.XmlNode
            Get
                ' Throws if the call failed or was cancelled, so Result is reached only after a
                ' successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Xml.XmlNode)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub VersionCompletedEventHandler(ByVal sender As Object, ByVal e As VersionCompletedEventArgs)
    
End Namespace
