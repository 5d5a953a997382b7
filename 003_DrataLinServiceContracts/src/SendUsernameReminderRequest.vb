' Requests a username reminder for an email address and exposes its language choice through
' ILanguageRequest.
Imports DrataLin.DataTypes


Public Class SendUsernameReminderRequest
    Inherits ClientRequest
    Implements ILanguageRequest

    Public Property EmailAddress As String

    Public Property IsAltLang As Boolean

    Public Property CustomerLanguageTag As String

    ''' <summary>
    ''' Negates IsAltLang, so the default False counts as the primary language.
    ''' </summary>
    Public Function IsPrimaryLang() As Boolean Implements ILanguageRequest.IsPrimaryLang
        Return Not IsAltLang
    End Function

    Public Function GetCustomerLanguageTag() As String Implements ILanguageRequest.GetCustomerLanguageTag
        Return CustomerLanguageTag
    End Function
End Class
