' Describes a concession line to send over XML, optionally tied to a parent sale item and carrying
' package child items and delivery details; ConcessionDiscountApplied extends DiscountApplied with
' a quantity.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class Concession

    ''' <summary>
    ''' ItemId, PromoCode and RecognitionId start empty and Quantity starts at zero, so those
    ''' strings are never Nothing on a fresh instance; HeadOfficeItemCode and the object fields stay
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        ItemId = ""
        Quantity = 0
        PromoCode = String.Empty
        RecognitionId = String.Empty
    End Sub

    <XmlElement(Order:=0)>
    Public Property ItemId As String

    <XmlElement(Order:=1)>
    Public Property Quantity As Int32

    <XmlElement(Order:=2)>
    Public Property PromoCode As String

    <XmlElement(Order:=3)>
    Public Property RecognitionId As String

    <XmlElement(Order:=4)>
    Public Property RecognitionSequenceNumber As Int32

    <XmlElement(Order:=5)>
    Public Property IsLoyaltyMembershipActivation As Boolean

    <XmlElement(Order:=6)>
    Public Property HeadOfficeItemCode As String

    <XmlElement(Order:=7)>
    Public Property GetBarcodeFromVGC As Boolean

    <XmlElement(Order:=8)>
    Public Property ParentSaleItem As ConcessionReference

    <XmlElement(Order:=9)>
    Public Property PackageChildItems As List(Of ConcessionPackageChildItem)

    <XmlElement(Order:=10)>
    Public ReadOnly Property IsParentSaleChildItem As Boolean
        Get
            ' True only when a parent is linked with a non-empty ItemId; a missing parent, or an
            ' empty or Nothing ItemId, gives False.
            If ParentSaleItem Is Nothing Then Return False
            Return Not String.IsNullOrEmpty(ParentSaleItem.ItemId)
        End Get
    End Property

    <XmlElement(Order:=11)>
    Public Property DeliveryInfo As ItemDeliveryInfo

End Class

<XmlRoot(Namespace:="http://services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class ConcessionDiscountApplied
    Inherits DiscountApplied

    <XmlElement(Order:=2)>
    Public Property Quantity As Int32
End Class
