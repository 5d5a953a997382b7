' Cinema booking-window records, where a rule owns a list of exceptions and both derive their ID
' from the cinema id and their own numeric id.
Namespace OData

  Public Class AdvanceBookingRule


    ''' <summary>
    ''' Computed from its parts, for example CinemaId "C1" with rule 4 gives "C1-4"; the setter
    ''' discards any assigned value.
    ''' </summary>
    Public Property ID As String
      Get
        Return CinemaId & "-" & AdvanceBookingRuleId
      End Get
      Set
      End Set
    End Property

    Public Property CinemaId As String

    Public Property AdvanceBookingRuleId As Integer

    ''' <summary>
    ''' Starts as an empty list, so it is not Nothing unless replaced.
    ''' </summary>
    Public Property AdvanceBookingRuleExceptions As ICollection(Of AdvanceBookingRuleException) =
                                                      New List(Of AdvanceBookingRuleException)

    Public Property DaysInAdvance As Integer

    Public Property BookingStartTime As Nullable(Of Date)

    Public Property CalulateAdvanceBookingDateFrom As String

    Public Property AdvertiseInAdvance As Boolean

    ''' <summary>
    ''' A stored -1 reads back as Integer.MaxValue; any other value is returned unchanged, so an
    ''' unset field reads as 0.
    ''' </summary>
    Public Property MaxAdvanceMinutesForLoyaltyMember As Integer
      Get
        If _maxAdvanceMinutesForLoyaltyMember <> -1 Then
          Return _maxAdvanceMinutesForLoyaltyMember
        End If
        Return Integer.MaxValue
      End Get
      Set(value As Integer)
        _maxAdvanceMinutesForLoyaltyMember = value
      End Set
    End Property

#Region "Deprecated"
    Private _maxAdvanceMinutesForLoyaltyMember As Integer
#End Region

  End Class

  Public Class AdvanceBookingRuleException

    ''' <summary>
    ''' Built the same way as the rule's ID, and any assigned value is likewise ignored.
    ''' </summary>
    Public Property ID As String
      Get
        Return CinemaId & "-" & AdvanceBookingRuleExceptionId
      End Get
      Set
      End Set
    End Property

    Public Property CinemaId As String

    Public Property AdvanceBookingRuleExceptionId As Integer

    Public Property SalesChannel As String

    Public Property DaysInAdvance As Integer

    Public Property BookingStartTime As Nullable(Of Date)

  End Class

End Namespace
