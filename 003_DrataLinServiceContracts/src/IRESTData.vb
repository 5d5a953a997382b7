Imports System.ServiceModel
Imports System.ServiceModel.Web

''' <summary>
''' A trimmed down version of the data WCF service
''' After the movement of all the Web services to a RESTful interface
''' the ONLY WCF service used to access data is an internal security token.
''' This interface will only be XMLHttMRequest POST calls to the data 
''' to retrieve cinema sales data etc.
''' </summary>
<ServiceContract([Namespace]:="http://cinema-services.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTData

#Region " Retrieve cinema info "

    ''' <summary>
    ''' Retrieve all cinema data
    ''' </summary>
    <Obsolete("This method is now superceded by the OData service.")> _
    <OperationContract()> _
    <WebGet(UriTemplate:="cinemas", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetCinemas() As String

    ''' <summary>
    ''' Returns a set of complex lookup data based on result sets
    ''' - cinema
    ''' - Films (Movie Start Date is todays date and movie end date is in the future
    ''' - Marketing events
    ''' - Add ons
    ''' - Sessions
    ''' - Tickets - Standard pricing, Big City pricing etc.
    ''' </summary>
    <Obsolete("This method is now superceded by the OData service.")> _
    <OperationContract()> _
    <WebGet(UriTemplate:="cinemas/alldata", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetCinemasComplete() As String

#End Region

    ''' <summary>
    ''' Used to pull back all film session (performance data) for a particular cinema (sales data).
    ''' The Loyalty Service determines what fields to return based on member status/...
    ''' </summary>
    ''' <remarks>Processes the client class (previously included the ini 
    ''' salesChannel value for Kiosk, Web, etc. permitting ticket pricing
    ''' by channel)</remarks>
    <Obsolete("This method is now superceded by the OData service.")> _
    <OperationContract()> _
    <WebGet(UriTemplate:="cinemas/{cinemaId}/salesdata/{clientClass}/{days}/{lang}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetSalesData(ByVal cinemaId As String, ByVal clientClass As String, ByVal days As String, ByVal lang As String) As String

    ''' <summary>
    ''' {clientClass} is a path segment, and UriTemplate only converts query-string variables to
    ''' other types, so this parameter has to stay String. The same holds for every path
    ''' variable in this contract. Obsolete only raises compiler warnings for code that calls
    ''' the interface; with OperationContract still present, the endpoint stays exposed. Like
    ''' the other obsolete members, it returns a String, which the JSON formatter sends as a
    ''' quoted string literal.
    ''' </summary>
    <WebGet(UriTemplate:="config/{clientClass}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json), OperationContract()> _
    <Obsolete("This method is now superceded by the OData service.")> _
    Function GetConfig(ByVal clientClass As String) As String

    ''' <summary>
    ''' Gets tickets for a session
    ''' </summary>
    <OperationContract()>
    <WebGet(UriTemplate:="/cinemas/{cinemaId}/sessions/{sessionId}/tickets?salesChannelFilter={salesChannelFilter}&userSessionId={userSessionId}&overrideSalesChannelWithIni={overrideSalesChannelWithIni}&includeDynamicallyPricedTickets={includeDynamicallyPricedTickets}&includeTicketPriceFees={includeTicketPriceFees}&returnDiscountInfo={returnDiscountInfo}&includeProductCodeForVouchers={includeProductCodeForVouchers}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetTicketsForSession(ByVal cinemaId As String, ByVal sessionId As String, ByVal salesChannelFilter As String, ByVal userSessionId As String, ByVal overrideSalesChannelWithIni As String, Optional ByVal includeDynamicallyPricedTickets As Boolean = False, Optional ByVal includeTicketPriceFees As Boolean = False, Optional ByVal returnDiscountInfo As Boolean = False, Optional ByVal includeProductCodeForVouchers As Boolean = False) As ServiceContracts.Data.GetTicketsForSessionResponse

    ''' <summary>
    ''' Gets the Gift Card balance.
    ''' </summary>
    <OperationContract()>
    <WebGet(UriTemplate:="/gift-cards/balance/{cardNumber}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetGiftCardBalance(ByVal cardNumber As String) As GetGiftCardBalanceResponse

    ''' <summary>
    ''' Gets concession items for a cinema.
    ''' </summary>
    <OperationContract()>
    <WebGet(UriTemplate:="/concession-items?cinemaId={cinemaId}&clientId={clientId}&userSessionId={userSessionId}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetConcessionItems(ByVal cinemaId As String, ByVal clientId As String, ByVal userSessionId As String) As DrataLin.ServiceContracts.Data.GetConcessionItemsResponse

    ''' <summary>
    ''' Gets concession items for a cinema grouped by tab ids.
    ''' </summary>
    <OperationContract()>
    <WebGet(UriTemplate:="/concession-items-grouped-by-tabs?cinemaId={cinemaId}&clientId={clientId}&userSessionId={userSessionId}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetConcessionItemsGroupedByTabs(ByVal cinemaId As String, ByVal clientId As String, ByVal userSessionId As String) As DrataLin.ServiceContracts.Data.GetConcessionItemsGroupedByTabsResponse

    ''' <summary>
    ''' Retrieve all film session (performance data) for a particular cinema (sales data).
    ''' </summary>
    ''' <param name="cinemaId">The cinema id.</param>
    <OperationContract()>
    <WebGet(UriTemplate:="cinemas/{cinemaId}/seasonpassdeals/{promotionId}/filmsessions", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetSeasonPassDealFilmSessions(ByVal cinemaId As String, ByVal promotionId As String) As DrataLin.ServiceContracts.Data.GetSeasonPassDealFilmSessionsResponse

    ''' <summary>
    ''' Gets concession print streams for a cinema
    ''' </summary>
    <OperationContract()>
    <WebGet(UriTemplate:="/concession-print-streams?cinemaId={cinemaId}&calrevelTransId={calrevelTransId}&itemCode={itemCode}&sequenceNumber={sequenceNumber}&userSessionId={userSessionId}", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetConcessionPrintStreams(ByVal cinemaId As String, ByVal calrevelTransId As Integer, ByVal itemCode As String, ByVal sequenceNumber As Integer, ByVal userSessionId As String) As GetConcessionPrintStreamsResponse

    ''' <summary>
    ''' The seat plan shares the cinemas/{cinemaId}/sessions/{sessionId} prefix with the tickets
    ''' template, and only the final literal segment tells them apart. WCF refuses to open if
    ''' two GET templates are equivalent. A leading slash, as on the tickets template, makes no
    ''' difference, since both resolve against the base address. Both ids arrive as path strings
    ''' with no type checking, and the Bare style returns GetSessionSeatPlanResponse unwrapped.
    ''' </summary>
    <OperationContract()> _
    <WebGet(UriTemplate:="cinemas/{cinemaId}/sessions/{sessionId}/seat-plan", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetSessionSeatPlan(ByVal cinemaId As String, ByVal sessionId As String) As GetSessionSeatPlanResponse

End Interface
