' Plain data types for a loyalty program: items with their classes and groups, rewards
' (Recognition and ManualReward), member transaction history with line items and points
' adjustments, and user activity entries. Every member only stores what it is given, through a
' get/set pair or a public field. No member computes, validates or links one value to another, so
' totals, flags and name/alternate-name pairs stay consistent only if the code that fills them
' keeps them so. Collections and object references start as Nothing, except Recognition.Item.
Imports System
Imports System.Xml.Serialization
Imports System.Collections.Generic

Namespace Loyalty


	''' <summary>
	''' Item exposes Code, Name, NameAlt, Description and ItemClassCode as public fields and only
	''' ItemGroupType as a property. XmlSerializer writes both kinds, but code that looks only at
	''' properties sees only ItemGroupType.
	''' </summary>
	Public Class Item
		Public Code As String
		Public Name As String
		''' <summary>
		''' Like the other ...Alt members in this namespace, NameAlt is a separate second-language
		''' text. Nothing here falls back to Name when it is Nothing or empty.
		''' </summary>
		Public NameAlt As String
		Public Description As String
		''' <summary>
		''' ItemClassCode is a plain string, not a reference to an ItemClass object, so any match
		''' against ItemClass.Code has to compare strings.
		''' </summary>
		Public ItemClassCode As String

        Private _ItemGroupType As String
        Public Property ItemGroupType As String
            Get
                Return _ItemGroupType
            End Get
            Set(value As String)
                _ItemGroupType = value
            End Set
        End Property

	End Class


	''' <summary>
	''' ItemClass names its group only through ItemGroupName, a string that corresponds to
	''' ItemGroup.Name. No reference ties the two, so they must be kept equal by hand when either
	''' changes.
	''' </summary>
	Public Class ItemClass
        Private _Code As String
        Public Property Code As String
            Get
                Return _Code
            End Get
            Set(value As String)
                _Code = value
            End Set
        End Property

        Private _Name As String
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        Private _NameAlt As String
        Public Property NameAlt As String
            Get
                Return _NameAlt
            End Get
            Set(value As String)
                _NameAlt = value
            End Set
        End Property

        Private _ItemGroupName As String
        Public Property ItemGroupName As String
            Get
                Return _ItemGroupName
            End Get
            Set(value As String)
                _ItemGroupName = value
            End Set
        End Property
	End Class


	Public Class ItemGroup
        Private _Name As String
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        Private _NameAlt As String
        Public Property NameAlt As String
            Get
                Return _NameAlt
            End Get
            Set(value As String)
                _NameAlt = value
            End Set
        End Property
	End Class

    ''' <summary>
    ''' XmlRoot gives the namespace and element name used when this class is the root of an
    ''' XmlSerializer document. IsNullable False means a Nothing root is not written as an xsi:nil
    ''' element.
    ''' </summary>
    <XmlRoot([Namespace]:="http://loyalty.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
    Public Class LoyaltyFilmIdentifier

        Private _Hopk As String
        ''' <summary>
        ''' Order 0 and 1 make XmlSerializer write Hopk before HoCode. Once any member has an Order,
        ''' XmlSerializer requires one on every serialized public member. A new property added
        ''' without one makes building the serializer throw InvalidOperationException.
        ''' </summary>
        <XmlElement(Order:=0)> _
        Public Property Hopk As String
            Get
                Return _Hopk
            End Get
            Set(value As String)
                _Hopk = value
            End Set
        End Property

        Private _HoCode As String
        <XmlElement(Order:=1)> _
        Public Property HoCode As String
            Get
                Return _HoCode
            End Get
            Set(value As String)
                _HoCode = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' ManualReward keeps its own name and description texts beside a Recognition reference, which
    ''' starts as Nothing. Nothing copies Recognition.Name or Description into these, so the two
    ''' sets of text can differ.
    ''' </summary>
    Public Class ManualReward
        Private _Recognition As Recognition
        Public Property Recognition As Recognition
            Get
                Return _Recognition
            End Get
            Set(value As Recognition)
                _Recognition = value
            End Set
        End Property

        Private _Name As String
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        Private _NameAlt As String
        Public Property NameAlt As String
            Get
                Return _NameAlt
            End Get
            Set(value As String)
                _NameAlt = value
            End Set
        End Property

        Private _Description As String
        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
            End Set
        End Property

        Private _DescriptionAlt As String
        Public Property DescriptionAlt As String
            Get
                Return _DescriptionAlt
            End Get
            Set(value As String)
                _DescriptionAlt = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Holds data for a customer email: the language choice required by IEmailDataCustomerLanguage
    ''' and extra collection text. IsAltLang and CustomerLanguageTag are set independently, and
    ''' nothing here keeps the flag in step with the tag.
    ''' </summary>
    Public Class ManualRewardPurchaseConfirmationEmailData
        Implements IEmailDataCustomerLanguage

        Private _IsAltLang As Boolean
        Public Property IsAltLang As Boolean Implements IEmailDataCustomerLanguage.IsAltLang
            Get
                Return _IsAltLang
            End Get
            Set(value As Boolean)
                _IsAltLang = value
            End Set
        End Property

        ''' <summary>
        ''' AdditionalCollectionInstructions is a single string with no Alt counterpart, unlike
        ''' Recognition.CollectionInstructions and CollectionInstructionsAlt. It holds one text
        ''' whichever language IsAltLang selects.
        ''' </summary>
        Private _AdditionalCollectionInstructions As String
        Public Property AdditionalCollectionInstructions As String
            Get
                Return _AdditionalCollectionInstructions
            End Get
            Set(value As String)
                _AdditionalCollectionInstructions = value
            End Set
        End Property

        Private _CustomerLanguageTag As String
        Public Property CustomerLanguageTag As String Implements IEmailDataCustomerLanguage.CustomerLanguageTag
            Get
                Return _CustomerLanguageTag
            End Get
            Set(value As String)
                _CustomerLanguageTag = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One member transaction with its line items, points adjustments and totals. The identifiers
    ''' differ in nullability. LoyaltyTransactionId is a plain Integer that reads 0 when never set.
    ''' CalrevelTransactionId and LoyaltyCinemaId are Integer? and can be truly absent, so check
    ''' HasValue before reading Value.
    ''' </summary>
    Public Class MemberTransaction

        Private _BookingId As String
        Public Property BookingId As String
            Get
                Return _BookingId
            End Get
            Set(value As String)
                _BookingId = value
            End Set
        End Property

        Private _LoyaltyTransactionId As Integer
        Public Property LoyaltyTransactionId As Integer
            Get
                Return _LoyaltyTransactionId
            End Get
            Set(value As Integer)
                _LoyaltyTransactionId = value
            End Set
        End Property

        Private _CalrevelTransactionId As Integer?
        Public Property CalrevelTransactionId As Integer?
            Get
                Return _CalrevelTransactionId
            End Get
            Set(value As Integer?)
                _CalrevelTransactionId = value
            End Set
        End Property

        ''' <summary>
        ''' TransactionDate is a non-nullable Date, so an unset value reads as Date.MinValue rather
        ''' than Nothing. Its DateTimeKind is whatever the assigned value carries.
        ''' </summary>
        Private _TransactionDate As Date
        Public Property TransactionDate As Date
            Get
                Return _TransactionDate
            End Get
            Set(value As Date)
                _TransactionDate = value
            End Set
        End Property


        Private _LoyaltyCinemaId As Integer?
        Public Property LoyaltyCinemaId As Integer?
            Get
                Return _LoyaltyCinemaId
            End Get
            Set(value As Integer?)
                _LoyaltyCinemaId = value
            End Set
        End Property

        ''' <summary>
        ''' CinemaName and CinemaNameAlt are texts stored on the transaction itself. They are not
        ''' looked up from LoyaltyCinemaId here.
        ''' </summary>
        Private _CinemaName As String
        Public Property CinemaName As String
            Get
                Return _CinemaName
            End Get
            Set(value As String)
                _CinemaName = value
            End Set
        End Property

        Private _CinemaNameAlt As String
        Public Property CinemaNameAlt As String
            Get
                Return _CinemaNameAlt
            End Get
            Set(value As String)
                _CinemaNameAlt = value
            End Set
        End Property


        ''' <summary>
        ''' LineItems starts as Nothing, not as an empty list. Calling Add before a List is assigned
        ''' throws NullReferenceException, and readers must allow for Nothing as well as an empty
        ''' list.
        ''' </summary>
        Private _LineItems As List(Of MemberTransactionLineItem)
        Public Property LineItems As List(Of MemberTransactionLineItem)
            Get
                Return _LineItems
            End Get
            Set(value As List(Of MemberTransactionLineItem))
                _LineItems = value
            End Set
        End Property

        ''' <summary>
        ''' Transaction-level adjustments are kept here, while each MemberTransactionLineItem has
        ''' its own PointsAdjustments list. The two are never merged or summed by these classes.
        ''' </summary>
        Private _PointsAdjustments As List(Of MemberTransactionPointsAdjustment)
        Public Property PointsAdjustments As List(Of MemberTransactionPointsAdjustment)
            Get
                Return _PointsAdjustments
            End Get
            Set(value As List(Of MemberTransactionPointsAdjustment))
                _PointsAdjustments = value
            End Set
        End Property

        ''' <summary>
        ''' The three totals are stored, not computed. Take one 12.00 box office line and one 5.50
        ''' concession line: TotalBoxOfficeValue, TotalConcessionsValue and TotalValue stay 0 until
        ''' set to 12.00, 5.50 and 17.50. Nothing checks that the parts add up to TotalValue or
        ''' match LineItems.
        ''' </summary>
        Private _TotalValue As Decimal
        Public Property TotalValue As Decimal
            Get
                Return _TotalValue
            End Get
            Set(value As Decimal)
                _TotalValue = value
            End Set
        End Property

        Private _TotalBoxOfficeValue As Decimal
        Public Property TotalBoxOfficeValue As Decimal
            Get
                Return _TotalBoxOfficeValue
            End Get
            Set(value As Decimal)
                _TotalBoxOfficeValue = value
            End Set
        End Property

        Private _TotalConcessionsValue As Decimal
        Public Property TotalConcessionsValue As Decimal
            Get
                Return _TotalConcessionsValue
            End Get
            Set(value As Decimal)
                _TotalConcessionsValue = value
            End Set
        End Property

        ''' <summary>
        ''' IsRefund and IsPointsAdjustmentOnly are independent flags and both may be True at once.
        ''' Nothing ties IsPointsAdjustmentOnly to LineItems being Nothing or empty.
        ''' </summary>
        Private _IsRefund As Boolean
        Public Property IsRefund As Boolean
            Get
                Return _IsRefund
            End Get
            Set(value As Boolean)
                _IsRefund = value
            End Set
        End Property

        Private _IsPointsAdjustmentOnly As Boolean
        Public Property IsPointsAdjustmentOnly As Boolean
            Get
                Return _IsPointsAdjustmentOnly
            End Get
            Set(value As Boolean)
                _IsPointsAdjustmentOnly = value
            End Set
        End Property


        ''' <summary>
        ''' Points are grouped per BalanceTypePoints entry, with separate lists for redeemed, earned
        ''' and balance. Each list starts as Nothing and is filled separately. No list is derived
        ''' from the others or from PointsAdjustments.
        ''' </summary>
        Private _TotalPointsRedeemedByBalanceType As List(Of BalanceTypePoints)
        Public Property TotalPointsRedeemedByBalanceType As List(Of BalanceTypePoints)
            Get
                Return _TotalPointsRedeemedByBalanceType
            End Get
            Set(value As List(Of BalanceTypePoints))
                _TotalPointsRedeemedByBalanceType = value
            End Set
        End Property

        Private _TotalPointsEarnedByBalanceType As List(Of BalanceTypePoints)
        Public Property TotalPointsEarnedByBalanceType As List(Of BalanceTypePoints)
            Get
                Return _TotalPointsEarnedByBalanceType
            End Get
            Set(value As List(Of BalanceTypePoints))
                _TotalPointsEarnedByBalanceType = value
            End Set
        End Property


        Private _TotalPointsBalanceByBalanceType As List(Of BalanceTypePoints)
        Public Property TotalPointsBalanceByBalanceType As List(Of BalanceTypePoints)
            Get
                Return _TotalPointsBalanceByBalanceType
            End Get
            Set(value As List(Of BalanceTypePoints))
                _TotalPointsBalanceByBalanceType = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Wraps a list of transactions in one object. The list starts as Nothing, so code reading a
    ''' MemberTransactionDetails must handle Nothing as well as an empty list.
    ''' </summary>
    Public Class MemberTransactionDetails


        Private _MemberTransactions As List(Of MemberTransaction)
        Public Property MemberTransactions As List(Of MemberTransaction)
            Get
                Return _MemberTransactions
            End Get
            Set(value As List(Of MemberTransaction))
                _MemberTransactions = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One line of a MemberTransaction, carrying item and movie texts, an optional session date,
    ''' values, points and two kind flags. Changing any of these does not update the owning
    ''' transaction's totals.
    ''' </summary>
    Public Class MemberTransactionLineItem

        Private _TransactionLineItemId As Integer
        Public Property TransactionLineItemId As Integer
            Get
                Return _TransactionLineItemId
            End Get
            Set(value As Integer)
                _TransactionLineItemId = value
            End Set
        End Property


        Private _ItemName As String
        Public Property ItemName As String
            Get
                Return _ItemName
            End Get
            Set(value As String)
                _ItemName = value
            End Set
        End Property

        Private _ItemNameAlt As String
        Public Property ItemNameAlt As String
            Get
                Return _ItemNameAlt
            End Get
            Set(value As String)
                _ItemNameAlt = value
            End Set
        End Property

        Private _MovieCode As String
        Public Property MovieCode As String
            Get
                Return _MovieCode
            End Get
            Set(value As String)
                _MovieCode = value
            End Set
        End Property

        Private _MovieName As String
        Public Property MovieName As String
            Get
                Return _MovieName
            End Get
            Set(value As String)
                _MovieName = value
            End Set
        End Property

        Private _MovieNameAlt As String
        Public Property MovieNameAlt As String
            Get
                Return _MovieNameAlt
            End Get
            Set(value As String)
                _MovieNameAlt = value
            End Set
        End Property

        ''' <summary>
        ''' SessionDate is Date? and stays Nothing unless assigned, so formatting or comparing it
        ''' needs a HasValue check first.
        ''' </summary>
        Private _SessionDate As Date?
        Public Property SessionDate As Date?
            Get
                Return _SessionDate
            End Get
            Set(value As Date?)
                _SessionDate = value
            End Set
        End Property

        Private _PointsAdjustments As List(Of MemberTransactionPointsAdjustment)
        Public Property PointsAdjustments As List(Of MemberTransactionPointsAdjustment)
            Get
                Return _PointsAdjustments
            End Get
            Set(value As List(Of MemberTransactionPointsAdjustment))
                _PointsAdjustments = value
            End Set
        End Property

        ''' <summary>
        ''' BoxOfficeValue and ConcessionsValue are separate Decimals that default to 0.
        ''' MemberTransaction.TotalBoxOfficeValue and TotalConcessionsValue are not recomputed when
        ''' they change.
        ''' </summary>
        Private _BoxOfficeValue As Decimal
        Public Property BoxOfficeValue As Decimal
            Get
                Return _BoxOfficeValue
            End Get
            Set(value As Decimal)
                _BoxOfficeValue = value
            End Set
        End Property

        Private _ConcessionsValue As Decimal
        Public Property ConcessionsValue As Decimal
            Get
                Return _ConcessionsValue
            End Get
            Set(value As Decimal)
                _ConcessionsValue = value
            End Set
        End Property

        Private _TotalPointsRedeemedByBalanceType As List(Of BalanceTypePoints)
        Public Property TotalPointsRedeemedByBalanceType As List(Of BalanceTypePoints)
            Get
                Return _TotalPointsRedeemedByBalanceType
            End Get
            Set(value As List(Of BalanceTypePoints))
                _TotalPointsRedeemedByBalanceType = value
            End Set
        End Property

        Private _TotalPointsEarnedByBalanceType As List(Of BalanceTypePoints)
        Public Property TotalPointsEarnedByBalanceType As List(Of BalanceTypePoints)
            Get
                Return _TotalPointsEarnedByBalanceType
            End Get
            Set(value As List(Of BalanceTypePoints))
                _TotalPointsEarnedByBalanceType = value
            End Set
        End Property

        ''' <summary>
        ''' IsBoxOfficeItem and IsConcessionItem are two Booleans rather than one choice, so a line
        ''' can be marked as both or as neither. Code that branches on them has to decide which one
        ''' wins.
        ''' </summary>
        Private _IsBoxOfficeItem As Boolean
        Public Property IsBoxOfficeItem As Boolean
            Get
                Return _IsBoxOfficeItem
            End Get
            Set(value As Boolean)
                _IsBoxOfficeItem = value
            End Set
        End Property

        Private _IsConcessionItem As Boolean
        Public Property IsConcessionItem As Boolean
            Get
                Return _IsConcessionItem
            End Get
            Set(value As Boolean)
                _IsConcessionItem = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One points movement in one balance type. PointsEarned and PointsRedeemed sit on the same
    ''' object, so one adjustment can record both. Being Decimal, they can hold fractions, such as
    ''' 2.5 earned and 10 redeemed. The net change is not stored here.
    ''' </summary>
    Public Class MemberTransactionPointsAdjustment

        Private _PointsEarned As Decimal
        Public Property PointsEarned As Decimal
            Get
                Return _PointsEarned
            End Get
            Set(value As Decimal)
                _PointsEarned = value
            End Set
        End Property

        Private _PointsRedeemed As Decimal
        Public Property PointsRedeemed As Decimal
            Get
                Return _PointsRedeemed
            End Get
            Set(value As Decimal)
                _PointsRedeemed = value
            End Set
        End Property

        ''' <summary>
        ''' BalanceTypeId is a plain Integer, so an adjustment never given one reads 0.
        ''' BalanceTypeName and BalanceTypeNameAlt are texts carried with the adjustment, not looked
        ''' up from the Id.
        ''' </summary>
        Private _BalanceTypeId As Integer
        Public Property BalanceTypeId As Integer
            Get
                Return _BalanceTypeId
            End Get
            Set(value As Integer)
                _BalanceTypeId = value
            End Set
        End Property


        Private _BalanceTypeName As String
        Public Property BalanceTypeName As String
            Get
                Return _BalanceTypeName
            End Get
            Set(value As String)
                _BalanceTypeName = value
            End Set
        End Property

        Private _BalanceTypeNameAlt As String
        Public Property BalanceTypeNameAlt As String
            Get
                Return _BalanceTypeNameAlt
            End Get
            Set(value As String)
                _BalanceTypeNameAlt = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A reward record: points cost, availability window, stock counts, limits, collection, display
    ''' and point-of-sale texts, and the related Item. Every value is stored as given. No member
    ''' decides whether the reward can be taken or collected.
    ''' </summary>
    Public Class Recognition
        Private _Id As Integer
        ''' <summary>
        ''' Id and BalanceTypeId are non-nullable and read 0 when unset. The reward connects to a
        ''' balance type only through BalanceTypeId, the same kind of Integer as
        ''' MemberTransactionPointsAdjustment.BalanceTypeId.
        ''' </summary>
        Public Property Id As Integer
            Get
                Return _Id
            End Get
            Set(value As Integer)
                _Id = value
            End Set
        End Property

        Private _BalanceTypeId As Integer
        Public Property BalanceTypeId As Integer
            Get
                Return _BalanceTypeId
            End Get
            Set(value As Integer)
                _BalanceTypeId = value
            End Set
        End Property

        Private _Name As String
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        Private _NameAlt As String
        Public Property NameAlt As String
            Get
                Return _NameAlt
            End Get
            Set(value As String)
                _NameAlt = value
            End Set
        End Property

        ''' <summary>
        ''' RecognitionTypeName is a string, not a RecognitionType reference, so relating it to
        ''' RecognitionType.Name is a string comparison.
        ''' </summary>
        Private _RecognitionTypeName As String
        Public Property RecognitionTypeName As String
            Get
                Return _RecognitionTypeName
            End Get
            Set(value As String)
                _RecognitionTypeName = value
            End Set
        End Property

        Private _CollectionInstructions As String
        Public Property CollectionInstructions As String
            Get
                Return _CollectionInstructions
            End Get
            Set(value As String)
                _CollectionInstructions = value
            End Set
        End Property

        Private _CollectionInstructionsAlt As String
        Public Property CollectionInstructionsAlt As String
            Get
                Return _CollectionInstructionsAlt
            End Get
            Set(value As String)
                _CollectionInstructionsAlt = value
            End Set
        End Property

        ''' <summary>
        ''' QuantityToTake and QuantityEarned are Integer?, and Nothing is distinct from 0. VB
        ''' arithmetic on a Nothing operand yields Nothing: a Nothing QuantityEarned plus 1 gives
        ''' Nothing, not 1.
        ''' </summary>
        Private _QuantityToTake As Integer?
        Public Property QuantityToTake As Integer?
            Get
                Return _QuantityToTake
            End Get
            Set(value As Integer?)
                _QuantityToTake = value
            End Set
        End Property

        Private _QuantityEarned As Integer?
        Public Property QuantityEarned As Integer?
            Get
                Return _QuantityEarned
            End Get
            Set(value As Integer?)
                _QuantityEarned = value
            End Set
        End Property

        ''' <summary>
        ''' PointsCost is a Decimal that defaults to 0 when never set. It is not compared with any
        ''' balance here.
        ''' </summary>
        Private _PointsCost As Decimal
        Public Property PointsCost As Decimal
            Get
                Return _PointsCost
            End Get
            Set(value As Decimal)
                _PointsCost = value
            End Set
        End Property

        Private _ImageName As String
        Public Property ImageName As String
            Get
                Return _ImageName
            End Get
            Set(value As String)
                _ImageName = value
            End Set
        End Property

        Private _Description As String
        Public Property Description As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
            End Set
        End Property

        Private _DescriptionAlt As String
        Public Property DescriptionAlt As String
            Get
                Return _DescriptionAlt
            End Get
            Set(value As String)
                _DescriptionAlt = value
            End Set
        End Property

        Private _PosMessage As String
        Public Property PosMessage As String
            Get
                Return _PosMessage
            End Get
            Set(value As String)
                _PosMessage = value
            End Set
        End Property

        Private _PosMessageAlt As String
        Public Property PosMessageAlt As String
            Get
                Return _PosMessageAlt
            End Get
            Set(value As String)
                _PosMessageAlt = value
            End Set
        End Property

        Private _DisplayRecognition As Boolean
        Public Property DisplayRecognition As Boolean
            Get
                Return _DisplayRecognition
            End Get
            Set(value As Boolean)
                _DisplayRecognition = value
            End Set
        End Property

        ''' <summary>
        ''' Both ends of the availability window are Date? and may each be Nothing on its own.
        ''' Nothing checks that EarliestDateTimeAvailable falls before LatestAvailableDate.
        ''' </summary>
        Private _EarliestDateTimeAvailable As Date?
        Public Property EarliestDateTimeAvailable As Date?
            Get
                Return _EarliestDateTimeAvailable
            End Get
            Set(value As Date?)
                _EarliestDateTimeAvailable = value
            End Set
        End Property

        Private _LatestAvailableDate As Date?
        Public Property LatestAvailableDate As Date?
            Get
                Return _LatestAvailableDate
            End Get
            Set(value As Date?)
                _LatestAvailableDate = value
            End Set
        End Property

        ''' <summary>
        ''' TotalAvailable and TotalTaken are plain counts that default to 0, and the remainder is
        ''' not stored. With 100 available and 40 taken, a caller must compute 60 itself.
        ''' IsUnlimitedReward is a separate flag, so both counts may still hold values while it is
        ''' True.
        ''' </summary>
        Private _TotalAvailable As Integer
        Public Property TotalAvailable As Integer
            Get
                Return _TotalAvailable
            End Get
            Set(value As Integer)
                _TotalAvailable = value
            End Set
        End Property

        Private _TotalTaken As Integer
        Public Property TotalTaken As Integer
            Get
                Return _TotalTaken
            End Get
            Set(value As Integer)
                _TotalTaken = value
            End Set
        End Property

        ''' <summary>
        ''' LimitPerMember is Integer?, so Nothing and 0 are different values that code reading it
        ''' must handle separately.
        ''' </summary>
        Private _LimitPerMember As Integer?
        Public Property LimitPerMember As Integer?
            Get
                Return _LimitPerMember
            End Get
            Set(value As Integer?)
                _LimitPerMember = value
            End Set
        End Property

        ''' <summary>
        ''' Item is a public field, not a property. Unlike every other reference member in this
        ''' namespace, it is created together with the object. Reading Recognition.Item.Code on a
        ''' fresh instance therefore returns Nothing instead of throwing. Assigning another Item
        ''' replaces the reference, and the same Item object can then be shared by several
        ''' Recognitions.
        ''' </summary>
        Public Item As New Item

        Private _IsCollected As Boolean
        Public Property IsCollected As Boolean
            Get
                Return _IsCollected
            End Get
            Set(value As Boolean)
                _IsCollected = value
            End Set
        End Property

        Private _IsUnlimitedReward As Boolean
        Public Property IsUnlimitedReward As Boolean
            Get
                Return _IsUnlimitedReward
            End Get
            Set(value As Boolean)
                _IsUnlimitedReward = value
            End Set
        End Property

        ''' <summary>
        ''' DaysToCollect is Integer? and is stored beside the date window and IsCollected. No date
        ''' is derived from it here.
        ''' </summary>
        Private _DaysToCollect As Integer?
        Public Property DaysToCollect As Integer?
            Get
                Return _DaysToCollect
            End Get
            Set(value As Integer?)
                _DaysToCollect = value
            End Set
        End Property
    End Class

    Public Class RecognitionType
        Private _Name As String
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property

        Private _NameAlt As String
        Public Property NameAlt As String
            Get
                Return _NameAlt
            End Get
            Set(value As String)
                _NameAlt = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One logged activity for a membership: a message id, local and UTC times, and status, text,
    ''' source, action and action-argument strings.
    ''' </summary>
    Public Class UserActivityTrackingEntry

        Private _MembershipId As String
        Public Property MembershipId As String
            Get
                Return _MembershipId
            End Get
            Set(value As String)
                _MembershipId = value
            End Set
        End Property

        Private _MessageId As Integer
        Public Property MessageId As Integer
            Get
                Return _MessageId
            End Get
            Set(value As Integer)
                _MessageId = value
            End Set
        End Property

        ''' <summary>
        ''' Local and UTC times are two separate Dates, and neither is converted from the other
        ''' here. Both must be set, and each keeps whatever DateTimeKind the assigned value carries.
        ''' </summary>
        Private _ActivityTimeLocal As Date
        Public Property ActivityTimeLocal As Date
            Get
                Return _ActivityTimeLocal
            End Get
            Set(value As Date)
                _ActivityTimeLocal = value
            End Set
        End Property

        Private _ActivityTimeUtc As Date
        Public Property ActivityTimeUtc As Date
            Get
                Return _ActivityTimeUtc
            End Get
            Set(value As Date)
                _ActivityTimeUtc = value
            End Set
        End Property

        Private _Status As String
        Public Property Status As String
            Get
                Return _Status
            End Get
            Set(value As String)
                _Status = value
            End Set
        End Property

        Private _Text As String
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
            End Set
        End Property

        Private _Source As String
        Public Property Source As String
            Get
                Return _Source
            End Get
            Set(value As String)
                _Source = value
            End Set
        End Property

        ''' <summary>
        ''' Action and ActionArg are untyped strings that are neither parsed nor checked here.
        ''' </summary>
        Private _Action As String
        Public Property Action As String
            Get
                Return _Action
            End Get
            Set(value As String)
                _Action = value
            End Set
        End Property

        Private _ActionArg As String
        Public Property ActionArg As String
            Get
                Return _ActionArg
            End Get
            Set(value As String)
                _ActionArg = value
            End Set
        End Property
    End Class

End Namespace
