''' <summary>
''' Represents a request that is language specific
''' </summary>
Public Interface ILanguageRequest
    ''' <summary>
    ''' These are declared as methods, so XML serialization of implementing requests does not
    ''' emit them.
    ''' </summary>
    Function IsPrimaryLang() As Boolean
    Function GetCustomerLanguageTag() As String
End Interface
