''' <summary>
''' Implementers expose a read-write IsAltLang flag and a CustomerLanguageTag string for email data.
''' </summary>
Public Interface IEmailDataCustomerLanguage
  Property IsAltLang() As Boolean
  Property CustomerLanguageTag() As String
End Interface
