' Returns a result code, loyalty data held as a plain string and an error description, so that XML
' travels as escaped text rather than elements.
Imports System.Xml.Serialization

Imports DrataLin.DataTypes

<XmlRoot("LoyaltyXMLResponse", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyXMLResponse

    <XmlElementAttribute(Order:=0)> _
    Public Overloads Property Result As ResultCode

    <XmlElementAttribute(Order:=1)> _
    Public Overloads Property LoyaltyXML As String

    <XmlElementAttribute(Order:=2)> _
    Public Overloads Property ErrorDescription As String

End Class
