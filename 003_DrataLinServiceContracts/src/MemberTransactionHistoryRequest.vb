' Asks for a member's transaction history within a session, optionally capped by count, bounded by
' a date range and with or without detail records.
Imports System.Xml
Imports System.Xml.Serialization

<XmlRoot("MemberTransactionHistoryRequest", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberTransactionHistoryRequest

    <XmlElement(Order:=0)> _
    Public Overloads Property UserSessionId As String

    ''' <summary>
    ''' Nullable so each limit can be left unset, which is distinct from a value such as zero or
    ''' false.
    ''' </summary>
    <XmlElement(Order:=1)> _
    Public Overloads Property MaxResults As Nullable(Of Integer)

    <XmlElement(Order:=2)> _
    Public Overloads Property DateFrom As Nullable(Of DateTime)

    <XmlElement(Order:=3)> _
    Public Overloads Property DateTo As Nullable(Of DateTime)

    <XmlElement(Order:=4)> _
    Public Overloads Property ReturnMemberTransactionDetails As Nullable(Of Boolean)


    <XmlElement(Order:=5)> _
    Public Overloads Property CustomerLanguageTag As String = ""

End Class
