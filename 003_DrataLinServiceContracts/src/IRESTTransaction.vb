' Declares the WCF web contract for finding and refunding transactions. Both operations are POSTs
' with a single bare request body and a JSON response.
Imports DrataLin.DataTypes
Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Web
Imports DrataLin.ServiceContracts.Data

''' <summary>
''' Interface for the Transaction service
''' </summary>
<ServiceContract([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTTransaction


    <WebInvoke(UriTemplate:="Find", Method:="POST", ResponseFormat:=WebMessageFormat.Json, BodyStyle:=WebMessageBodyStyle.Bare)> _
    <OperationContract()> _
    Function Find(ByVal findRequest As FindTransactionRequest) As FindTransactionResponse


    ''' <summary>
    ''' Attribute arguments are named, so listing ResponseFormat before BodyStyle here has the same
    ''' effect as the other contracts' order.
    ''' </summary>
    <WebInvoke(UriTemplate:="Refund", Method:="POST", ResponseFormat:=WebMessageFormat.Json, BodyStyle:=WebMessageBodyStyle.Bare)> _
    <OperationContract()> _
    Function Refund(ByVal refundRequest As RefundTransactionRequest) As RefundTransactionResponse

End Interface
