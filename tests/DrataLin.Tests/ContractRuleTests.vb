Imports System.IO
Imports System.Xml.Serialization
Imports DrataLin.DataTypes
Imports DrataLin.ServiceContracts
Imports DrataLin.ServiceContracts.Loyalty.CustomerRatings
Imports Xunit

Public Class ContractRuleTests

    ''' <summary>
    ''' Builds a one-element ticket array with quantity 1; callers that need a list for
    ''' SessionTicketOrder convert it with ToList.
    ''' </summary>
    Private Shared Function Tickets(code As String) As TicketType()
        Return {New TicketType With {.TicketTypeCode = code, .Qty = 1}}
    End Function

    <Fact>
    Public Sub SingleSessionTicketOrderUsesItsOwnFields()
        ' With no seats or session set, both checks start false. IsSeatsFirstOrder turns true only
        ' once SelectedSeats holds at least one seat, because an empty list still counts as no
        ' seats.
        Dim request As New AddTicketsRequest With {.TicketTypes = Tickets("A")}
        Assert.False(request.IsSeatsFirstOrder())
        request.SelectedSeats = New List(Of SelectedSeat)
        Assert.False(request.IsSeatsFirstOrder())
        request.SelectedSeats.Add(New SelectedSeat With {.RowIndex = 1})
        Assert.True(request.IsSeatsFirstOrder())

        Assert.False(request.HasSpecifiedASessionId())
        request.SessionId = "7"
        Assert.True(request.HasSpecifiedASessionId())
        ' With no multi-session entries, the single SessionId and TicketTypes are what the
        ' combined getters return.
        Assert.Equal({"7"}, request.GetAllRequestedSessionIds())
        Assert.Equal("A", request.GetAllTicketTypes().Single().TicketTypeCode)
    End Sub

    <Fact>
    Public Sub MultiSessionTicketOrderWinsOverTheSingleSession()
        ' The single SessionId 7 and ticket A are set to show they are ignored once
        ' MultiSessionTicketOrder has entries: the getters return B and C, and the integer ids 42
        ' and 43 as strings.
        Dim request As New AddTicketsRequest With {.SessionId = "7", .TicketTypes = Tickets("A")}
        request.MultiSessionTicketOrder.Add(New SessionTicketOrder With {.SessionId = 42, .TicketTypes = Tickets("B").ToList()})
        request.MultiSessionTicketOrder.Add(New SessionTicketOrder With {.SessionId = 43, .TicketTypes = Tickets("C").ToList()})
        Assert.Equal({"B", "C"}, request.GetAllTicketTypes().Select(Function(t) t.TicketTypeCode))
        Assert.Equal({"42", "43"}, request.GetAllRequestedSessionIds())
        Assert.True(request.HasSpecifiedASessionId())
        ' Zeroing just one entry's id makes HasSpecifiedASessionId false, so every multi-session
        ' entry needs a non-zero id.
        request.MultiSessionTicketOrder(1).SessionId = 0
        Assert.False(request.HasSpecifiedASessionId())
    End Sub

    <Fact>
    Public Sub ExtendedResultCodeSetsResultAndKeepsTheNumber()
        ' Each of these eight responses exposes ExtendedResultCode. The calls below are late-bound
        ' on Object, which needs Option Strict off.
        For Each type In {GetType(AddTicketsResponse), GetType(AddConcessionsResponse), GetType(RemoveTicketsResponse),
                          GetType(RemoveConcessionsResponse), GetType(ApplyDiscountsResponse), GetType(CompleteOrderResponse),
                          GetType(ValidateMemberTicketResponse), GetType(ExternalPaymentStartingResponse)}
            Dim response As Object = Activator.CreateInstance(type)
            response.ExtendedResultCode = ResultCode.SeatsUnavailable
            Assert.Equal(ResultCode.SeatsUnavailable, CType(response.Result, ResultCode))
            ' A known code is copied into Result unchanged. An unknown value such as 999 sets
            ' Result to UnexpectedError, while ExtendedResultCode still returns 999.
            response.ExtendedResultCode = 999
            Assert.Equal(ResultCode.UnexpectedError, CType(response.Result, ResultCode))
            Assert.Equal(999, CInt(response.ExtendedResultCode))
        Next
    End Sub

    <Fact>
    Public Sub FailedResponsesCarryOnlyCodeAndMessage()
        ' FailedResponse fills only the code and the message. LoyaltyConnectError is asserted to
        ' be 6, the rating lists stay Nothing, and the message is Nothing when left out.
        Dim ratings = GetRatingsResponse.FailedResponse(ResponseCodes.LoyaltyConnectError, "down")
        Assert.Equal(6, ratings.ResponseCode)
        Assert.Equal("down", ratings.ResponseMessage)
        Assert.Null(ratings.FilmRatings)
        Assert.Null(ratings.FilmTrailerRatings)
        Dim experience = GetExperienceRatingsResponse.FailedResponse(4)
        Assert.Equal(4, experience.ResponseCode)
        Assert.Null(experience.ResponseMessage)
        Assert.Null(experience.Ratings)
        Assert.Equal(3, SubmitExperienceRatingResponse.FailedResponse(3, "x").ResponseCode)
        Assert.Equal("y", SubmitFilmRatingResponse.FailedResponse(2, "y").ResponseMessage)
        Assert.Equal(5, SubmitFilmTrailerRatingResponse.FailedResponse(5).ResponseCode)
    End Sub

    <Fact>
    Public Sub LanguageRequestsArePrimaryUnlessTheAlternateIsAsked()
        ' All three requests report the primary language by default and hand back the tag they
        ' were given unchanged.
        Dim requests As ILanguageRequest() = {
            New SendUsernameReminderRequest With {.CustomerLanguageTag = "fr-FR"},
            New SendLoyaltyActivationCodeRequest With {.CustomerLanguageTag = "fr-FR"},
            New CompleteOrderRequest With {.CustomerLanguageTag = "fr-FR"}}
        For Each request In requests
            Assert.True(request.IsPrimaryLang())
            Assert.Equal("fr-FR", request.GetCustomerLanguageTag())
        Next
        ' The alternate flag is IsAltLang on the reminder and activation-code requests, but
        ' UseAlternateLanguage on CompleteOrderRequest.
        Assert.False(New SendUsernameReminderRequest With {.IsAltLang = True}.IsPrimaryLang())
        Assert.False(New SendLoyaltyActivationCodeRequest With {.IsAltLang = True}.IsPrimaryLang())
        Assert.False(New CompleteOrderRequest With {.UseAlternateLanguage = True}.IsPrimaryLang())
    End Sub

    <Fact>
    Public Sub AttachmentTypesComeInOrderWithoutDuplicates()
        ' Flags come first, iOS before iCal, and extra types follow with repeats dropped. ICal
        ' plus PDF, iCal, PDF therefore yields iCal then PDF, with the flag's iCal keeping its
        ' place.
        Assert.Empty(New IncludedAttachments().GetAllAttachmentTypes())
        Assert.Equal({"iOS", "iCal"}, New IncludedAttachments With {.IncludeApplePassBook = True, .IncludeICal = True}.GetAllAttachmentTypes())
        Dim attachments As New IncludedAttachments With {.IncludeICal = True, .AdditionalAttachmentTypes = {"PDF", "iCal", "PDF"}}
        Assert.Equal({"iCal", "PDF"}, attachments.GetAllAttachmentTypes())
    End Sub

    ''' <summary>
    ''' A request passes with a cinema id, six and four card digits and two yyyyMMdd dates, or with
    ''' a non-blank transaction number alone. Each failing row breaks one rule: a blank number, a
    ''' hyphenated date, five digits, three digits or an empty cinema id.
    ''' </summary>
    <Theory>
    <InlineData("1", "123456", "7890", "20240101", "20240131", Nothing, True)>
    <InlineData(Nothing, Nothing, Nothing, Nothing, Nothing, "T1", True)>
    <InlineData(Nothing, Nothing, Nothing, Nothing, Nothing, " ", False)>
    <InlineData("1", "123456", "7890", "2024-01-01", "20240131", Nothing, False)>
    <InlineData("1", "12345", "7890", "20240101", "20240131", Nothing, False)>
    <InlineData("1", "123456", "789", "20240101", "20240131", Nothing, False)>
    <InlineData("", "123456", "7890", "20240101", "20240131", Nothing, False)>
    Public Sub FindTransactionNeedsCardDataOrATransactionNumber(cinema As String, six As String, four As String, startDate As String, endDate As String, number As String, valid As Boolean)
        Dim request As New FindTransactionRequest With {.CinemaId = cinema, .FirstSixDigits = six, .LastFourDigits = four,
            .StartDate = startDate, .EndDate = endDate, .TransactionNumber = number}
        Assert.Equal(valid, request.IsValid())
    End Sub

    <Fact>
    Public Sub RefundAndDiscountRequestsCheckTheirRequiredFields()
        ' Refunds need a cinema id, a transaction number and an explicit IsPriorDayRefund. Leaving
        ' that flag unset fails even when the other two are present.
        Assert.True(New RefundTransactionRequest With {.CinemaId = "1", .TransactionNumber = "T1", .IsPriorDayRefund = False}.IsValid())
        Assert.False(New RefundTransactionRequest With {.CinemaId = "1", .TransactionNumber = "T1"}.IsValid())
        Assert.False(New RefundTransactionRequest With {.CinemaId = "", .TransactionNumber = "T1", .IsPriorDayRefund = True}.IsValid())

        ' Discounts need a user session id and a ticket discount list, which may be empty. A
        ' concession list alone, without the session id, fails.
        Assert.True(New ApplyDiscountsRequest With {.UserSessionId = "u", .TicketDiscounts = New List(Of TicketDiscountApplied)}.IsValid())
        Assert.False(New ApplyDiscountsRequest With {.UserSessionId = "u"}.IsValid())
        Assert.False(New ApplyDiscountsRequest With {.ConcessionDiscounts = New List(Of ConcessionDiscountApplied)}.IsValid())
    End Sub

    ' Left as found: each mixes members without Order under an ordered base, or overrides Result under another namespace.
    Private Shared ReadOnly NotXmlReady As String() = {"RemoveTicketsResponse", "RemoveConcessionsResponse", "ApplyDiscountsResponse",
        "ValidateMemberResponse", "GetNextCardNumberResponse", "GetOrderHistoryResponse", "AddTicketsResponse", "ExternalPaymentStartingResponse"}

    ''' <summary>
    ''' Serializes with XmlSerializer and hands the text back through xml so tests can inspect
    ''' element order. It then deserializes that text into a new instance.
    ''' </summary>
    Private Shared Function RoundTrip(Of T)(value As T, ByRef xml As String) As T
        Dim serializer As New XmlSerializer(GetType(T))
        Dim writer As New StringWriter
        serializer.Serialize(writer, value)
        xml = writer.ToString()
        Return CType(serializer.Deserialize(New StringReader(xml)), T)
    End Function

    <Fact>
    Public Sub SoapContractTypesSerializeAsTheirAttributesDeclare()
        Dim assembly = GetType(ClientRequest).Assembly
        ' Gathers every class from this assembly that appears as a parameter or return type on an
        ' interface carrying an attribute named WebServiceAttribute, skipping the names in
        ' NotXmlReady.
        Dim types = assembly.GetTypes().Where(Function(t) t.IsInterface AndAlso t.CustomAttributes.Any(Function(a) a.AttributeType.Name = "WebServiceAttribute")).
            SelectMany(Function(i) i.GetMethods()).SelectMany(Function(m) m.GetParameters().Select(Function(p) p.ParameterType).Concat({m.ReturnType})).
            Where(Function(t) t.Assembly Is assembly AndAlso t.IsClass AndAlso Not NotXmlReady.Contains(t.Name)).Distinct().ToList()
        ' Guards the reflection query: if it matched nothing, the loop below would pass without
        ' checking anything.
        Assert.Contains(GetType(AddTicketsRequest), types)
        For Each type In types
            ' Constructing the serializer is the check itself, since XmlSerializer throws
            ' InvalidOperationException when a type's XML attributes cannot be reconciled.
            Dim serializer As New XmlSerializer(type)
        Next

        Dim xml As String = Nothing
        Dim request As New AddTicketsRequest With {.OptionalClientId = "web", .UserSessionId = "u1", .CustomerLanguageTag = "de"}
        request.MultiSessionTicketOrder.Add(New SessionTicketOrder With {.SessionId = 42, .TicketTypes = Tickets("B").ToList()})
        Dim back = RoundTrip(request, xml)
        ' The base ClientRequest members carry explicit Order values, and this asserts they are
        ' written before the derived UserSessionId.
        Assert.True(xml.IndexOf("<OptionalClientId>") < xml.IndexOf("<UserSessionId>"))
        Assert.Equal("web", back.OptionalClientId)
        Assert.Equal("de", back.CustomerLanguageTag)
        ' The multi-session entry survives deserialization, so the getters still report session 42
        ' and ticket B.
        Assert.Equal({"42"}, back.GetAllRequestedSessionIds())
        Assert.Equal("B", back.GetAllTicketTypes().Single().TicketTypeCode)

        ' Both the mapped UnexpectedError and the raw 999 survive the round trip alongside the
        ' booking id.
        Dim completed = RoundTrip(New CompleteOrderResponse With {.CalrevelBookingId = "B9", .ExtendedResultCode = 999}, xml)
        Assert.Equal(ResultCode.UnexpectedError, completed.Result)
        Assert.Equal(999, completed.ExtendedResultCode)
        Assert.Equal("B9", completed.CalrevelBookingId)

        Dim discounts = RoundTrip(New ApplyDiscountsRequest With {.UserSessionId = "u1",
            .TicketDiscounts = New List(Of TicketDiscountApplied) From {New TicketDiscountApplied With {.ItemId = 3, .DiscountCode = "D", .PackageId = 8}}}, xml)
        Assert.Equal(8, discounts.TicketDiscounts.Single().PackageId)
        Assert.True(discounts.IsValid())

        ' A freshly built PaymentInfo still writes BankReference as an empty element rather than
        ' leaving it out.
        RoundTrip(New PaymentInfo, xml)
        Assert.Contains("<BankReference />", xml)
    End Sub
End Class
