Namespace Loyalty

 
  Public Class SignOutMemberRequest
    Inherits ServiceContracts.ClientRequest

    ''' <summary>
    ''' Gets or sets the user session id
    ''' </summary>
    Public Property UserSessionId As String

    ''' <summary>
    ''' Gets or sets a value indicating whether it should cancel the current associated order
    ''' </summary>
    Public Property CancelAssociatedOrder As Boolean
  End Class

 
  Public Class SignOutMemberResponse
    ''' <summary>
    ''' A public field rather than a property; XmlSerializer still writes it, but it cannot hold
    ''' accessor logic.
    ''' </summary>
    Public ResponseCode As Integer

  End Class
End Namespace
