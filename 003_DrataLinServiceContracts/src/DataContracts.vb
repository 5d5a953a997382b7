''' <summary>
''' The answer of the data service's list operations.
''' </summary>
Public Class DataResponse
    Inherits Response
End Class

Public Class CreateClientRequest
End Class

Public Class GetCinemaListAllRequest
End Class

Public Class GetTicketTypeListRequest
End Class

Public Class GetMovieShowtimesRequest
End Class

Public Class GiftCardBalanceRequest
End Class

Public Class GetConcessionPrintStreamsRequest
End Class

Public Class OrderHistoryLine
End Class
