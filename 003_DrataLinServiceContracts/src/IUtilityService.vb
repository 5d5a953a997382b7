' Declares the SOAP contract for a utility web service with two operations, GetVSSData and
' ValidateAddress, each mapping one request object to one response object under Basic Profile 1.1
' conformance.
Imports System.Web.Services
Imports System.Web.Services.Protocols

<WebService([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", Name:="UtilityService")> _
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True, Name:="UtilityService")> _
Public Interface IUtilityService

    ''' <summary>
    ''' MessageName sets the operation name in the service description explicitly, and Bare style
    ''' makes the request object the whole SOAP body.
    ''' </summary>
    <WebMethod(MessageName:="GetVSSData")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/GetVSSData", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function GetVSSData(ByVal GetVSSDataRequest As VSSDataRequest) As VSSDataResponse

    <WebMethod(MessageName:="ValidateAddress")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/ValidateAddress", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function ValidateAddress(ByVal ValidateAddressRequest As ValidateAddressRequest) As ValidateAddressResponse
End Interface
