' Declares the WCF web contract for tabs: a create and an update operation, each an HTTP POST
' taking one bare request object and answering in JSON.
Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Web
Imports DrataLin.DataTypes
Imports DrataLin.ServiceContracts.Data

''' <summary>
''' Tab Service
''' </summary>
<ServiceContract([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTTab

    ''' <summary>
    ''' ITabService uses the same request and response types, so changing them alters both the JSON
    ''' and the SOAP forms.
    ''' </summary>
    <WebInvoke(UriTemplate:="create", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function CreateTab(ByVal request As CreateTabRequest) As CreateTabResponse

    <WebInvoke(UriTemplate:="update", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function UpdateTab(ByVal request As UpdateTabRequest) As UpdateTabResponse

End Interface
