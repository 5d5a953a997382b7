' Declares the SOAP contract for a transaction web service with two operations, Find and Refund,
' each mapping one request object to one response object. Because parameters are Bare, each
' request object itself forms the SOAP body, not a wrapper element.
Imports System.Web.Services
Imports System.Web.Services.Protocols

<WebService([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", Name:="TransactionService")> _
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True, Name:="TransactionService")> _
Public Interface ITransactionService

    <WebMethod()> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/Find", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function Find(ByVal findRequest As FindTransactionRequest) As FindTransactionResponse

    ''' <summary>
    ''' Each Action URI is the shared namespace with the operation name appended.
    ''' </summary>
    <WebMethod()> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/Refund", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function Refund(ByVal refundRequest As RefundTransactionRequest) As RefundTransactionResponse

End Interface
