' Ticketing order requests carry a read-write user session identifier; this interface is separate
' from IUserSessionRequest despite the matching member.
Namespace Ticketing
Public Interface IOrderRequest
    Property UserSessionId() As String
End Interface
End Namespace
