' A SOAP client for a scheduling service with four operations. Get_By_ID and Get_ForTotalFBO
' return a DataSet, while SaveSetConfirmedForTotalFBO and SaveForTotalFBO send a DataSet and
' return a Boolean. Each operation can be called three ways: blocking through Invoke, through a
' Begin/End pair around BeginInvoke and EndInvoke, or through an Async method whose completion
' flows through a cached SendOrPostCallback and a private On...OperationCompleted handler. That
' handler raises a public Completed event carrying one of the result classes at the end of the
' file. The shadowed Url and UseDefaultCredentials properties share one flag, so default
' credentials turned on for a local address are dropped when the address moves elsewhere unless
' the caller chose them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.zensalio.www.Schedule
    
    ''' <summary>
    ''' The binding namespace is the same one used as request and response namespace on each method
    ''' below, so all four operations are written and read under it.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="ScheduleSoap", [Namespace]:="http://tempuri.org/SSONet/ws_Schedule"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Schedule
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks for the four Async methods; each stays Nothing until its method
        ''' first runs, then is created once and reused for every later call.
        ''' </summary>
        Private Get_By_IDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_ForTotalFBOOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveSetConfirmedForTotalFBOOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveForTotalFBOOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only after the constructor has turned on default credentials for a local address;
        ''' while False, moving Url to a non-local address turns those credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below rather than the base
            ' property directly.
            Me.Url = ServiceUrl("https://www.zensalio.com/webservicenet/ws_Schedule.asmx")
            ' Default credentials are turned on only for a localhost address on port 1024 or
            ' higher. The flag is reset to False after that because the UseDefaultCredentials
            ' setter has just set it to True, and leaving it True would stop the Url setter from
            ' turning the credentials off later.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other address the choice counts as already made, so later Url changes
                ' never alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Both tests on the old address read MyBase.Url before it is overwritten below.
                ' Example: the constructor turned on credentials for localhost on port 8080, the
                ' flag is False, and the new value is a remote https address, so all three tests
                ' pass and credentials are switched off.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Written to the base property so the flag stays False; going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored whatever the credential decision was.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the caller made an explicit choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once True, the Url setter no longer changes credentials on its own.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event Get_By_IDCompleted As Get_By_IDCompletedEventHandler
        
        '''<remarks/>
        Public Event Get_ForTotalFBOCompleted As Get_ForTotalFBOCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveSetConfirmedForTotalFBOCompleted As SaveSetConfirmedForTotalFBOCompletedEventHandler
        
        '''<remarks/>
        Public Event SaveForTotalFBOCompleted As SaveForTotalFBOCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Schedule/Get_By_ID", RequestNamespace:="http://tempuri.org/SSONet/ws_Schedule", ResponseNamespace:="http://tempuri.org/SSONet/ws_Schedule", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_By_ID(ByVal lngID As Long, ByVal strWebUserID As String) As System.Data.DataSet
            ' Arguments go in the order of the operation's parameters. With wrapped literal style
            ' the parameter names become XML element names, so renaming lngID or strWebUserID
            ' changes the request. The call blocks until the reply arrives and throws on a SOAP
            ' fault or transport error.
            Dim results() As Object = Me.Invoke("Get_By_ID", New Object() {lngID, strWebUserID})
            ' results(0) holds the return value as read from the reply; a Nothing value passes
            ' through the cast as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGet_By_ID(ByVal lngID As Long, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking; callback runs when it finishes, and
            ' asyncState comes back on the returned IAsyncResult.
            Return Me.BeginInvoke("Get_By_ID", New Object() {lngID, strWebUserID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGet_By_ID(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Must receive the IAsyncResult from BeginGet_By_ID; it waits if the call is still
            ' running and rethrows any failure here rather than in the callback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Get_By_IDAsync(ByVal lngID As Long, ByVal strWebUserID As String)
            ' Calls started this way carry Nothing as their state, so a Completed handler cannot
            ' tell them apart by UserState.
            Me.Get_By_IDAsync(lngID, strWebUserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Get_By_IDAsync(ByVal lngID As Long, ByVal strWebUserID As String, ByVal userState As Object)
            ' Creating the delegate lazily and caching it gives every call the same callback
            ' instead of a new one per call.
            If (Me.Get_By_IDOperationCompleted Is Nothing) Then
                Me.Get_By_IDOperationCompleted = AddressOf Me.OnGet_By_IDOperationCompleted
            End If
            ' Returns at once; the outcome reaches OnGet_By_IDOperationCompleted through the
            ' cached callback, with userState carried through untouched.
            Me.InvokeAsync("Get_By_ID", New Object() {lngID, strWebUserID}, Me.Get_By_IDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_By_IDOperationCompleted(ByVal arg As Object)
            ' Get_By_IDCompletedEvent is the event's hidden backing field. When no handler is
            ' attached, the outcome is dropped without building an args object, so a failure goes
            ' unseen.
            If (Not (Me.Get_By_IDCompletedEvent) Is Nothing) Then
                ' The callback's argument is the InvokeCompletedEventArgs holding the raw results,
                ' error, cancel flag and state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results may be unusable when Error is set or the call was cancelled; the args
                ' object defers that check to its Result property.
                RaiseEvent Get_By_IDCompleted(Me, New Get_By_IDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Schedule/Get_ForTotalFBO", RequestNamespace:="http://tempuri.org/SSONet/ws_Schedule", ResponseNamespace:="http://tempuri.org/SSONet/ws_Schedule", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_ForTotalFBO(ByVal strStartDateTime As String, ByVal strEndDateTime As String, ByVal blnDispatch As Boolean, ByVal strWebUserID As String) As System.Data.DataSet
            ' Start and end are passed on as strings unchanged; no date parsing or checking
            ' happens on this side, and blnDispatch travels as a Boolean element.
            Dim results() As Object = Me.Invoke("Get_ForTotalFBO", New Object() {strStartDateTime, strEndDateTime, blnDispatch, strWebUserID})
            ' The reply's first element is the DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Function BeginGet_ForTotalFBO(ByVal strStartDateTime As String, ByVal strEndDateTime As String, ByVal blnDispatch As Boolean, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same four arguments in the same order as the blocking call, plus the callback and
            ' state for the IAsyncResult.
            Return Me.BeginInvoke("Get_ForTotalFBO", New Object() {strStartDateTime, strEndDateTime, blnDispatch, strWebUserID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGet_ForTotalFBO(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            ' Pass the IAsyncResult from BeginGet_ForTotalFBO; a failed call throws here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Get_ForTotalFBOAsync(ByVal strStartDateTime As String, ByVal strEndDateTime As String, ByVal blnDispatch As Boolean, ByVal strWebUserID As String)
            ' Forwards with Nothing as userState.
            Me.Get_ForTotalFBOAsync(strStartDateTime, strEndDateTime, blnDispatch, strWebUserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Get_ForTotalFBOAsync(ByVal strStartDateTime As String, ByVal strEndDateTime As String, ByVal blnDispatch As Boolean, ByVal strWebUserID As String, ByVal userState As Object)
            ' First use creates the shared completion callback; later calls reuse it.
            If (Me.Get_ForTotalFBOOperationCompleted Is Nothing) Then
                Me.Get_ForTotalFBOOperationCompleted = AddressOf Me.OnGet_ForTotalFBOOperationCompleted
            End If
            ' The argument array must match the blocking version, or the service receives
            ' differently named or ordered values.
            Me.InvokeAsync("Get_ForTotalFBO", New Object() {strStartDateTime, strEndDateTime, blnDispatch, strWebUserID}, Me.Get_ForTotalFBOOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_ForTotalFBOOperationCompleted(ByVal arg As Object)
            ' Skips building the args object when nobody subscribed to Get_ForTotalFBOCompleted.
            If (Not (Me.Get_ForTotalFBOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are copied as given, so a handler must check them before
                ' reading Result.
                RaiseEvent Get_ForTotalFBOCompleted(Me, New Get_ForTotalFBOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Schedule/SaveSetConfirmedForTotalFBO", RequestNamespace:="http://tempuri.org/SSONet/ws_Schedule", ResponseNamespace:="http://tempuri.org/SSONet/ws_Schedule", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveSetConfirmedForTotalFBO(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            ' The DataSet is serialized into the request as it stands, together with the user ID.
            ' The Boolean reply comes from the first result element, where Nothing would convert
            ' to False.
            Dim results() As Object = Me.Invoke("SaveSetConfirmedForTotalFBO", New Object() {objDS, strWebUserID})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveSetConfirmedForTotalFBO(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the save without waiting; the outcome is read through
            ' EndSaveSetConfirmedForTotalFBO.
            Return Me.BeginInvoke("SaveSetConfirmedForTotalFBO", New Object() {objDS, strWebUserID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveSetConfirmedForTotalFBO(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows the failure of the save, so a thrown exception here differs from a False
            ' reply.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveSetConfirmedForTotalFBOAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String)
            ' Forwards with Nothing as userState; such saves cannot be singled out later by
            ' CancelAsync with a state object.
            Me.SaveSetConfirmedForTotalFBOAsync(objDS, strWebUserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveSetConfirmedForTotalFBOAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal userState As Object)
            ' The completion callback is built once and shared by every
            ' SaveSetConfirmedForTotalFBOAsync call.
            If (Me.SaveSetConfirmedForTotalFBOOperationCompleted Is Nothing) Then
                Me.SaveSetConfirmedForTotalFBOOperationCompleted = AddressOf Me.OnSaveSetConfirmedForTotalFBOOperationCompleted
            End If
            ' The DataSet reference is handed to the request while it is still pending, so
            ' changing it before completion may change what is sent.
            Me.InvokeAsync("SaveSetConfirmedForTotalFBO", New Object() {objDS, strWebUserID}, Me.SaveSetConfirmedForTotalFBOOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveSetConfirmedForTotalFBOOperationCompleted(ByVal arg As Object)
            ' With no subscriber the save still runs, but its outcome, including any error, is
            ' discarded.
            If (Not (Me.SaveSetConfirmedForTotalFBOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw outcome so the handler reads the Boolean through Result, which
                ' throws first on error or cancellation.
                RaiseEvent SaveSetConfirmedForTotalFBOCompleted(Me, New SaveSetConfirmedForTotalFBOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Schedule/SaveForTotalFBO", RequestNamespace:="http://tempuri.org/SSONet/ws_Schedule", ResponseNamespace:="http://tempuri.org/SSONet/ws_Schedule", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveForTotalFBO(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            ' Sends the DataSet and user ID in that order and blocks for the Boolean reply.
            Dim results() As Object = Me.Invoke("SaveForTotalFBO", New Object() {objDS, strWebUserID})
            ' A Nothing first element would convert to False here.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveForTotalFBO(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of SaveForTotalFBO; callback fires when the reply or failure
            ' arrives.
            Return Me.BeginInvoke("SaveForTotalFBO", New Object() {objDS, strWebUserID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveForTotalFBO(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Completes the call started by BeginSaveForTotalFBO and rethrows its failure.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveForTotalFBOAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String)
            ' Forwards with Nothing as userState.
            Me.SaveForTotalFBOAsync(objDS, strWebUserID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveForTotalFBOAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal userState As Object)
            ' Lazily creates the shared callback, the same way as for the other operations.
            If (Me.SaveForTotalFBOOperationCompleted Is Nothing) Then
                Me.SaveForTotalFBOOperationCompleted = AddressOf Me.OnSaveForTotalFBOOperationCompleted
            End If
            ' Returns immediately; the result reaches SaveForTotalFBOCompleted through
            ' OnSaveForTotalFBOOperationCompleted.
            Me.InvokeAsync("SaveForTotalFBO", New Object() {objDS, strWebUserID}, Me.SaveForTotalFBOOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveForTotalFBOOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached to SaveForTotalFBOCompleted.
            If (Not (Me.SaveForTotalFBOCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled saves still raise the event, with Cancelled True, so reading Result
                ' there throws.
                RaiseEvent SaveForTotalFBOCompleted(Me, New SaveForTotalFBOCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending Async call started with this same userState object; its
            ' Completed event still fires, with Cancelled set.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only when the host is localhost, compared without regard to case, and the port is
        ''' 1024 or above; this test alone drives the credential rules in the constructor and Url
        ''' setter.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing address counts as not local and is returned before the Uri constructor can
            ' reject it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address makes the Uri constructor throw UriFormatException,
            ' which reaches whoever set Url.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: localhost on port 8080 gives True; localhost with no port uses the scheme
            ' default of 80 and gives False; any other host gives False whatever the port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_By_IDCompletedEventHandler(ByVal sender As Object, ByVal e As Get_By_IDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Get_By_IDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of one Get_By_ID call, read only through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only this assembly builds these args; OnGet_By_IDOperationCompleted is the
        ''' one shown caller.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws when the call failed or was cancelled, so the cast below runs only on a
                ' completed reply.
                Me.RaiseExceptionIfNecessary
                ' The first element is cast directly; Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Get_ForTotalFBOCompletedEventHandler(ByVal sender As Object, ByVal e As Get_ForTotalFBOCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Get_ForTotalFBOCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of a Get_ForTotalFBO call; index 0 holds the DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept as passed, with no copy or check.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Cancellation gives InvalidOperationException and failure gives
                ' TargetInvocationException wrapping Error.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveSetConfirmedForTotalFBOCompletedEventHandler(ByVal sender As Object, ByVal e As SaveSetConfirmedForTotalFBOCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveSetConfirmedForTotalFBOCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of a SaveSetConfirmedForTotalFBO call.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Without this guard a failed save could show up as False instead of an exception.
                Me.RaiseExceptionIfNecessary
                ' Unboxes the Boolean outcome; a Nothing element would read as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveForTotalFBOCompletedEventHandler(ByVal sender As Object, ByVal e As SaveForTotalFBOCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SaveForTotalFBOCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply of a SaveForTotalFBO call.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Failure or cancellation surfaces here as an exception before the value is read.
                Me.RaiseExceptionIfNecessary
                ' Converts element 0 to Boolean; Nothing would become False, so False alone does
                ' not prove the server answered.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
