' Defines the request that cancels the order held under a user session id, which defaults to "".
Imports System.Xml.Serialization

<XmlRoot("CancelOrderRequest", Namespace:="http://calrevel.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class CancelOrderRequest
    Inherits ClientRequest

    <XmlElement(Order:=0)>
    Public Property UserSessionId As String = ""
End Class
