Option Strict Off
Option Explicit On

Imports System.Web.Services.Protocols

Namespace com.zensalio.www.Account

    ''' <summary>
    ''' SOAP client for the Account service: the blocking calls the jalrador_Account wrapper makes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="AccountSoap", [Namespace]:="http://tempuri.org/SSONet/ws_Account")> _
    Public Class Account
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each new instance starts from ServiceUrl, so the address passed here is used only when
        ''' the ZensaLioWebServices entry is missing or empty. A missing entry reads as Nothing,
        ''' which VB's = treats as equal to "".
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' ServiceUrl trims trailing slashes off the configured base and appends everything
            ' from this address's last slash, so a base ending in "/" still gives a single slash
            ' before ws_Account.asmx.
            Me.Url = ServiceUrl("https://www.zensalio.example/webservicenet/ws_Account.asmx")
        End Sub

        ''' <summary>
        ''' Document/literal, wrapped: the request body is one element named after the operation in
        ''' RequestNamespace, with one child element per parameter. The first string is sent as the
        ''' SOAPAction header.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Account/Get_ByUpdateDateTime", RequestNamespace:="http://tempuri.org/SSONet/ws_Account", ResponseNamespace:="http://tempuri.org/SSONet/ws_Account", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_ByUpdateDateTime(ByVal strUpdateDateTime As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' Invoke finds this class's method by the name given, so the string must match the
            ' function name. The array must list the arguments in declared parameter order. The
            ' parameter names become the element names on the wire, so renaming one changes the
            ' message. A SOAP fault comes back as a SoapException thrown from Invoke.
            Dim results() As Object = Me.Invoke("Get_ByUpdateDateTime", New Object() {strUpdateDateTime, strWebUserID})
            ' results(0) holds the operation's return value, already deserialized into a DataSet.
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Account/Get_ByEmptyEditSequence", RequestNamespace:="http://tempuri.org/SSONet/ws_Account", ResponseNamespace:="http://tempuri.org/SSONet/ws_Account", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_ByEmptyEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' Same shape as Get_ByUpdateDateTime, but the first argument travels as the
            ' strFromDateTime element.
            Dim results() As Object = Me.Invoke("Get_ByEmptyEditSequence", New Object() {strFromDateTime, strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Account/Get_PaymentTypes", RequestNamespace:="http://tempuri.org/SSONet/ws_Account", ResponseNamespace:="http://tempuri.org/SSONet/ws_Account", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_PaymentTypes() As System.Data.DataSet
            ' An empty argument array matches the parameterless signature, so the request element
            ' is sent with no children.
            Dim results() As Object = Me.Invoke("Get_PaymentTypes", New Object() {})
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Account/ResetEditSequence", RequestNamespace:="http://tempuri.org/SSONet/ws_Account", ResponseNamespace:="http://tempuri.org/SSONet/ws_Account", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ResetEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String) As Boolean
            ' The Boolean comes straight from the response. A False is returned as is, not thrown,
            ' so callers must check it.
            Dim results() As Object = Me.Invoke("ResetEditSequence", New Object() {strFromDateTime, strWebUserID})
            Return CType(results(0), Boolean)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Account/Save", RequestNamespace:="http://tempuri.org/SSONet/ws_Account", ResponseNamespace:="http://tempuri.org/SSONet/ws_Account", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Save(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            ' The DataSet is serialized into the request with its schema and rows as they stand
            ' when Invoke runs.
            Dim results() As Object = Me.Invoke("Save", New Object() {objDS, strWebUserID})
            Return CType(results(0), Boolean)
        End Function
    End Class

    ''' <summary>
    ''' Pairs the results array of an asynchronous call with the error, cancel flag and user state
    ''' kept by AsyncCompletedEventArgs.
    ''' </summary>
    Public Class Get_ByUpdateDateTimeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly can build one. The array is stored as passed, not
        ''' copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, or InvalidOperationException when it was cancelled. That way
                ' results(0) is read only after a completed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Public Class Get_ByEmptyEditSequenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Public Class Get_PaymentTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The Boolean holders unbox results(0). Reading Result on a failed call throws before the
    ''' cast, so the array is never touched in that case.
    ''' </summary>
    Public Class ResetEditSequenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same names as the Order service's holders; they do not clash because each sits in its own
    ''' namespace.
    ''' </summary>
    Public Class SaveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

End Namespace
