''' <summary>
''' Four independent Booleans, all False by default. If Success is False and no other flag is
''' set, the failure reason is left unstated.
''' </summary>
Public Class SendLoyaltyActivationCodeResponse

    ''' <summary>
    ''' True when the activation code was sent to the members email
    ''' </summary>
    Public Property Success As Boolean

    ''' <summary>
    ''' True when the member was not found
    ''' </summary>
    Public Property MemberNotFound As Boolean

    ''' <summary>
    ''' True when member was not found and more than one member matched the search criteria
    ''' </summary>
    Public Property UniqueMemberCannotBeIdentified As Boolean

    ''' <summary>
    ''' True when no activation is required for this user
    ''' </summary>
    Public Property NoActivationRequiredForUser As Boolean

End Class
