Option Strict Off
Option Explicit On

Imports System.Web.Services.Protocols

Namespace com.zensalio.www.Order

    ''' <summary>
    ''' SOAP client for the Order service: the blocking calls the jalrador_Order wrapper makes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="OrderSoap", [Namespace]:="http://tempuri.org/SSONet/ws_Order")> _
    Public Class Order
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' As with the Account proxy, a configured base replaces everything before the last slash
        ''' and keeps ws_Order.asmx.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Setting Url after MyBase.New overrides whatever address the base class began with,
            ' so any change for a single instance must come after construction.
            Me.Url = ServiceUrl("https://www.zensalio.example/webservicenet/ws_Order.asmx")
        End Sub

        ''' <summary>
        ''' The SOAPAction and the request and response namespaces must match what the Order service
        ''' expects for this operation.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Order/Get_OrdersByUpdateDateTime", RequestNamespace:="http://tempuri.org/SSONet/ws_Order", ResponseNamespace:="http://tempuri.org/SSONet/ws_Order", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_OrdersByUpdateDateTime(ByVal strUpdateDateTime As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' The two strings are sent as strUpdateDateTime, then strWebUserID. Invoke matches
            ' this operation name to the method above to find its serialization settings.
            Dim results() As Object = Me.Invoke("Get_OrdersByUpdateDateTime", New Object() {strUpdateDateTime, strWebUserID})
            ' The cast relies on the declared DataSet return type, which makes the reply's first
            ' value deserialize as a DataSet.
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Order/Get_OrdersByEmptyEditSequence", RequestNamespace:="http://tempuri.org/SSONet/ws_Order", ResponseNamespace:="http://tempuri.org/SSONet/ws_Order", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_OrdersByEmptyEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' The parameter here is strFromDateTime, not strUpdateDateTime, and the element name
            ' on the wire follows it.
            Dim results() As Object = Me.Invoke("Get_OrdersByEmptyEditSequence", New Object() {strFromDateTime, strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Unlike Account's Get_PaymentTypes, this lookup sends the web user ID.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Order/Get_Order_Item_Types", RequestNamespace:="http://tempuri.org/SSONet/ws_Order", ResponseNamespace:="http://tempuri.org/SSONet/ws_Order", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_Order_Item_Types(ByVal strWebUserID As String) As System.Data.DataSet
            ' A one-element array, matching the single declared parameter.
            Dim results() As Object = Me.Invoke("Get_Order_Item_Types", New Object() {strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Order/ResetEditSequence", RequestNamespace:="http://tempuri.org/SSONet/ws_Order", ResponseNamespace:="http://tempuri.org/SSONet/ws_Order", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function ResetEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String) As Boolean
            ' Same operation name as the Account proxy's, but the Order namespaces in the
            ' attribute send it to the Order service.
            Dim results() As Object = Me.Invoke("ResetEditSequence", New Object() {strFromDateTime, strWebUserID})
            Return CType(results(0), Boolean)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Order/Save", RequestNamespace:="http://tempuri.org/SSONet/ws_Order", ResponseNamespace:="http://tempuri.org/SSONet/ws_Order", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Save(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            ' The caller's DataSet goes out as it is. Nothing here reads changes back; only the
            ' Boolean returns.
            Dim results() As Object = Me.Invoke("Save", New Object() {objDS, strWebUserID})
            ' A SOAP fault surfaces as a SoapException from Invoke, so reaching this line means
            ' the service answered, and the Boolean is its reply.
            Return CType(results(0), Boolean)
        End Function
    End Class

    ''' <summary>
    ''' Holds the reply of an asynchronous Get_OrdersByUpdateDateTime together with the completion
    ''' state from AsyncCompletedEventArgs.
    ''' </summary>
    Public Class Get_OrdersByUpdateDateTimeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' Only code in this assembly can construct one. exception, cancelled and userState go to
        ''' the base class, which exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws when Error is set or the call was cancelled, instead of returning a slot
                ' that may never have been filled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Public Class Get_OrdersByEmptyEditSequenceCompletedEventArgs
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
    ''' Holds the Get_Order_Item_Types reply for an asynchronous completion.
    ''' </summary>
    Public Class Get_Order_Item_TypesCompletedEventArgs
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
    ''' Shares its name with the Account holder, so code importing both namespaces must qualify it.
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

    Public Class SaveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' As in the other Boolean holders, the check runs before the unboxing cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

End Namespace
