''' <summary>
''' These strings are the route names that client and service must agree on. Renaming a constant
''' changes nothing on the wire, but changing a string value changes the route callers must use.
''' </summary>
Public Module RESTLoyaltyURI

    'Methods which return XML
    Public Const GetMember As String = "member"
    ''' <summary>
    ''' Every value below extends the bare GetMember route with a further segment, except
    ''' GetMemberId, GetNextCardNumber and GetCustomerFilmRatingSummaries, which do not start with
    ''' member/.
    ''' </summary>
    Public Const UpdateMember As String = "member/update"
    Public Const CreateMember As String = "member/create"
    Public Const DeleteMember As String = "member/delete"
    ''' <summary>
    ''' LogOffMember and SignOutMember are distinct strings, so each maps to its own route rather
    ''' than one aliasing the other.
    ''' </summary>
    Public Const LogOffMember As String = "member/logoff"
    Public Const SignOutMember As String = "member/signout"
    Public Const ResetSessionExpiry As String = "member/resetsessionexpiry"
    Public Const GetMemberId As String = "Id"

    Public Const GetWebAccountActivationCode As String = "member/webaccountactivationcode"
    Public Const ActivateWebAccount As String = "member/activatewebaccount"
    Public Const SendActivationCode As String = "member/sendactivationcode"
    Public Const InitiatePasswordReset As String = "member/initiatepasswordreset"
    Public Const ValidatePasswordResetCode As String = "member/validatepasswordresetcode"
    Public Const CompletePasswordReset As String = "member/completepasswordreset"
    Public Const SendUsernameReminder As String = "member/sendusernamereminder"
    Public Const TransferMember As String = "member/transfer"
    Public Const GetNextCardNumber As String = "nextcard"

    Public Const SetMembershipActivated As String = "member/activate"
    Public Const PointsTransaction As String = "member/transaction"
    Public Const ReplaceCard As String = "member/replacecard"
    Public Const GetMemberItemList As String = "member/items"

    Public Const ValidateMember As String = "member/validate"

    Public Const GetMemberTransactionHistory As String = "member/transactions"
    ''' <summary>
    ''' This value is also the start of MessageResponse and MarkMessageAsRead, so route matching
    ''' must compare whole paths to tell them apart.
    ''' </summary>
    Public Const GetMemberMessageList As String = "member/messages"

    ''' <summary>
    ''' The only value here with capital letters; copy it exactly, since a case-sensitive route
    ''' would not match a lower-cased form.
    ''' </summary>
    Public Const VerifyNewMembershipDetails As String = "member/VerifyNewMembershipDetails"
    Public Const SetMemberToActivateOnComplete As String = "member/activateoncomplete"

    Public Const SetEmailChangeForVerification As String = "member/emailchange"
    Public Const VerifyEmailChange As String = "member/verifyemailchange"

    Public Const MessageResponse As String = "member/messages/respond"
    Public Const MarkMessageAsRead As String = "member/messages/markasread"
    Public Const SendMovieFeedback As String = "member/sendmoviefeedback"

    ''' <summary>
    ''' The three manual reward routes share the member/manualrewards/ stem and differ only in their
    ''' final action segment.
    ''' </summary>
    Public Const GetManualRewardsForMember As String = "member/manualrewards/list"
    Public Const GetManualReward As String = "member/manualrewards/get"
    Public Const PurchaseManualReward As String = "member/manualrewards/purchase"
    Public Const TrackUserActivity As String = "member/activity/add"

    ''' <summary>
    ''' GetCustomerRatings is the stem of the four member/customerratings routes after it, whereas
    ''' GetCustomerFilmRatingSummaries drops the member/ prefix entirely.
    ''' </summary>
    Public Const GetCustomerRatings As String = "member/customerratings"
    Public Const SubmitCustomerFilmRating As String = "member/customerratings/film/submit"
    Public Const SubmitCustomerFilmTrailerRating As String = "member/customerratings/filmtrailer/submit"
    Public Const SubmitCustomerExperienceRating As String = "member/customerratings/experience/submit"
    Public Const GetCustomerExperienceRatings As String = "member/customerratings/experience"
    Public Const GetCustomerFilmRatingSummaries As String = "customerratings/filmratingsummaries"

End Module
