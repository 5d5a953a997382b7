' Holds values for a customer email about a loyalty email change: the language choice required by
' IEmailDataCustomerLanguage and a verification URL format. Each property only stores what is
' assigned to it.
Imports System

Public Class LoyaltyEmailChangeEmailData
    Implements IEmailDataCustomerLanguage

    Private _IsAltLang As Boolean
    Public Property IsAltLang As Boolean Implements IEmailDataCustomerLanguage.IsAltLang
        Get
            Return _IsAltLang
        End Get
        Set(value As Boolean)
            _IsAltLang = value
        End Set
    End Property

    ''' <summary>
    ''' VerificationUrlFormat is kept as the unformatted string; nothing here fills in its
    ''' placeholders.
    ''' </summary>
    Private _VerificationUrlFormat As String
    Public Property VerificationUrlFormat As String
        Get
            Return _VerificationUrlFormat
        End Get
        Set(value As String)
            _VerificationUrlFormat = value
        End Set
    End Property

    Private _CustomerLanguageTag As String
    Public Property CustomerLanguageTag As String Implements IEmailDataCustomerLanguage.CustomerLanguageTag
        Get
            Return _CustomerLanguageTag
        End Get
        Set(value As String)
            _CustomerLanguageTag = value
        End Set
    End Property

End Class
