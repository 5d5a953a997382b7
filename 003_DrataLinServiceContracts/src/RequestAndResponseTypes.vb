Imports System.Xml.Serialization


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class Request
    ''' <summary>
    ''' This defaults to an empty string rather than Nothing, so XmlSerializer writes an empty
    ''' element instead of leaving it out.
    ''' </summary>
    Public Property UserSessionId() As String = ""

    Public Property CustomerLanguageTag As String = ""

    'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
    'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class Response
    ''' <summary>
    ''' XmlSerializer writes elements in Order sequence. Once one member has an Order, every
    ''' serialized member of the class must have one, or the serializer cannot be constructed. New
    ''' members take the next unused number so existing members keep their positions.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Overridable Property Result() As ResultCode

    <XmlElement(Order:=1)>
    Public Property ErrorDescription() As String


End Class


''' <summary>
''' Each name maps to a fixed number. Renumbering or reusing a value changes its meaning for any
''' client that already compares against it, so new codes are only appended.
''' </summary>
Public Class ResponseCodes

    Public Const OK As Integer = 0
    Public Const UnexpectedError As Integer = 1
    Public Const DBError As Integer = 2
    Public Const MembershipError As Integer = 3 'Session not validated or does not have membership for venue.
    Public Const InvalidRequestData As Integer = 4
    Public Const CinemaConnectError As Integer = 5
    Public Const LoyaltyConnectError As Integer = 6
    Public Const InsufficientPoints As Integer = 7
    Public Const SeatsUnavailable As Integer = 8
    Public Const FailedSeatDataRetrieve As Integer = 9
    Public Const FailedOrderValueProcess As Integer = 10
    Public Const PrepareOrderForCompleteError As Integer = 11
    Public Const PaymentDeclined As Integer = 12
    Public Const PaymentSystemError As Integer = 13
    Public Const PostChargeCommitError As Integer = 14
    Public Const UnpaidBookingsDisallowed As Integer = 15
    Public Const VouchersDisallowed As Integer = 16
    Public Const MemberNotFound As Integer = 17
    Public Const MemberPasswordIncorrect As Integer = 18
    Public Const LoyaltyTimeout As Integer = 19
    Public Const LoyaltyUserNameAlreadyExists As Integer = 20
    Public Const LoyaltyNotSupportedAtCinema As Integer = 21
    Public Const MemberEmailIncorrect As Integer = 22 'member email address not found
    Public Const MemberLoginResetDisallowed As Integer = 23 'password or username change disallowed
    Public Const PaymentSuccessWithErrors As Integer = 24 'Alternate payment system already committed but result is success so send no Void and let client know payment is fine
    Public Const PaymentVoidSuccessPostCommit As Integer = 25 'Payment failed but void of alternate system succeeded - but funds already committed to the system, owners should be informed.
    Public Const PaymentVoidSuccessPreCommit As Integer = 26 'Payment failed but void of alternate system succeeded - payment did not reach commit stage in the system so owners don't need to be informed.
    Public Const PaymentVoidSuccessPayTotalMismatch As Integer = 27 'Payment succeeded at alternate system but pay total did not match order total
    Public Const FailedToAllocateCard As Integer = 28
    Public Const VoucherPinRequired As Integer = 29
    Public Const VoucherNotValid As Integer = 30
    Public Const CouldNotAllocateContiguousSeats As Integer = 31
    Public Const VoucherPinIncorrect As Integer = 32
    Public Const DuplicateVoucher As Integer = 33
    Public Const NoLoyaltyMember As Integer = 34
    Public Const InvalidTicketRecognitionPair As Integer = 35
    Public Const OrderInitFailed As Integer = 36
    Public Const CardWalletAccessTokenInvalid As Integer = 37
    Public Const InsecureCardWalletAccess As Integer = 38
    Public Const RefundBookingFailed As Integer = 39
    Public Const IncorrectBookingMode As Integer = 40
    Public Const AddressNotFound As Integer = 41
    Public Const InvalidAddressModuleConfiguration As Integer = 42
    Public Const OfflinePaymentsDisabled As Integer = 43
    Public Const BookingRefundsDisabled As Integer = 44
    Public Const ExternalPaymentsDisabled As Integer = 45
    Public Const EmailChangeAlreadyVerified As Integer = 46
    Public Const BookingDoesNotExist As Integer = 47
    Public Const BookingIsNotUnpaid As Integer = 48
    Public Const BookingAlreadyCancelled As Integer = 49
    Public Const SessionUnavailable As Integer = 50
    Public Const TicketsNotOnSale As Integer = 51
    Public Const LoyaltyMemberIsBannedFromMakingUnpaidBookings As Integer = 52
    Public Const UnableToRetrieveBookingPrintStream As Integer = 53
    Public Const IncompatibleOrderPurchaseType As Integer = 54
    Public Const ActiveTabUsingIdentifierAlreadyExists As Integer = 55
    Public Const PaymentsProcessed As Integer = 56
    Public Const PaymentErrorPreCommit As Integer = 57
    Public Const LoyaltyPaymentDetailsDontMatchLoggedInMember As Integer = 58
    Public Const ThirdPartyMemberTicketNotApproved As Integer = 59
    Public Const NumberOfVoucherRedemptionsExceeded As Integer = 60
    Public Const OrderCannotBeUniquelyIdentified As Integer = 61
    Public Const OrderDoesNotExist As Integer = 62
    Public Const OrderHasBeenRefunded As Integer = 63
    Public Const TicketPriceOverrideDisallowed As Integer = 64
    Public Const BookingFeeOverrideDisallowed As Integer = 65
    Public Const CompleteOrderWithoutPerformingPaymentDisallowed As Integer = 66
    ''' <summary>
    ''' This is the highest code here. ResultCode already gives 68 to LOYALTYMEMBERALREADYEXISTS,
    ''' so the next new code would be 69.
    ''' </summary>
    Public Const SeatMapRequestedForSoldOutSession As Integer = 67
End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class CreateTabRequest
    Implements IUserSessionRequest

    <XmlElement(Order:=0)>
    Public Overloads Property CinemaId() As String

    <XmlElement(Order:=1)>
    Public Overloads Property Identifier() As String

    <XmlElement(Order:=2)>
    Public Overloads Property Name() As String

    <XmlElement(Order:=3)>
    Public Property UserSessionId() As String _
        Implements IUserSessionRequest.UserSessionId

    ''' <summary>
    ''' Nothing and an empty string are treated alike. Methods are not serialized, so this adds
    ''' nothing to the XML.
    ''' </summary>
    Public Overloads Function HasCinemaId() As Boolean
        Return Not String.IsNullOrEmpty(CinemaId)
    End Function

    ''' <summary>
    ''' This is declared after the method, but its place in the XML comes only from Order, so it
    ''' follows UserSessionId.
    ''' </summary>
    <XmlElement(Order:=4)>
    Public Property CardAccessToken As String

End Class


<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class CreateTabResponse

    ''' <summary>
    ''' This is a plain integer rather than ResultCode, so any numeric code passes through unchanged
    ''' even if the enum has no member for it.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Overloads Property ResponseCode As Int32

    <XmlElement(Order:=1)>
    Public Overloads Property TabCode As String
End Class


''' <summary>
''' The tab service's route segments, the same text as the UriTemplate values in IRESTTab.
''' </summary>
Friend Class RestTabUri
    Public Const CreateTab As String = "create"
    Public Const UpdateTab As String = "update"
End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class UpdateTabRequest
    Implements IUserSessionRequest

    <XmlElement(Order:=0)>
    Public Overloads Property CinemaId() As String


    <XmlElement(Order:=1)>
    Public Overloads Property TabCode() As String


    <XmlElement(Order:=2)>
    Public Overloads Property UserSessionId() As String _
        Implements IUserSessionRequest.UserSessionId

    ''' <summary>
    ''' Order jumps from 2 to 5. Only the relative sequence matters, but new members must still
    ''' avoid numbers already taken.
    ''' </summary>
    <XmlElement(Order:=5)>
    Public Property CardAccessToken As DataTypes.FieldUpdate(Of String)


    ''' <summary>
    ''' Nothing and an empty string both count as no cinema.
    ''' </summary>
    Public Overloads Function HasCinemaId() As Boolean
        Return Not String.IsNullOrEmpty(CinemaId)
    End Function


    ''' <summary>
    ''' Nothing and an empty string both count as no tab code.
    ''' </summary>
    Public Overloads Function HasTabCode() As Boolean
        Return Not String.IsNullOrEmpty(TabCode)
    End Function

End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class UpdateTabResponse

    <XmlElement(Order:=0)>
    Public Overloads Property ResponseCode As Int32

End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class AddConcessionsRequest
    Inherits ClientRequest


    ''' <summary>
    ''' The empty-string defaults mean these elements are written even when the caller never sets
    ''' them.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Overloads Property UserSessionId() As String = ""

    <XmlElement(Order:=1)>
    Public Overloads Property CinemaId() As String = ""

    ''' <summary>
    ''' This is written as a wrapping Concessions element with one child per item. When the array is
    ''' Nothing, no element is written.
    ''' </summary>
    <XmlArray(Order:=2)>
    Public Overloads Property Concessions() As DataTypes.Concession()

    <XmlElement(Order:=3)>
    Public Overloads Property ReturnOrder() As Boolean

    <XmlElement(Order:=4)>
    Public Overloads Property ProcessOrderValue() As Boolean

    ''' <summary>
    ''' This is nullable so that an unset booking mode stays distinct from mode 0.
    ''' </summary>
    <XmlElement(Order:=5)>
    Public Overloads Property BookingMode() As Nullable(Of Int32)

    <XmlElement(Order:=6)>
    Public Overloads Property SessionId() As String

    <XmlElement(Order:=7)>
    Public Property OrderDelivery As DataTypes.OrderDelivery

    <XmlElement(Order:=8)>
    Public Property GiftStoreOrder As Nullable(Of Boolean)

    <XmlElement(Order:=9)>
    Public Property InSeatOrderDeliveryInfo As DataTypes.InSeatOrderDeliveryInfo
End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class AddConcessionsResponse
    Implements IExtendedResultCode
    <XmlElement(Order:=0)>
    Public Overloads Property Result() As ResultCode

    <XmlElement(Order:=1)>
    Public Overloads Property Order() As DataTypes.Order

    ''' <summary>
    ''' This stays 0 until the setter runs. Deserialization assigns through the setter, and this
    ''' element comes after Result. So whenever it is present in the XML, the Result that was read
    ''' is overwritten.
    ''' </summary>
    Private _extendedResultCode As Integer
    <XmlElement(Order:=2)>
    Public Property ExtendedResultCode() As Integer Implements IExtendedResultCode.ExtendedResultCode
        Get
            Return _extendedResultCode
        End Get
        Set(value As Integer)
            ' Setting the extended code also sets Result. A value that names a ResultCode member
            ' is copied across. Any other value makes Result read UnexpectedError, while the exact
            ' number is still kept in this property. Setting Result on its own leaves this
            ' property unchanged.
            If [Enum].IsDefined(GetType(ResultCode), value) Then
                Result = CType(value, ResultCode)
            Else
                Result = ResultCode.UnexpectedError
            End If
            _extendedResultCode = value
        End Set
    End Property
End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class AddSeasonPassTicketsRequest
    Implements IClientRequest
    Implements Ticketing.IOrderRequest 'To use the WSVBridgeClient in other ticketing operations.

    <XmlElement(Order:=0)>
    Public Overloads Property OptionalClientClass() As String Implements IClientRequest.OptionalClientClass

    <XmlElement(Order:=1)>
    Public Overloads Property OptionalClientId() As String Implements IClientRequest.OptionalClientId

    <XmlElement(Order:=2)>
    Public Overloads Property OptionalClientName() As String Implements IClientRequest.OptionalClientName

    ''' <summary>
    ''' UserSessionId fulfils only IOrderRequest. IClientRequest is met by the three Optional
    ''' properties above.
    ''' </summary>
    <XmlElement(Order:=3)>
    Public Overloads Property UserSessionId() As String Implements Ticketing.IOrderRequest.UserSessionId

    <XmlElement(Order:=4)>
    Public Property CinemaId() As String

    <XmlArray(Order:=5)>
    Public Overloads Property SeasonPasses() As List(Of DataTypes.SeasonPass)

    <XmlElement(Order:=6)>
    Public Overloads Property ReturnOrder() As Boolean

    <XmlElement(Order:=7)>
    Public Overloads Property UserSelectedSeatingSupported() As Boolean

    <XmlElement(Order:=8)>
    Public Overloads Property SkipAutoAllocation() As Boolean

    ''' <summary>
    ''' This is nullable, so sending no override stays distinct from an override of 0.
    ''' </summary>
    <XmlElement(Order:=9)>
    Public Overloads Property BookingFeeOverride() As Nullable(Of Int32)

    <XmlElement(Order:=10)>
    Public Overloads Property BookingMode() As Nullable(Of Int32)

End Class


'NB: When modifying this class, take care not to modify its definition in a way that will break compatibility with older clients (e.g. renaming, replacing or removing existing fields).
'It is okay to add new fields, as the older clients will just ignore them (don't know about them and don't care).
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class AddSeasonPassTicketsResponse
    ''' <summary>
    ''' This is a plain integer, so codes that ResultCode does not define still reach the caller
    ''' unchanged.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Overloads Property ResultCode() As Int32
    <XmlElement(Order:=1)>
    Public Overloads Property Order() As DataTypes.Order
    <XmlArray(Order:=2)>
    Public Overloads Property SessionStatuses() As List(Of DataTypes.SessionStatus)

End Class
