Option Strict Off
Option Explicit On

Imports System.Web.Services.Protocols

Namespace com.zensalio.www.Pilot

    ''' <summary>
    ''' SOAP client for the Pilot service: the blocking calls the jalrador_Pilot wrapper makes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="PilotSoap", [Namespace]:="http://tempuri.org/SSONet/ws_Pilot")> _
    Public Class Pilot
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The Pilot service is reached through the same ServiceUrl rule, so one
        ''' ZensaLioWebServices entry moves the Account, Order and Pilot proxies together.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = ServiceUrl("https://www.zensalio.example/webservicenet/ws_Pilot.asmx")
        End Sub

        ''' <summary>
        ''' Operation names here carry an extra underscore (Get_By_UpdateDateTime), unlike the
        ''' Account service. The Invoke string and the SOAPAction must keep that spelling.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Pilot/Get_By_UpdateDateTime", RequestNamespace:="http://tempuri.org/SSONet/ws_Pilot", ResponseNamespace:="http://tempuri.org/SSONet/ws_Pilot", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_By_UpdateDateTime(ByVal strUpdateDateTime As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' Invoke blocks the calling thread until the reply arrives or the proxy's Timeout
            ' elapses.
            Dim results() As Object = Me.Invoke("Get_By_UpdateDateTime", New Object() {strUpdateDateTime, strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Takes only the web user ID, unlike Account's Get_ByEmptyEditSequence, which also sends a
        ''' start time.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Pilot/Get_By_EmptyEditSequence", RequestNamespace:="http://tempuri.org/SSONet/ws_Pilot", ResponseNamespace:="http://tempuri.org/SSONet/ws_Pilot", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_By_EmptyEditSequence(ByVal strWebUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Get_By_EmptyEditSequence", New Object() {strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' The _ELDELIX variants are separate operations with their own SOAPAction. They take the
        ''' same parameters as their plain counterparts but have a different operation name.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Pilot/Get_By_EmptyEditSequence_ELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Pilot", ResponseNamespace:="http://tempuri.org/SSONet/ws_Pilot", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_By_EmptyEditSequence_ELDELIX(ByVal strWebUserID As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Get_By_EmptyEditSequence_ELDELIX", New Object() {strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Pilot/Get_By_ForeignKey", RequestNamespace:="http://tempuri.org/SSONet/ws_Pilot", ResponseNamespace:="http://tempuri.org/SSONet/ws_Pilot", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_By_ForeignKey(ByVal strForeignKey As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' The foreign key goes first, then the web user ID. Swapping them would send each
            ' value under the other's element name.
            Dim results() As Object = Me.Invoke("Get_By_ForeignKey", New Object() {strForeignKey, strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Pilot/Get_By_ForeignKey_ELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Pilot", ResponseNamespace:="http://tempuri.org/SSONet/ws_Pilot", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Get_By_ForeignKey_ELDELIX(ByVal strForeignKey As String, ByVal strWebUserID As String) As System.Data.DataSet
            ' Same argument order as Get_By_ForeignKey; only the operation name differs.
            Dim results() As Object = Me.Invoke("Get_By_ForeignKey_ELDELIX", New Object() {strForeignKey, strWebUserID})
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' The only write operation in this proxy, and the only one that returns a Boolean rather
        ''' than a DataSet.
        ''' </summary>
        <SoapDocumentMethodAttribute("http://tempuri.org/SSONet/ws_Pilot/SaveListELDELIX", RequestNamespace:="http://tempuri.org/SSONet/ws_Pilot", ResponseNamespace:="http://tempuri.org/SSONet/ws_Pilot", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function SaveListELDELIX(ByVal objDS As System.Data.DataSet, ByVal strWebUserID As String) As Boolean
            ' The DataSet travels with its schema, so the server receives the column layout as
            ' well as the rows.
            Dim results() As Object = Me.Invoke("SaveListELDELIX", New Object() {objDS, strWebUserID})
            ' Unboxes the reply. A SOAP fault never reaches this line, because Invoke throws
            ' first.
            Return CType(results(0), Boolean)
        End Function
    End Class

End Namespace
