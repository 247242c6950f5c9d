Option Strict On
Option Explicit On


Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZSINVO
    
    ''' <summary>
    ''' Acts as a SOAP client for a remote invoice-issuing endpoint with a single operation,
    ''' eiInterface, which sends one string and returns one string. The call runs either
    ''' synchronously through Invoke or asynchronously through InvokeAsync, which raises a
    ''' completion event. The constructor reads the endpoint address from application settings. Url
    ''' and UseDefaultCredentials shadow the base properties: default credentials switched on
    ''' automatically for a localhost address are switched off again when Url moves to a non-local
    ''' address, unless the caller set them. Async results pass through
    ''' OneiInterfaceOperationCompleted into eiInterfaceCompletedEventArgs, whose Result rethrows
    ''' any call error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SajtIssueInvoiceServiceSoap11Binding", [Namespace]:="http://service.sl.shdzfp.sajt")>  _
    Public Class SajtIssueInvoiceService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate, created lazily on the first async call and reused for every later
        ''' call.
        ''' </summary>
        Private eiInterfaceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on automatically for a localhost
        ''' address; the Url setter reverts credentials only in that state.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url setter rather than directly on the base.
            Me.Url = Global.ObneNia.My.MySettings.Default.ObneNia_ZSINVO_SajtIssueInvoiceService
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
                ' All three must hold: the old address is local, the caller never set credentials,
                ' and the new address is not local. Moving from localhost:8080 to a remote host
                ' clears them; moving between two localhost ports keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written on the base so the flag stays False.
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
                ' Any assignment, even of the current value, marks the setting as the caller's, so
                ' later Url changes leave it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event eiInterfaceCompleted As eiInterfaceCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:eiInterface", RequestNamespace:="http://service.sl.shdzfp.sajt", ResponseNamespace:="http://service.sl.shdzfp.sajt", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function eiInterface(<System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal in0 As String) As <System.Xml.Serialization.XmlElementAttribute("return", IsNullable:=true)> String
            ' Invoke sends in0 as the wrapped request element and returns the response parts; this
            ' operation has one part, the nullable "return" element.
            Dim results() As Object = Me.Invoke("eiInterface", New Object() {in0})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub eiInterfaceAsync(ByVal in0 As String)
            Me.eiInterfaceAsync(in0, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub eiInterfaceAsync(ByVal in0 As String, ByVal userState As Object)
            If (Me.eiInterfaceOperationCompleted Is Nothing) Then
                Me.eiInterfaceOperationCompleted = AddressOf Me.OneiInterfaceOperationCompleted
            End If
            ' userState is handed back in the event args and is the key CancelAsync uses to cancel
            ' this call.
            Me.InvokeAsync("eiInterface", New Object() {in0}, Me.eiInterfaceOperationCompleted, userState)
        End Sub
        
        Private Sub OneiInterfaceOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing delegate so no event args are built when no handler is
            ' attached.
            If (Not (Me.eiInterfaceCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync delivers InvokeCompletedEventArgs to this
                ' callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent eiInterfaceCompleted(Me, New eiInterfaceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for host "localhost" in any letter case on a port of 1024 or higher;
        ''' Nothing or String.Empty gives False, and a malformed or relative string makes the Uri
        ''' constructor throw.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class eiInterfaceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response parts of the call; only index 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws before the results are touched: a failed call rethrows its error wrapped
                ' in TargetInvocationException, and a cancelled call throws
                ' InvalidOperationException.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub eiInterfaceCompletedEventHandler(ByVal sender As Object, ByVal e As eiInterfaceCompletedEventArgs)
    
End Namespace
