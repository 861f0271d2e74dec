' Client proxy for a SOAP user service with three operations, Login, Logoff and Get_By_Key, each
' offered as a blocking call, a Begin/End pair and an event-based Async method. Blocking and
' Begin/End calls pass through the base SoapHttpClientProtocol Invoke, BeginInvoke and EndInvoke.
' The Async overloads give InvokeAsync a cached callback, which wraps the base completion data in
' a per-operation EventArgs class. That class's Result properties rethrow any error or
' cancellation before they read the results array. The only shared state is a flag that records
' whether UseDefaultCredentials was set explicitly; the Url setter consults it so that moving from
' a localhost endpoint to another host drops default credentials only when they were switched on
' automatically.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace com.zensalio.www.WebUser
    
    ''' <summary>
    ''' The binding name and namespace declared here are the ones the SoapDocumentMethod attributes
    ''' on the operation methods below refer to through their request and response namespaces.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebUserSoap", [Namespace]:="http://tempuri.org/SSONet/ws_WebUser")>  _
    Public Class WebUser
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks are created on the first Async call of each operation and then
        ''' reused, so each proxy instance builds each delegate once.
        ''' </summary>
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LogoffOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_By_KeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the constructor found a
        ''' non-local URL. It is false only while the constructor's automatic localhost setting is
        ''' still in effect.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url setter rather than the base property, so the
            ' credential rule in that setter applies to this first assignment as well.
            Me.Url = ServiceUrl("https://www.zensalio.example/webservicenet/ws_WebUser.asmx")
            ' A localhost URL on port 1024 or above switches default credentials on automatically
            ' and leaves the flag false, so a later move to another URL can undo it. Any other URL
            ' sets the flag true, so the setter never changes credentials for this instance.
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
                ' Example: the proxy is built for localhost on port 8080, which turns credentials
                ' on and leaves the flag false, and Url is then set to a remote host. All three
                ' tests hold, so default credentials are turned off before the URL changes. If the
                ' caller had set UseDefaultCredentials at any point, the flag is true and that
                ' choice is kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag is not set; the shadowed
                    ' setter would mark it as explicit.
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
                ' Any assignment, even of the current value, fixes the setting so the Url setter
                ' no longer changes it.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        Public Event LogoffCompleted As LogoffCompletedEventHandler
        
        Public Event Get_By_KeyCompleted As Get_By_KeyCompletedEventHandler
        
        ''' <summary>
        ''' With document/literal wrapped style, the arguments are serialized by parameter name
        ''' inside an element named after the operation, in the request namespace. The SOAPAction
        ''' string must match the one the service binds to this operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_WebUser/Login", RequestNamespace:="http://tempuri.org/SSONet/ws_WebUser", ResponseNamespace:="http://tempuri.org/SSONet/ws_WebUser", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal strUserName As String, ByVal strPassword As String) As String
            ' Invoke finds the operation by the method name given and returns the response parts
            ' as an array whose element 0 is the return value. The argument array must follow the
            ' parameter order.
            Dim results() As Object = Me.Invoke("Login", New Object() {strUserName, strPassword})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' BeginLogin returns at once. EndLogin must receive the same IAsyncResult, and it then
        ''' yields the string or throws whatever the call raised.
        ''' </summary>
        Public Function BeginLogin(ByVal strUserName As String, ByVal strPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Login", New Object() {strUserName, strPassword}, callback, asyncState)
        End Function
        
        Public Function EndLogin(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LoginAsync(ByVal strUserName As String, ByVal strPassword As String)
            Me.LoginAsync(strUserName, strPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' The cached callback is handed to InvokeAsync, which calls it back with an
        ''' InvokeCompletedEventArgs when the request finishes. userState identifies this call for
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub LoginAsync(ByVal strUserName As String, ByVal strPassword As String, ByVal userState As Object)
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            Me.InvokeAsync("Login", New Object() {strUserName, strPassword}, Me.LoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            ' LoginCompletedEvent is the backing field Visual Basic generates for the
            ' LoginCompleted event. When no handler is attached, no arguments are built and the
            ' outcome of the call is discarded.
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_WebUser/Logoff", RequestNamespace:="http://tempuri.org/SSONet/ws_WebUser", ResponseNamespace:="http://tempuri.org/SSONet/ws_WebUser", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Logoff(ByRef strWebUserID As String) As Boolean
            Dim results() As Object = Me.Invoke("Logoff", New Object() {strWebUserID})
            strWebUserID = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The ID is passed ByVal here because no caller variable can be updated until EndLogoff,
        ''' which writes results(1) into its ByRef argument.
        ''' </summary>
        Public Function BeginLogoff(ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Logoff", New Object() {strWebUserID}, callback, asyncState)
        End Function
        
        Public Function EndLogoff(ByVal asyncResult As System.IAsyncResult, ByRef strWebUserID As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            strWebUserID = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub LogoffAsync(ByVal strWebUserID As String)
            Me.LogoffAsync(strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' With the event-based form, the ID returned by the service is available only through
        ''' LogoffCompletedEventArgs.strWebUserID.
        ''' </summary>
        Public Overloads Sub LogoffAsync(ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.LogoffOperationCompleted Is Nothing) Then
                Me.LogoffOperationCompleted = AddressOf Me.OnLogoffOperationCompleted
            End If
            Me.InvokeAsync("Logoff", New Object() {strWebUserID}, Me.LogoffOperationCompleted, userState)
        End Sub
        
        Private Sub OnLogoffOperationCompleted(ByVal arg As Object)
            ' Same handler check as for Login. The arguments keep the whole results array so that
            ' both the Boolean and the ID can be read.
            If (Not (Me.LogoffCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogoffCompleted(Me, New LogoffCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_WebUser/Get_By_Key", RequestNamespace:="http://tempuri.org/SSONet/ws_WebUser", ResponseNamespace:="http://tempuri.org/SSONet/ws_WebUser", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_By_Key(ByVal strID As String) As String
            ' The key is sent as the only argument, and the service's string reply is element 0 of
            ' the results.
            Dim results() As Object = Me.Invoke("Get_By_Key", New Object() {strID})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGet_By_Key(ByVal strID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_By_Key", New Object() {strID}, callback, asyncState)
        End Function
        
        Public Function EndGet_By_Key(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Get_By_KeyAsync(ByVal strID As String)
            Me.Get_By_KeyAsync(strID, Nothing)
        End Sub
        
        Public Overloads Sub Get_By_KeyAsync(ByVal strID As String, ByVal userState As Object)
            ' Same lazy creation and reuse of the completion callback as for the other two
            ' operations.
            If (Me.Get_By_KeyOperationCompleted Is Nothing) Then
                Me.Get_By_KeyOperationCompleted = AddressOf Me.OnGet_By_KeyOperationCompleted
            End If
            Me.InvokeAsync("Get_By_Key", New Object() {strID}, Me.Get_By_KeyOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_By_KeyOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached. Otherwise the completion data
            ' is dropped.
            If (Not (Me.Get_By_KeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_By_KeyCompleted(Me, New Get_By_KeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending Async call that was started with an equal userState. Its completed
        ''' event then reports Cancelled, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only when the host is localhost, compared without regard to case, and the
        ''' port is 1024 or above. For example, localhost on port 8080 gives true, localhost on the
        ''' default HTTP port 80 gives false, and any other host gives false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Null or empty input returns false before the Uri constructor runs. A malformed
                ' non-empty string reaches that constructor and makes it throw UriFormatException.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw response parts from the completed call. They are read only through Result, which
        ''' first rethrows any error or cancellation.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
                ' cancelled, or a TargetInvocationException that wraps the call's error. Only a
                ' successful call reaches the array index.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LogoffCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Logoff's Boolean return value, at index 0 of the results.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' The ID the service sent back for the ByRef parameter, read from index 1. It is guarded
        ''' the same way as Result.
        ''' </summary>
        Public ReadOnly Property strWebUserID() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Get_By_KeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The string returned for the key, at index 0. It is guarded against error and
        ''' cancellation like the other Result properties.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace

Namespace com.zensalio.www.Account
    
    ''' <summary>
    ''' A completion delegate with the sender-plus-arguments signature of the event-based async
    ''' pattern. Every delegate in these namespaces follows this shape.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_ByUpdateDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As Get_ByUpdateDateTimeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_ByEmptyEditSequenceCompletedEventHandler(ByVal sender As Object, ByVal e As Get_ByEmptyEditSequenceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_PaymentTypesCompletedEventHandler(ByVal sender As Object, ByVal e As Get_PaymentTypesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ResetEditSequenceCompletedEventHandler(ByVal sender As Object, ByVal e As ResetEditSequenceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveCompletedEventHandler(ByVal sender As Object, ByVal e As SaveCompletedEventArgs)
End Namespace

Namespace com.zensalio.www.Order
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_Order_Item_TypesCompletedEventHandler(ByVal sender As Object, ByVal e As Get_Order_Item_TypesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_OrdersByUpdateDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As Get_OrdersByUpdateDateTimeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_OrdersByEmptyEditSequenceCompletedEventHandler(ByVal sender As Object, ByVal e As Get_OrdersByEmptyEditSequenceCompletedEventArgs)
    
    ''' <summary>
    ''' Account declares delegates with these same names. The separate namespaces keep the two sets
    ''' of types distinct.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ResetEditSequenceCompletedEventHandler(ByVal sender As Object, ByVal e As ResetEditSequenceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveCompletedEventHandler(ByVal sender As Object, ByVal e As SaveCompletedEventArgs)
End Namespace

Namespace com.zensalio.www.Pilot
    
    ''' <summary>
    ''' The Pilot namespace declares completion delegates for its own set of operations, in the same
    ''' shape as the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_UpdateDateTimeCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_UpdateDateTimeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_ForeignKeyCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_ForeignKeyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_ForeignKey_ELDELIXCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_ForeignKey_ELDELIXCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_EmptyEditSequenceCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_EmptyEditSequenceCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_EmptyEditSequence_ELDELIXCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_EmptyEditSequence_ELDELIXCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveCompletedEventHandler(ByVal sender As Object, ByVal e As SaveCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveELDELIXCompletedEventHandler(ByVal sender As Object, ByVal e As SaveELDELIXCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveListCompletedEventHandler(ByVal sender As Object, ByVal e As SaveListCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveListELDELIXCompletedEventHandler(ByVal sender As Object, ByVal e As SaveListELDELIXCompletedEventArgs)
End Namespace

Namespace com.zensalio.www.WebUser
    
    ''' <summary>
    ''' The type of the LoginCompleted event, which OnLoginOperationCompleted raises with a
    ''' LoginCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)
    
    ''' <summary>
    ''' The type of the LogoffCompleted event. Handlers read both the Boolean result and the
    ''' returned ID from its arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub LogoffCompletedEventHandler(ByVal sender As Object, ByVal e As LogoffCompletedEventArgs)
    
    ''' <summary>
    ''' The type of the Get_By_KeyCompleted event, which OnGet_By_KeyOperationCompleted raises.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_KeyCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_KeyCompletedEventArgs)
End Namespace
