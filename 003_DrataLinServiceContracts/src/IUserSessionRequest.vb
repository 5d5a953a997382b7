''' <summary>
''' Gives request types a shared read-write user session identifier property.
''' </summary>
Public Interface IUserSessionRequest
    Property UserSessionId() As String
End Interface
