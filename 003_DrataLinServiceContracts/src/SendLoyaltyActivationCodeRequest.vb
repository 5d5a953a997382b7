Imports DrataLin.DataTypes
Public Class SendLoyaltyActivationCodeRequest
    Inherits ClientRequest
    Implements ILanguageRequest

    ''' <summary>
    ''' Used to identify the member to send the the login details to
    ''' </summary>
    Public Property Username As String

    ''' <summary>
    ''' This is used to identify the member themselves when not supplying Witness IDs 
    ''' </summary>
    Public Property Email As String

    Public Property IsAltLang As Boolean

    ''' <summary>
    ''' A plain string with no default and no format check here.
    ''' </summary>
    Public Property ActivationUrlFormat As String

    Public Property CustomerLanguageTag As String

    ''' <summary>
    ''' IsAltLang defaults to False, so a request is treated as primary language unless the flag
    ''' is set.
    ''' </summary>
    Public Function IsPrimaryLang() As Boolean Implements ILanguageRequest.IsPrimaryLang
        Return Not IsAltLang
    End Function

    ''' <summary>
    ''' Returns the tag as set, which may be Nothing.
    ''' </summary>
    Public Function GetCustomerLanguageTag() As String Implements ILanguageRequest.GetCustomerLanguageTag
        Return CustomerLanguageTag
    End Function
End Class
