Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace dalmemex.www
    
    ''' <summary>
    ''' SOAP client proxy. Each remote operation has a synchronous method that calls Invoke and
    ''' waits, plus two Async overloads that call InvokeAsync with a callback created on first use;
    ''' that callback raises the matching Completed event with the result wrapped in an event-args
    ''' class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="pw_wsSoap", [Namespace]:="http://www.dalmemex.com/ws/")>  _
    Public Class pw_ws
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks are created on the first asynchronous call of each operation and
        ''' reused for every later call.
        ''' </summary>
        Private RevisionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private VersionCompletaMasFechaOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ListaRevisionesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was chosen by the caller; the Url setter only
        ''' reverts automatically granted credentials while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint address comes from the application settings, so it can be changed
            ' without rebuilding.
            Me.Url = My.MySettings.Default.NetPwInterno_dalmemex_www_pw_ws
            ' A localhost address on a port of 1024 or above gets default credentials
            ' automatically, marked as not explicit so a later move to a remote Url can undo it;
            ' any other address is marked explicit and the Url setter never touches its
            ' credentials.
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
                ' Default credentials are switched off only when all three hold: the current Url
                ' is local, the caller never set them, and the new Url is not local. For example,
                ' moving from localhost on port 8080 to a remote host turns them off, while moving
                ' between two local ports leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base Url is assigned after the check because the check must read the old
                ' value.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting credentials through this property marks the choice as explicit, so later Url
        ''' changes no longer override it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event RevisionCompleted As RevisionCompletedEventHandler
        
        '''<remarks/>
        Public Event VersionCompletaMasFechaCompleted As VersionCompletaMasFechaCompletedEventHandler
        
        '''<remarks/>
        Public Event ListaRevisionesCompleted As ListaRevisionesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dalmemex.com/ws/Revision", RequestNamespace:="http://www.dalmemex.com/ws/", ResponseNamespace:="http://www.dalmemex.com/ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Revision(ByVal Version As String) As String
            ' Invoke sends the request, blocks until the reply arrives and returns the response
            ' values; element 0 is the operation's return value.
            Dim results() As Object = Me.Invoke("Revision", New Object() {Version})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RevisionAsync(ByVal Version As String)
            ' Starts the call with no user state, so this call cannot be told apart from others in
            ' the completion event or cancelled individually.
            Me.RevisionAsync(Version, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RevisionAsync(ByVal Version As String, ByVal userState As Object)
            If (Me.RevisionOperationCompleted Is Nothing) Then
                Me.RevisionOperationCompleted = AddressOf Me.OnRevisionOperationCompleted
            End If
            ' The userState is passed back in the completion event and is the key CancelAsync uses
            ' to cancel this particular call.
            Me.InvokeAsync("Revision", New Object() {Version}, Me.RevisionOperationCompleted, userState)
        End Sub
        
        Private Sub OnRevisionOperationCompleted(ByVal arg As Object)
            ' RevisionCompletedEvent is the backing field Visual Basic generates for the event;
            ' when no handler is attached, the result is dropped silently.
            If (Not (Me.RevisionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and cancellation are carried in the event args instead of being thrown
                ' here; they surface only when a handler reads Result.
                RaiseEvent RevisionCompleted(Me, New RevisionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dalmemex.com/ws/VersionCompletaMasFecha", RequestNamespace:="http://www.dalmemex.com/ws/", ResponseNamespace:="http://www.dalmemex.com/ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VersionCompletaMasFecha(ByVal Version As String) As String
            ' Same pattern as Revision: blocks until the reply arrives and returns element 0 as a
            ' string.
            Dim results() As Object = Me.Invoke("VersionCompletaMasFecha", New Object() {Version})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VersionCompletaMasFechaAsync(ByVal Version As String)
            Me.VersionCompletaMasFechaAsync(Version, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VersionCompletaMasFechaAsync(ByVal Version As String, ByVal userState As Object)
            If (Me.VersionCompletaMasFechaOperationCompleted Is Nothing) Then
                Me.VersionCompletaMasFechaOperationCompleted = AddressOf Me.OnVersionCompletaMasFechaOperationCompleted
            End If
            Me.InvokeAsync("VersionCompletaMasFecha", New Object() {Version}, Me.VersionCompletaMasFechaOperationCompleted, userState)
        End Sub
        
        Private Sub OnVersionCompletaMasFechaOperationCompleted(ByVal arg As Object)
            ' With no handler attached to VersionCompletaMasFechaCompleted, the completed result
            ' is discarded.
            If (Not (Me.VersionCompletaMasFechaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VersionCompletaMasFechaCompleted(Me, New VersionCompletaMasFechaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.dalmemex.com/ws/ListaRevisiones", RequestNamespace:="http://www.dalmemex.com/ws/", ResponseNamespace:="http://www.dalmemex.com/ws/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListaRevisiones(ByVal Version As String, ByVal Sector As String, ByVal RevisionActual As String) As System.Data.DataSet
            ' The three arguments are sent in this order under the parameter names declared above;
            ' the reply's first value is a DataSet.
            Dim results() As Object = Me.Invoke("ListaRevisiones", New Object() {Version, Sector, RevisionActual})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ListaRevisionesAsync(ByVal Version As String, ByVal Sector As String, ByVal RevisionActual As String)
            Me.ListaRevisionesAsync(Version, Sector, RevisionActual, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ListaRevisionesAsync(ByVal Version As String, ByVal Sector As String, ByVal RevisionActual As String, ByVal userState As Object)
            If (Me.ListaRevisionesOperationCompleted Is Nothing) Then
                Me.ListaRevisionesOperationCompleted = AddressOf Me.OnListaRevisionesOperationCompleted
            End If
            Me.InvokeAsync("ListaRevisiones", New Object() {Version, Sector, RevisionActual}, Me.ListaRevisionesOperationCompleted, userState)
        End Sub
        
        Private Sub OnListaRevisionesOperationCompleted(ByVal arg As Object)
            ' With no handler attached to ListaRevisionesCompleted, the DataSet returned by the
            ' service is discarded.
            If (Not (Me.ListaRevisionesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListaRevisionesCompleted(Me, New ListaRevisionesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call started with the same userState object; that
            ' call then completes with its Cancelled flag set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the host is "localhost", compared without regard to case, and the
        ''' port is 1024 or higher; a Nothing or empty Url gives False. For example, localhost on
        ''' port 80 gives False, while localhost on port 8080 gives True. A Url that is not absolute
        ''' makes the Uri constructor throw.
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
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub RevisionCompletedEventHandler(ByVal sender As Object, ByVal e As RevisionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RevisionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response values from the completed call; element 0 is the operation's
        ''' return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, namely the proxy's completion callback, creates
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws when the call failed or was cancelled, so
                ' Result never returns a value from an unsuccessful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub VersionCompletaMasFechaCompletedEventHandler(ByVal sender As Object, ByVal e As VersionCompletaMasFechaCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class VersionCompletaMasFechaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws first if the call failed or was cancelled, then returns the string reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub ListaRevisionesCompletedEventHandler(ByVal sender As Object, ByVal e As ListaRevisionesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ListaRevisionesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws first if the call failed or was cancelled, then returns the DataSet
                ' reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
End Namespace
