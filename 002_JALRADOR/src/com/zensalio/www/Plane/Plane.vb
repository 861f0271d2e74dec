' Client proxy for a remote SOAP service offering eight operations, each taking a web user ID
' string and returning a DataSet or a Boolean. Every operation has three calling forms, all
' running through the base protocol class: a blocking call via Invoke, a Begin/End pair via
' BeginInvoke and EndInvoke, and an Async method whose reply comes back through a Completed event.
' The Async form shares state with a private handler through a cached SendOrPostCallback field.
' That field is set on first use, and the base class calls it when the call ends; it raises the
' matching event only if a handler is attached. The constructor, the shadowed Url and
' UseDefaultCredentials properties and the private localhost check work together. For a localhost
' URL they turn default credentials on, and they turn them off again when the URL moves to a
' remote host, unless the caller set the credentials by hand.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.zensalio.www.Plane
    
    ''' <summary>
    ''' Names the SOAP binding PlaneSoap that every operation below belongs to. DebuggerStepThrough
    ''' makes the debugger step over these members rather than into them. The DesignerCategory of
    ''' code keeps the designer from treating the class as a visual component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PlaneSoap", [Namespace]:="http://tempuri.org/SSONet/ws_Plane")>  _
    Public Class Plane
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached callback per operation. Each stays Nothing until that operation's Async
        ''' overload first runs and is then reused for the life of the proxy. The base class calls
        ''' it with an InvokeCompletedEventArgs when the reply, error or cancellation arrives.
        ''' </summary>
        Private Get_All_ELDELIXOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_By_EmptyEditSequenceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_By_EmptyEditSequenceAndUserIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_By_ForeignKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_Dispatches_ELDELIXOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Get_By_ForeignKey_ELDELIXOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazy pattern for SaveList, whose reply is a Boolean rather than a DataSet.
        ''' </summary>
        Private SaveListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCheckOutsBatchByForeignKeyELDELIXOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True whenever the credentials setting should be left as it is: the constructor sets it
        ''' for a remote URL, and every assignment through UseDefaultCredentials sets it too. It is
        ''' False only after the constructor turned default credentials on for a localhost URL, and
        ''' that is the one case in which the Url setter may undo them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowed setter below rather than MyBase.Url, so the localhost
            ' check runs on both the old and the new address.
            Me.Url = ServiceUrl("https://www.zensalio.example/webservicenet/ws_Plane.asmx")
            ' This branch runs only for a URL whose host is localhost and whose port is 1024 or
            ' higher; IsLocalFileSystemWebService has worked cases.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Order matters: this assignment goes through the shadowed setter, which marks the
                ' choice as explicit. The next line must clear the flag afterwards, or a later
                ' move to a remote URL would keep sending default credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote address the current credentials setting counts as deliberate, so
                ' later Url changes never touch it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a change of address can also reset credentials. Code that
        ''' holds the proxy in a variable typed as the base class calls the base property and skips
        ''' this logic. Example: a proxy built for localhost on port 8080 has default credentials on
        ''' and the flag False. Setting Url to a remote host makes all three tests true, so
        ''' UseDefaultCredentials goes back to False before the new address is stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the old address is local, nobody set the credentials
                ' by hand, and the new address is not local. Moving from one localhost port to
                ' another, or from one remote host to another, leaves the credentials unchanged.
                ' Because AndAlso stops early, the new value is parsed only when the first two
                ' tests pass. Only then can a value that is not an absolute URI throw here, before
                ' anything is stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the caller made a choice. After any
        ''' assignment here, even of the current value, the Url setter never changes the credentials
        ''' again.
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
        
        ''' <summary>
        ''' Each event fires when the matching Async call ends and is raised from the handler
        ''' methods below. Calls made through the blocking methods or the Begin methods never raise
        ''' it.
        ''' </summary>
        Public Event Get_All_ELDELIXCompleted As Get_All_ELDELIXCompletedEventHandler
        
        Public Event Get_By_EmptyEditSequenceCompleted As Get_By_EmptyEditSequenceCompletedEventHandler
        
        Public Event Get_By_EmptyEditSequenceAndUserIDCompleted As Get_By_EmptyEditSequenceAndUserIDCompletedEventHandler
        
        Public Event Get_By_ForeignKeyCompleted As Get_By_ForeignKeyCompletedEventHandler
        
        Public Event Get_Dispatches_ELDELIXCompleted As Get_Dispatches_ELDELIXCompletedEventHandler
        
        Public Event Get_By_ForeignKey_ELDELIXCompleted As Get_By_ForeignKey_ELDELIXCompletedEventHandler
        
        ''' <summary>
        ''' Raised for SaveListAsync, whose reply the blocking SaveList returns as a Boolean.
        ''' </summary>
        Public Event SaveListCompleted As SaveListCompletedEventHandler
        
        Public Event SaveCheckOutsBatchByForeignKeyELDELIXCompleted As SaveCheckOutsBatchByForeignKeyELDELIXCompletedEventHandler
        
        ''' <summary>
        ''' Literal use with Wrapped parameters means the request body is one element named after
        ''' the operation, holding one child element per parameter, named after the VB parameter.
        ''' Renaming intLocationID or strWebUserID therefore changes the XML that is sent. The first
        ''' argument is the SOAPAction value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/Get_All_ELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_All_ELDELIX(ByVal intLocationID As Integer, ByVal strWebUserID As String) As System.Data.DataSet
            ' Invoke looks up this method's SOAP settings by the name string, so the string must
            ' match the method name exactly; arguments go in parameter order. A SOAP fault from
            ' the server arrives as a thrown SoapException, not as a return value.
            Dim results() As Object = Me.Invoke("Get_All_ELDELIX", New Object() {intLocationID, strWebUserID})
            ' Results holds the return value first, followed by any out parameters, and this
            ' operation has none. The element is deserialized as a DataSet and only needs the
            ' cast.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' EndGet_All_ELDELIX must receive the IAsyncResult returned here. The callback is not posted
        ''' back to the caller's synchronization context, unlike the Async/Completed pair.
        ''' </summary>
        Public Function BeginGet_All_ELDELIX(ByVal intLocationID As Integer, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_All_ELDELIX", New Object() {intLocationID, strWebUserID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for the call if it has not finished yet and rethrows any error it ended with, so
        ''' failures of a Begin call surface here rather than in the callback.
        ''' </summary>
        Public Function EndGet_All_ELDELIX(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so completions of overlapping calls started through this
        ''' overload cannot be told apart in the event.
        ''' </summary>
        Public Overloads Sub Get_All_ELDELIXAsync(ByVal intLocationID As Integer, ByVal strWebUserID As String)
            Me.Get_All_ELDELIXAsync(intLocationID, strWebUserID, Nothing)
        End Sub
        
        Public Overloads Sub Get_All_ELDELIXAsync(ByVal intLocationID As Integer, ByVal strWebUserID As String, ByVal userState As Object)
            ' Created once and reused. All Get_All_ELDELIX Async calls share one callback, so results
            ' are told apart only by the UserState carried in the event args.
            If (Me.Get_All_ELDELIXOperationCompleted Is Nothing) Then
                Me.Get_All_ELDELIXOperationCompleted = AddressOf Me.OnGet_All_ELDELIXOperationCompleted
            End If
            ' Returns at once. The reply later reaches OnGet_All_ELDELIXOperationCompleted through
            ' the synchronization context captured when this call was made, so a call from a UI
            ' thread gets its event on that thread.
            Me.InvokeAsync("Get_All_ELDELIX", New Object() {intLocationID, strWebUserID}, Me.Get_All_ELDELIXOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_All_ELDELIXOperationCompleted(ByVal arg As Object)
            ' Get_All_ELDELIXCompletedEvent is the backing field Visual Basic creates for the event.
            ' If no handler is attached, the result is dropped, and so is any error.
            If (Not (Me.Get_All_ELDELIXCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, which is why this
                ' cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, Error, Cancelled and UserState on unchanged. A handler learns of
                ' a server fault or a network failure through the error value; nothing is thrown
                ' here.
                RaiseEvent Get_All_ELDELIXCompleted(Me, New Get_All_ELDELIXCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request pattern with a single argument: the wrapped request carries only the
        ''' strWebUserID element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/Get_By_EmptyEditSequence", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_By_EmptyEditSequence(ByVal strWebUserID As String) As System.Data.DataSet
            ' The proxy does no checking of strWebUserID, whether it is Nothing or empty; whatever
            ' the serializer makes of it is sent.
            Dim results() As Object = Me.Invoke("Get_By_EmptyEditSequence", New Object() {strWebUserID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' No Completed event fires for calls started here. The caller must pass the returned
        ''' IAsyncResult to EndGet_By_EmptyEditSequence to get the DataSet or the error.
        ''' </summary>
        Public Function BeginGet_By_EmptyEditSequence(ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_By_EmptyEditSequence", New Object() {strWebUserID}, callback, asyncState)
        End Function
        
        Public Function EndGet_By_EmptyEditSequence(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Get_By_EmptyEditSequenceAsync(ByVal strWebUserID As String)
            Me.Get_By_EmptyEditSequenceAsync(strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The first Async call of this operation assigns the field; every later call reuses it.
        ''' </summary>
        Public Overloads Sub Get_By_EmptyEditSequenceAsync(ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.Get_By_EmptyEditSequenceOperationCompleted Is Nothing) Then
                Me.Get_By_EmptyEditSequenceOperationCompleted = AddressOf Me.OnGet_By_EmptyEditSequenceOperationCompleted
            End If
            Me.InvokeAsync("Get_By_EmptyEditSequence", New Object() {strWebUserID}, Me.Get_By_EmptyEditSequenceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for completion, failure and cancellation alike; the only filter is whether a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGet_By_EmptyEditSequenceOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_By_EmptyEditSequenceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_By_EmptyEditSequenceCompleted(Me, New Get_By_EmptyEditSequenceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same single argument as Get_By_EmptyEditSequence but is a separate SOAP
        ''' action, so the two differ only in how the server handles the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/Get_By_EmptyEditSequenceAndUserID", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_By_EmptyEditSequenceAndUserID(ByVal strWebUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Get_By_EmptyEditSequenceAndUserID", New Object() {strWebUserID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGet_By_EmptyEditSequenceAndUserID(ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_By_EmptyEditSequenceAndUserID", New Object() {strWebUserID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A Nothing first result casts to Nothing instead of throwing, so the DataSet returned
        ''' here can be Nothing.
        ''' </summary>
        Public Function EndGet_By_EmptyEditSequenceAndUserID(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Get_By_EmptyEditSequenceAndUserIDAsync(ByVal strWebUserID As String)
            Me.Get_By_EmptyEditSequenceAndUserIDAsync(strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Give each pending call its own userState when CancelAsync or the event handler has to
        ''' tell calls apart.
        ''' </summary>
        Public Overloads Sub Get_By_EmptyEditSequenceAndUserIDAsync(ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.Get_By_EmptyEditSequenceAndUserIDOperationCompleted Is Nothing) Then
                Me.Get_By_EmptyEditSequenceAndUserIDOperationCompleted = AddressOf Me.OnGet_By_EmptyEditSequenceAndUserIDOperationCompleted
            End If
            Me.InvokeAsync("Get_By_EmptyEditSequenceAndUserID", New Object() {strWebUserID}, Me.Get_By_EmptyEditSequenceAndUserIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_By_EmptyEditSequenceAndUserIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_By_EmptyEditSequenceAndUserIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_By_EmptyEditSequenceAndUserIDCompleted(Me, New Get_By_EmptyEditSequenceAndUserIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends two strings in order, strForeignKey and then strWebUserID. Both are String, so
        ''' swapping them at a call site still compiles.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/Get_By_ForeignKey", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_By_ForeignKey(ByVal strForeignKey As String, ByVal strWebUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Get_By_ForeignKey", New Object() {strForeignKey, strWebUserID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGet_By_ForeignKey(ByVal strForeignKey As String, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_By_ForeignKey", New Object() {strForeignKey, strWebUserID}, callback, asyncState)
        End Function
        
        Public Function EndGet_By_ForeignKey(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Get_By_ForeignKeyAsync(ByVal strForeignKey As String, ByVal strWebUserID As String)
            Me.Get_By_ForeignKeyAsync(strForeignKey, strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Keeps its own callback field and event, separate from every other operation.
        ''' </summary>
        Public Overloads Sub Get_By_ForeignKeyAsync(ByVal strForeignKey As String, ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.Get_By_ForeignKeyOperationCompleted Is Nothing) Then
                Me.Get_By_ForeignKeyOperationCompleted = AddressOf Me.OnGet_By_ForeignKeyOperationCompleted
            End If
            Me.InvokeAsync("Get_By_ForeignKey", New Object() {strForeignKey, strWebUserID}, Me.Get_By_ForeignKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' A handler on Get_By_ForeignKeyCompleted sees only this operation's replies, never those
        ''' of Get_By_ForeignKey_ELDELIX.
        ''' </summary>
        Private Sub OnGet_By_ForeignKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_By_ForeignKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_By_ForeignKeyCompleted(Me, New Get_By_ForeignKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' lngUserID is a Long and is serialized as a 64-bit integer, while intLocationID in
        ''' Get_All_ELDELIX is 32-bit. A value above 2,147,483,647 fits here but not there.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/Get_Dispatches_ELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_Dispatches_ELDELIX(ByVal lngUserID As Long, ByVal strWebUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Get_Dispatches_ELDELIX", New Object() {lngUserID, strWebUserID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGet_Dispatches_ELDELIX(ByVal lngUserID As Long, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_Dispatches_ELDELIX", New Object() {lngUserID, strWebUserID}, callback, asyncState)
        End Function
        
        Public Function EndGet_Dispatches_ELDELIX(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState, like the other two-argument overloads.
        ''' </summary>
        Public Overloads Sub Get_Dispatches_ELDELIXAsync(ByVal lngUserID As Long, ByVal strWebUserID As String)
            Me.Get_Dispatches_ELDELIXAsync(lngUserID, strWebUserID, Nothing)
        End Sub
        
        Public Overloads Sub Get_Dispatches_ELDELIXAsync(ByVal lngUserID As Long, ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.Get_Dispatches_ELDELIXOperationCompleted Is Nothing) Then
                Me.Get_Dispatches_ELDELIXOperationCompleted = AddressOf Me.OnGet_Dispatches_ELDELIXOperationCompleted
            End If
            Me.InvokeAsync("Get_Dispatches_ELDELIX", New Object() {lngUserID, strWebUserID}, Me.Get_Dispatches_ELDELIXOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' As with the other handlers, if no handler is attached the DataSet and any error are
        ''' discarded.
        ''' </summary>
        Private Sub OnGet_Dispatches_ELDELIXOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_Dispatches_ELDELIXCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_Dispatches_ELDELIXCompleted(Me, New Get_Dispatches_ELDELIXCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same argument list as Get_By_ForeignKey but a separate SOAP action, with its own Async
        ''' state and event.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/Get_By_ForeignKey_ELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_By_ForeignKey_ELDELIX(ByVal strForeignKey As String, ByVal strWebUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Get_By_ForeignKey_ELDELIX", New Object() {strForeignKey, strWebUserID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Function BeginGet_By_ForeignKey_ELDELIX(ByVal strForeignKey As String, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Get_By_ForeignKey_ELDELIX", New Object() {strForeignKey, strWebUserID}, callback, asyncState)
        End Function
        
        Public Function EndGet_By_ForeignKey_ELDELIX(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Get_By_ForeignKey_ELDELIXAsync(ByVal strForeignKey As String, ByVal strWebUserID As String)
            Me.Get_By_ForeignKey_ELDELIXAsync(strForeignKey, strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The operation name string, the callback field and the handler must all belong to this
        ''' operation; mixing one up with Get_By_ForeignKey sends the wrong action or raises the
        ''' wrong event.
        ''' </summary>
        Public Overloads Sub Get_By_ForeignKey_ELDELIXAsync(ByVal strForeignKey As String, ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.Get_By_ForeignKey_ELDELIXOperationCompleted Is Nothing) Then
                Me.Get_By_ForeignKey_ELDELIXOperationCompleted = AddressOf Me.OnGet_By_ForeignKey_ELDELIXOperationCompleted
            End If
            Me.InvokeAsync("Get_By_ForeignKey_ELDELIX", New Object() {strForeignKey, strWebUserID}, Me.Get_By_ForeignKey_ELDELIXOperationCompleted, userState)
        End Sub
        
        Private Sub OnGet_By_ForeignKey_ELDELIXOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_By_ForeignKey_ELDELIXCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_By_ForeignKey_ELDELIXCompleted(Me, New Get_By_ForeignKey_ELDELIXCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the whole DataSet as the first argument. A DataSet serializes as its schema plus a
        ''' diffgram that keeps each row's state and original values, so the request grows with the
        ''' number of rows. The reply is a single Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/SaveList", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveList(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            Dim results() As Object = Me.Invoke("SaveList", New Object() {objDS, strWebUserID})
            ' Under Option Strict Off this CType converts whatever the first result holds; a
            ' Nothing result becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginSaveList(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveList", New Object() {objDS, strWebUserID}, callback, asyncState)
        End Function
        
        Public Function EndSaveList(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveListAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String)
            Me.SaveListAsync(objDS, strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' objDS goes into the argument array as given, and the Boolean reply arrives only through
        ''' SaveListCompleted.
        ''' </summary>
        Public Overloads Sub SaveListAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.SaveListOperationCompleted Is Nothing) Then
                Me.SaveListOperationCompleted = AddressOf Me.OnSaveListOperationCompleted
            End If
            Me.InvokeAsync("SaveList", New Object() {objDS, strWebUserID}, Me.SaveListOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveListOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveListCompleted(Me, New SaveListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as SaveList, with a DataSet and a web user ID in and a Boolean out, but under
        ''' its own SOAP action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Plane/SaveCheckOutsBatchByForeignKeyELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Plane", ResponseNamespace:="http://tempuri.org/SSONet/ws_Plane", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveCheckOutsBatchByForeignKeyELDELIX(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            Dim results() As Object = Me.Invoke("SaveCheckOutsBatchByForeignKeyELDELIX", New Object() {objDS, strWebUserID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginSaveCheckOutsBatchByForeignKeyELDELIX(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveCheckOutsBatchByForeignKeyELDELIX", New Object() {objDS, strWebUserID}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke rethrows a failure of the call, so a False result and an exception are
        ''' separate outcomes for the caller to handle.
        ''' </summary>
        Public Function EndSaveCheckOutsBatchByForeignKeyELDELIX(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveCheckOutsBatchByForeignKeyELDELIXAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String)
            Me.SaveCheckOutsBatchByForeignKeyELDELIXAsync(objDS, strWebUserID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the call and returns at once; the reply reaches
        ''' SaveCheckOutsBatchByForeignKeyELDELIXCompleted through the handler below.
        ''' </summary>
        Public Overloads Sub SaveCheckOutsBatchByForeignKeyELDELIXAsync(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String, ByVal userState As Object)
            If (Me.SaveCheckOutsBatchByForeignKeyELDELIXOperationCompleted Is Nothing) Then
                Me.SaveCheckOutsBatchByForeignKeyELDELIXOperationCompleted = AddressOf Me.OnSaveCheckOutsBatchByForeignKeyELDELIXOperationCompleted
            End If
            Me.InvokeAsync("SaveCheckOutsBatchByForeignKeyELDELIX", New Object() {objDS, strWebUserID}, Me.SaveCheckOutsBatchByForeignKeyELDELIXOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The last of the eight handlers, and built like the others. A handler attached after the
        ''' reply arrives gets nothing, since the check runs only once, when the call ends.
        ''' </summary>
        Private Sub OnSaveCheckOutsBatchByForeignKeyELDELIXOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCheckOutsBatchByForeignKeyELDELIXCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveCheckOutsBatchByForeignKeyELDELIXCompleted(Me, New SaveCheckOutsBatchByForeignKeyELDELIXCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base, which cancels the pending Async call registered under this
        ''' userState; its Completed arguments then report Cancelled. Calls made through the Begin
        ''' methods are not registered there, so this does not reach them.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' The test looks only at the URL's host and port. It returns True only for a host of
        ''' localhost, in any letter case, on a port of 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the empty string count as not local, so an unset base URL never triggers
            ' the credential reset in the Url setter.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes this constructor throw
            ' UriFormatException. The exception then escapes from the proxy's constructor or from
            ' the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
