Imports DrataLin.DataTypes
Imports System
Imports System.ServiceModel
Imports DrataLin.ServiceContracts.Utility
Imports DrataLin.ServiceContracts.Data
Imports System.ServiceModel.Web
Imports DrataLin.ServiceContracts.Utility.OmniOne

''' <summary>
''' Interface for the Utility service
''' </summary>
<ServiceContract([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTUtility

    ''' <summary>
    ''' The request and response types come from the Utility and Utility.OmniOne namespaces
    ''' imported above.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="address/validate", Method:="POST", ResponseFormat:=WebMessageFormat.Json, BodyStyle:=WebMessageBodyStyle.Bare)> _
    Function ValidateAddress(ByVal validateAddressRequest As ValidateAddressRequest) As ValidateAddressResponse
End Interface
