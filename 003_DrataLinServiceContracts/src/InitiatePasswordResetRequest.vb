Imports System.Xml.Serialization

Imports DrataLin.DataTypes


''' <summary>
''' Username and EmailAddress are both optional plain strings with no default. Either may be
''' Nothing, and this class requires neither of them.
''' </summary>
Public Class InitiatePasswordResetRequest
    Inherits ClientRequest

    ''' <summary>
    ''' Can be passed to a search for a member if supplied
    ''' </summary>
    Public Property Username As String

    ''' <summary>
    ''' Can be passed to a search for a member if supplied
    ''' </summary>
    Public Property EmailAddress As String


    ''' <summary>
    ''' Email data template will be completed and subscriptiongroup code specified
    ''' </summary>
    Public Property EmailData As LoyaltyMemberPasswordResetEmailData

End Class
