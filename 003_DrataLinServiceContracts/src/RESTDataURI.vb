''' <summary>
''' The data service's route templates, the same text as the UriTemplate values in IRESTData;
''' keep the two in step.
''' </summary>
Module RESTDataURI

    Public Const GetCinemas As String = "cinemas"

    Public Const GetCinemasComplete As String = "cinemas/alldata"

    ''' <summary>
    ''' Each brace placeholder binds by name to a parameter of the matching operation; this route
    ''' takes all four values, cinemaId through lang, as path segments, so every one is required for
    ''' a match.
    ''' </summary>
    Public Const GetSalesData As String = "cinemas/{cinemaId}/salesdata/{clientClass}/{days}/{lang}"
    Public Const GetConfig As String = "config/{clientClass}"

    ''' <summary>
    ''' These options are carried as query-string variables, not path segments, so the route still
    ''' matches when some are absent; the gift-card, concession and print-stream routes below also
    ''' begin with a slash, unlike the cinemas and config routes.
    ''' </summary>
    Public Const GetTicketsForSession As String = "/cinemas/{cinemaId}/sessions/{sessionId}/tickets?salesChannelFilter={salesChannelFilter}&userSessionId={userSessionId}&overrideSalesChannelWithIni={overrideSalesChannelWithIni}&includeDynamicallyPricedTickets={includeDynamicallyPricedTickets}&includeTicketPriceFees={includeTicketPriceFees}&returnDiscountInfo={returnDiscountInfo}&includeProductCodeForVouchers={includeProductCodeForVouchers}"

    Public Const GetGiftCardBalance As String = "/gift-cards/balance/{cardNumber}"

    Public Const GetConcessionItems As String = "/concession-items?cinemaId={cinemaId}&clientId={clientId}&userSessionId={userSessionId}"
    Public Const GetConcessionItemsGroupedByTabs As String = "/concession-items-grouped-by-tabs?cinemaId={cinemaId}&clientId={clientId}&userSessionId={userSessionId}"

    Public Const GetSeasonPassDealFilmSessions As String = "cinemas/{cinemaId}/seasonpassdeals/{promotionId}/filmsessions"
    Public Const GetConcessionPrintStreams As String = "/concession-print-streams?cinemaId={cinemaId}&calrevelTransId={calrevelTransId}&itemCode={itemCode}&sequenceNumber={sequenceNumber}&userSessionId={userSessionId}"

    ''' <summary>
    ''' The seat-plan request class binds CinemaId and SessionId, the two values this route takes.
    ''' </summary>
    Public Const GetSessionSeatPlan As String = "cinemas/{cinemaId}/sessions/{sessionId}/seat-plan"

End Module
