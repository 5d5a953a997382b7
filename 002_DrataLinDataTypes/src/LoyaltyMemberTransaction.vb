' Defines the XML-serializable record of one loyalty transaction line: when and where it happened,
' its box office and concession values, and the points it moved. Properties are written in their
' Order sequence under the shared data-types namespace. The empty constructor sets nothing, so
' strings left as Nothing are omitted from the XML. Value-typed members are always written.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://cinemaservices.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyMemberTransaction

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' TransactionId with TransactionLineItem identifies a single line, so one transaction can
    ''' appear as several records.
    ''' </summary>
    <XmlElement(Order:=0)> _
        Public Property TransactionId As Integer
    <XmlElement(Order:=1)> _
        Public Property TransactionLineItem As Integer
    ''' <summary>
    ''' A non-nullable Date, so it is always written. SessionTime, CalrevelTransactionId and
    ''' CinemaId are nullable, so a missing value stays distinct from 0 or DateTime.MinValue.
    ''' </summary>
    <XmlElement(Order:=2)> _
        Public Property TransactionDate As Date
    <XmlElement(Order:=3)> _
        Public Property CinemaName As String
    <XmlElement(Order:=4)> _
        Public Property CinemaNameAlt As String
    <XmlElement(Order:=5)> _
        Public Property BoxOfficeValue As Decimal
    <XmlElement(Order:=6)> _
        Public Property ConcessionsValue As Decimal
    ''' <summary>
    ''' Points are Double while money values are Decimal, so point totals can hold fractions but
    ''' follow floating-point rounding.
    ''' </summary>
    <XmlElement(Order:=7)> _
        Public Property PointsRedeemed As Double
    <XmlElement(Order:=8)> _
      Public Property PointsEarned As Double
    <XmlElement(Order:=9)> _
      Public Property ItemName As String
    <XmlElement(Order:=10)> _
        Public Property MovieName As String
    <XmlElement(Order:=11)> _
      Public Property MovieNameAlt As String
    <XmlElement(Order:=12)> _
        Public Property MovieCode As String
    <XmlElement(Order:=13)> _
        Public Property SessionTime As Nullable(Of DateTime)
    <XmlElement(Order:=14)> _
        Public Property CalrevelTransactionId As Nullable(Of Integer)
    <XmlElement(Order:=15)> _
        Public Property CinemaId As Nullable(Of Integer)
    ''' <summary>
    ''' The balance type id is a non-nullable Integer, so an unset value is written as 0.
    ''' </summary>
    <XmlElement(Order:=16)> _
        Public Property BalanceTypeId As Integer
    <XmlElement(Order:=17)> _
        Public Property BalanceTypeName As String
#End Region

End Class
