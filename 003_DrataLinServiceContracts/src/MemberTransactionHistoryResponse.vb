' Returns a result code, the list of member transactions, optional transaction details and an
' error description, in that element order.
Imports System.Xml.Serialization

Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty

<XmlRoot("MemberTransactionHistoryResponse", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberTransactionHistoryResponse


    <XmlElementAttribute(Order:=0)> _
    Public Overloads Property Result As ResultCode

    ''' <summary>
    ''' XmlArray writes the list as one wrapper element holding an element per transaction, not as
    ''' repeated sibling elements.
    ''' </summary>
    <XmlArrayAttribute(Order:=1)> _
    Public Overloads Property MemberTransactions As List(Of LoyaltyMemberTransaction)

    <XmlElementAttribute(Order:=2)> _
    Public Overloads Property MemberTransactionDetails As MemberTransactionDetails

    <XmlElementAttribute(Order:=3)> _
    Public Overloads Property ErrorDescription As String


End Class
