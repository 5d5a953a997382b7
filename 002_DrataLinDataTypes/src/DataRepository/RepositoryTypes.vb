' Describes a ticket type offered for a session as a flat set of settable properties, together
' with the contents of a package: child concession items and child tickets, each with its own
' quantity. The classes hold no logic; a SessionTicketType owns one PackageContent, which in turn
' holds the two child collections. Descriptions come in a main, an alternate and a translated form
' at each level.
Namespace DataRepository

    Public Class SessionTicketType
        Public Property CinemaId As String
        Public Property TicketTypeCode As String
        Public Property AreaCategoryCode As String
        Public Property HeadOfficeGroupingCode As String
        Public Property Description As String
        Public Property DescriptionAlt As String
        Public Property LongDescription As String
        Public Property LongDescriptionAlt As String
        Public Property IsChildOnlyTicket As Boolean
        Public Property IsPackageTicket As Boolean
        Public Property IsRedemptionTicket As Boolean
        Public Property IsComplimentaryTicket As Boolean
        Public Property PriceGroupCode As String
        ''' <summary>
        ''' Prices and fees are held in whole cents, so 12.50 is stored as 1250.
        ''' </summary>
        Public Property PriceInCents As Long
        Public Property SalesChannels As IEnumerable(Of String)
        Public Property ThirdPartyMembershipName As String
        Public Property IsThirdPartyMemberTicket As Boolean
        ''' <summary>
        ''' Nullable members such as this one use Nothing for an absent value, which stays distinct
        ''' from zero.
        ''' </summary>
        Public Property DisplaySequence As Nullable(Of Integer)
        Public Property SurchargeAmount As Nullable(Of Long)
        Public Property IsAvailableForLoyaltyMembersOnly As Boolean
        Public Property IsAvailableAsLoyaltyRecognitionOnly As Boolean
        Public Property LoyaltyRecognitionId As String
        Public Property LoyaltyBalanceTypeId As String
        Public Property LoyaltyQuantityAvailable As Nullable(Of Long)
        Public Property LoyaltyPointsCost As Nullable(Of Decimal)
        Public Property ProductCodeForVoucher As String
        Public Property QuantityAvailablePerOrder As Integer
        Public Property IsDynamicallyPriced As Boolean
        Public Property TotalTicketFeeAmountInCents As Nullable(Of Integer)
        Public Property DescriptionTranslations As IEnumerable(Of Translation)
        Public Property LongDescriptionTranslations As IEnumerable(Of Translation)
        ''' <summary>
        ''' Created along with the instance, so PackageContent is never Nothing on a new object,
        ''' even for a non-package ticket, though its Concessions and Tickets start as Nothing.
        ''' </summary>
        Public Property PackageContent As New PackageContent()
        ''' <summary>
        ''' Unlike PackageContent, this list starts as Nothing, so callers must check it before
        ''' iterating.
        ''' </summary>
        Public Property DiscountsAvailable As List(Of ItemDiscount)
        Public Property HOPK As String
        Public Property MaxServiceFeeInCents As Nullable(Of Long)

    End Class

    Public Class PackageContent
        Public Property Concessions As IEnumerable(Of ChildConcessionItem)
        Public Property Tickets As IEnumerable(Of ChildTicket)
    End Class

    Public Class ChildConcessionItem
        Public Property Id As String
        Public Property HeadOfficeItemCode As String
        Public Property Description As String
        Public Property DescriptionAlt As String
        Public Property ExtendedDescription As String
        Public Property ExtendedDescriptionAlt As String
        Public Property DescriptionTranslations As ICollection(Of Translation)
        Public Property ExtendedDescriptionTranslations As ICollection(Of Translation)
        ''' <summary>
        ''' Count of this item inside one package.
        ''' </summary>
        Public Property Quantity As Integer
    End Class

    Public Class ChildTicket
        Public Property Description As String
        Public Property DescriptionAlt As String
        Public Property DescriptionTranslations As IEnumerable(Of Translation)
        Public Property TicketTypeCode As String
        Public Property Quantity As Integer
    End Class

End Namespace
