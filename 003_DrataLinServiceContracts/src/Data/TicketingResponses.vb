' Response shapes for session ticket, seat-plan and ticket-type queries, each pairing an integer
' ResponseCode with its payload; only GetTicketsForSessionResponse sits inside the Data namespace.
Imports DrataLin.DataTypes.DataRepository


Namespace Data

Public Class GetTicketsForSessionResponse
    Public Property ResponseCode As Integer
    Public Property Tickets As IEnumerable(Of SessionTicketType)
End Class

End Namespace

Public Class GetSessionSeatPlanResponse

    Public Property SeatLayoutData As DataTypes.Theatre
    Public Property ResponseCode As Integer

End Class

Public Class GetTicketTypesResponse

    Public Property ResponseCode As Integer
    Public Property TicketTypes As IEnumerable(Of SessionTicketType)

End Class
