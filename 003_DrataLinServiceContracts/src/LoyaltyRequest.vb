' Sends a loyalty member with the caller's session and language tag, as the LoyaltyRequest XML
' root in fixed element order.
Imports System.Xml
Imports System.Xml.Serialization

Imports DrataLin.DataTypes

<XmlRoot("LoyaltyRequest", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyRequest
    Inherits ClientRequest


    <XmlElement(Order:=0)> _
    Public Overloads Property LoyaltyMember As LoyaltyMember

    ''' <summary>
    ''' Defaults to an empty string, so the element is written empty when unset rather than left
    ''' out.
    ''' </summary>
    <XmlElement(Order:=1)> _
    Public Overloads Property UserSessionId As String = ""

    <XmlElement(Order:=2)> _
    Public Overloads Property CustomerLanguageTag As String = ""


End Class
