' Declares an order request contract that can ask for only the customer session id. It also
' declares an ASMX SOAP contract for tabs that mirrors IRESTTab with the same request and response
' types.
Imports DrataLin.DataTypes
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ServiceModel
Imports DrataLin.ServiceContracts.Data
Imports System.Xml.Serialization

''' <summary>
''' Order request that can ask to return just the customer session id
''' without the order
''' </summary>
Public Interface IReturnOrderRequest
    Inherits IClientRequest
    Property UserSessionId As String
    Property ReturnOrder As Boolean
End Interface

''' <summary>
''' Tab Service Definition
''' </summary>
<WebService([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1", Name:="TabService")> _
<WebServiceBinding(Name:="TabService", ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True)> _
Public Interface ITabService

    ''' <summary>
    ''' Dispatch uses the SOAPAction given here. With Bare parameter style, the SOAP body's single
    ''' child is the CreateTabRequest element, bound directly to the parameter.
    ''' </summary>
    <WebMethod(MessageName:="CreateTab")> _
    <SoapDocumentMethod(Action:="http://ticketing.example/services/DrataLin.ServiceContracts/1/CreateTab", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function CreateTab(<XmlElement("CreateTabRequest")> ByVal request As CreateTabRequest) As CreateTabResponse

    <WebMethod(MessageName:="UpdateTab")> _
    <SoapDocumentMethod(Action:="http://ticketing.example/services/DrataLin.ServiceContracts/1/UpdateTab", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function UpdateTab(<XmlElement("UpdateTabRequest")> ByVal request As UpdateTabRequest) As UpdateTabResponse
End Interface
