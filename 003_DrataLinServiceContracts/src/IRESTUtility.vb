Imports DrataLin.DataTypes
Imports System
Imports System.ServiceModel
Imports DrataLin.ServiceContracts.Data
Imports System.ServiceModel.Web

''' <summary>
''' Interface for the Utility service
''' </summary>
<ServiceContract([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTUtility

    ''' <summary>
    ''' Validates an address and returns the matching addresses.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="address/validate", Method:="POST", ResponseFormat:=WebMessageFormat.Json, BodyStyle:=WebMessageBodyStyle.Bare)> _
    Function ValidateAddress(ByVal validateAddressRequest As ValidateAddressRequest) As ValidateAddressResponse
End Interface
