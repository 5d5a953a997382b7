''' <summary>
''' Holds two plain records for a password reset. One is the reset code issued for a membership, a
''' Guid with its creation time. The other is the email data, which carries language choice and site
''' URLs.
''' </summary>
Public Class LoyaltyMemberPasswordResetCode
#Region "Properties"
    Public Property MembershipId As String
    Public Property ResetCode As Guid
    Public Property DateCreated As DateTime
#End Region
End Class
''' <summary>
''' The two language properties satisfy IEmailDataCustomerLanguage, so language-aware email code can
''' read this record.
''' </summary>
Public Class LoyaltyMemberPasswordResetEmailData

    Implements IEmailDataCustomerLanguage
    Public Property IsAltLang As Boolean Implements IEmailDataCustomerLanguage.IsAltLang
    Public Property InternetTicketingResetPasswordUrlFormat As String
    Public Property InternetTicketingHomeUrl As String

    Public Property CustomerLanguageTag As String Implements IEmailDataCustomerLanguage.CustomerLanguageTag

End Class
