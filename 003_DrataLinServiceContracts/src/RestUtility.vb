' Collects the relative route for address validation and the XML shapes posted to it and returned
' from it.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes

Friend Module RestUtilityUri

    ''' <summary>
    ''' Relative route for address validation.
    ''' </summary>
    Public Const ValidateAddress As String = "address/validate"

End Module

Public Class ValidateAddressRequest
    <XmlElement(Order:=0)>
    Public Street As String

    <XmlElement(Order:=1)>
    Public City As String

    <XmlElement(Order:=2)>
    Public PostCode As String
End Class

Public Class ValidateAddressResponse


    ''' <summary>
    ''' The Order values fix the sequence on the wire, so Addresses precedes ResultCode.
    ''' </summary>
    <XmlArray(Order:=0)>
    Public Addresses As List(Of Address)

    <XmlElement(Order:=1)>
    Public ResultCode As Integer

End Class
