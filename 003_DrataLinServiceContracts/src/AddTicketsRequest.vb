Imports DrataLin.DataTypes
Imports System.Xml.Serialization
Imports System.Collections.Generic

<XmlRoot("AddTicketsRequest", Namespace:="http://calrevel.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class AddTicketsRequest
    Inherits ClientRequest

    ''' <summary>
    ''' The Order values fix the element sequence in the serialized XML. Renumbering, reordering
    ''' or reusing a number changes the message layout that clients send.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Property UserSessionId As String = ""

    'The cinema unique identifier
    <XmlElement(Order:=1)>
    Public Property CinemaId As String = ""

    'The session unique identifier
    <XmlElement(Order:=2)>
    Public Property SessionId As String

    'The requested tickets to add to the order. The availability of the requested tickets is determined using the allowable seats per ticket (i.e. ticketing rules).
    <XmlArray(Order:=3)>
    Public Property TicketTypes As TicketType()

    'Indicates whether the order should be returned in the Add Tickets response.
    <XmlElement(Order:=4)>
    Public Property ReturnOrder As Boolean

    'Indicates whether the seat data should be returned in the Add Tickets response. This data is large so should only be requested if required.
    <XmlElement(Order:=5)>
    Public Property ReturnSeatData As Boolean

    'Indicates if the pricing and ticketing rules should be processed. Usually used as a pre check before prior to the application of discounts.
    <XmlElement(Order:=6)>
    Public Property ProcessOrderValue As Boolean

    'Indicates if the calling calrevel client supports user selected seating, default this option to True if possible. 
    <XmlElement(Order:=7)>
    Public Property UserSelectedSeatingSupported As Boolean

    'Indicates whether seats will be selected; this is used specifically with Advanced Bookings
    <XmlElement(Order:=8)>
    Public Property SkipAutoAllocation As Boolean

    'Indicates whether all seat priorities will be returned
    <XmlElement(Order:=9)>
    Public Property IncludeAllSeatPriorities As Boolean

    'Indicates whether to include seat numbers in the seat data
    <XmlElement(Order:=10)>
    Public Property IncludeSeatNumbers As Boolean

    'Indicates whether to exclude seating areas that have no tickets allocated to them
    <XmlElement(Order:=11)>
    Public Property ExcludeAreasWithoutTickets As Boolean

    'Indicates whether to return any discount info supplied by the host
    <XmlElement(Order:=12)>
    Public Property ReturnDiscountInfo As Boolean

    'Override the booking fee to charge for this order
    'Omitting the override will result in the client service to default to the event specific booking fees as configured in Advanced Scheduling
    <XmlElement(Order:=13)>
    Public Property BookingFeeOverride As Int32?

    'Only available on the cinema supplied when calling the cinema on a booking mode other than 1
    <XmlElement(Order:=14)>
    Public Property BookingMode As Int32?

    'if the user changes their ticket order and requests the new order we need to allocate all the seats again
    '(with the exception of movie seating - this seating can be maintained).
    'e.g. The user has 1 disabled seat and selects 3 seats. The user decides to change the order by adding 2 ordinary tickets.
    'In this scenario the disabled seat allocated to the
    '1st ticket type should be maintained by the movie seating logic. However, the 3 seats 
    'previously allocated should not and the application of movie seating may result in the exclusion or inclusion of different seats.
    <XmlElement(Order:=15)>
    Public Property ReorderSessionTickets As Boolean

    'Ticket types being ordered for different session
    <XmlArray(Order:=16)>
    Public Property MultiSessionTicketOrder As List(Of SessionTicketOrder) = New List(Of SessionTicketOrder)

    ' The language selection determined by the client UI / client preferences
    <XmlElement(Order:=17)>
    Public Property CustomerLanguageTag As String

    <XmlElement(Order:=18)>
    Public Property ReturnSeatDataFormat As Integer

    'Seats allocated on client side
    <XmlArray(Order:=19)>
    Public Property SelectedSeats As List(Of SelectedSeat)

    ''' <summary>
    ''' A request counts as seats-first only when the client sent at least one seat. A list that
    ''' is Nothing and an empty list both return False.
    ''' </summary>
    Public Function IsSeatsFirstOrder() As Boolean
        Return Not SelectedSeats Is Nothing AndAlso SelectedSeats.Any()
    End Function

    ''' <summary>
    ''' Any entry in MultiSessionTicketOrder makes the multi-session list win, and the
    ''' single-session TicketTypes is then ignored. Otherwise TicketTypes is returned as it
    ''' stands, so the result can be Nothing when the client sent no tickets.
    ''' </summary>
    Public Function GetAllTicketTypes() As IEnumerable(Of TicketType)
        If MultiSessionTicketOrder.Any() Then
            Return MultiSessionTicketOrder.SelectMany(Function(o) o.TicketTypes)
        Else
            Return TicketTypes
        End If
    End Function

    ''' <summary>
    ''' In multi-session mode every entry must carry a positive session id, so one zero or
    ''' negative id fails the whole check. In single-session mode any non-empty SessionId string
    ''' passes.
    ''' </summary>
    Public Function HasSpecifiedASessionId() As Boolean
        If MultiSessionTicketOrder.Any() Then
            Return MultiSessionTicketOrder.All(Function(o) o.SessionId > 0)
        Else
            Return Not String.IsNullOrEmpty(SessionId)
        End If
    End Function

    ''' <summary>
    ''' Multi-session ids are numeric and converted to strings, so 42 becomes "42". The
    ''' single-session branch always yields one element, even when SessionId is Nothing, so call
    ''' HasSpecifiedASessionId first.
    ''' </summary>
    Public Function GetAllRequestedSessionIds() As IEnumerable(Of String)
        If MultiSessionTicketOrder.Any() Then
            Return MultiSessionTicketOrder.Select(Function(o) Convert.ToString(o.SessionId))
        Else
            Return {SessionId}
        End If
    End Function
End Class
