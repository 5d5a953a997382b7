Imports System.Xml.Serialization

''' <summary>
''' Base of the requests that carry the calling client's identifiers.
''' </summary>
Public Class ClientRequest
    Implements IClientRequest

    <XmlElement(Order:=0)>
    Public Property OptionalClientClass() As String Implements IClientRequest.OptionalClientClass

    <XmlElement(Order:=1)>
    Public Property OptionalClientId() As String Implements IClientRequest.OptionalClientId

    <XmlElement(Order:=2)>
    Public Property OptionalClientName() As String Implements IClientRequest.OptionalClientName

End Class
