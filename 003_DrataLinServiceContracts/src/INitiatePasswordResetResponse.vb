Imports System.Xml.Serialization

Imports DrataLin.DataTypes


''' <summary>
''' Unlike most responses here, this one has no XmlRoot and no Result code, so the outcome is
''' read from the flags. Both flags default to False, so check them before using Member.
''' </summary>
Public Class InitiatePasswordResetResponse

    ''' <summary>
    ''' The pasword reset code that can be used to complete the password reset action
    ''' </summary>
    Public Property PasswordResetCode As LoyaltyMemberPasswordResetCode

    ''' <summary>
    ''' The member that matched the details supplied in the password reset request or nothing if the member wasn't able to be identified
    ''' </summary>
    Public Property Member As LoyaltyMember

    ''' <summary>
    ''' True when Member is Nothing because no member with the details supplied can be found.
    ''' Also true if the auth code was not found, in which case the code on the LoyaltyMemberPasswordResetCode will be nothing as well
    ''' </summary>
    Public Property MemberNotFound As Boolean

    ''' <summary>
    ''' True when Member is nothing and there are multiple members that match the criteria specified in the IntiatePasswordResetRequest
    ''' </summary>
    Public Property UniqueMemberCannotBeIdentified As Boolean

End Class
