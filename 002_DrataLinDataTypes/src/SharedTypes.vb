' Gathers small XML-serializable types used across the data model: a generic value wrapper, a base
' for applied discounts, expiring points, attachment choices, in-seat delivery info, item
' discounts, and concession package children with their delivery seats. Only IncludedAttachments
' and ConcessionPackageChildItem compute anything; the rest are plain settable properties.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class FieldUpdate(Of T)
    Public Property NewValue As T
End Class

''' <summary>
''' MustInherit, so only derived classes can be created or deserialized; DiscountCode starts empty
''' rather than Nothing.
''' </summary>
<XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public MustInherit Class DiscountApplied
    <XmlElement(Order:=0)>
    Public Property ItemId As Integer
    <XmlElement(Order:=1)>
    Public Property DiscountCode As String = String.Empty
End Class

<XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class ExpiryPoints

    ''' <summary>
    ''' Represents the number of VIP points expiring
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Property PointsExpiring As Decimal

    ''' <summary>
    ''' Represents the date when a given balanced will expire.
    ''' </summary>
    ''' <remarks>
    ''' This is when the VIP points get deducted from the balance.
    ''' </remarks>
    <XmlElement(Order:=1)>
    Public Property ExpireOn As DateTime

    <XmlElement(Order:=2)>
    Public Property BalanceTypeId As Integer

End Class

<XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class IncludedAttachments

    <XmlElement(Order:=0)>
    Public Property IncludeApplePassBook As Boolean

    <XmlElement(Order:=1)>
    Public Property IncludeICal As Boolean

    <XmlArray(Order:=2)>
    Public Property AdditionalAttachmentTypes As String()

    ''' <summary>
    ''' Builds the list of attachment names: "iOS" when PassBook is included, "iCal" when ICal is
    ''' included, then any AdditionalAttachmentTypes. Duplicates are removed by a case-sensitive
    ''' Distinct, but only when extra types exist. For example, ICal True with extras {"iCal","pdf"}
    ''' first gives "iCal","iCal","pdf", which is reduced to "iCal","pdf". With both flags False and
    ''' no extras the result is an empty list, never Nothing.
    ''' </summary>
    Public Function GetAllAttachmentTypes() As IEnumerable(Of String)

        Dim objAllAttachmentsList As New List(Of String)

        If Me.IncludeApplePassBook Then
            objAllAttachmentsList.Add("iOS")
        End If

        If Me.IncludeICal Then
            objAllAttachmentsList.Add("iCal")
        End If

        If Me.AdditionalAttachmentTypes IsNot Nothing Then
            objAllAttachmentsList.AddRange(Me.AdditionalAttachmentTypes)
            objAllAttachmentsList = objAllAttachmentsList.Distinct().ToList()
        End If

        Return objAllAttachmentsList

    End Function

End Class

<XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class InSeatOrderDeliveryInfo

    Public Property Comment As String

    Public Property DeliveryWindowDescription As String

    Public Property DeliveryWindowValue As String

End Class

Public Class ItemDiscount

    Public Property Description As String = String.Empty

    Public Property Code As String = String.Empty

    ''' <summary>
    ''' Both numeric fields default to -1, not zero, so an unset instance carries -1 here and in
    ''' LoyaltyPointsCost.
    ''' </summary>
    Public Property PriceToUseInCents As Integer = -1

    Public Property LoyaltyPointsCost As Integer = -1

    Public Property IsLoyaltyOnly As Boolean = False

End Class

Public Class ConcessionPackageChildItem
    Public Property ItemId As String
    Public Property ParentSaleItem As ConcessionReference
    Public Property Quantity As Integer

    ''' <summary>
    ''' True only when ParentSaleItem exists and has a non-empty ItemId, so an ItemId of "" gives
    ''' False. Because it has no setter, XmlSerializer skips it.
    ''' </summary>
    Public ReadOnly Property IsParentSaleChildItem As Boolean
        Get
            Return Me.ParentSaleItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.ParentSaleItem.ItemId)
        End Get
    End Property

    Public Property DeliveryInfo As ItemDeliveryInfo
End Class

Public Class ConcessionReference
    Public Property ItemId As String
End Class

Public Class ItemDeliveryInfo
    Public Property Seats As List(Of DeliverySeat)
    Public Property Comment As String
End Class

Public Class DeliverySeat
    Public Property RowId As String
    Public Property SeatNumber As Integer
End Class
