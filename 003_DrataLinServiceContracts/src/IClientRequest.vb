''' <summary>
''' Represents a client specific request
''' </summary>
Public Interface IClientRequest
    ''' <summary>
    ''' Represents the name of the client being serviced
    ''' </summary>
    Property OptionalClientClass As String
    ''' <summary>
    ''' Represents the machine that this client runs on 
    ''' </summary>
    Property OptionalClientId As String
    ''' <summary>
    ''' Represents the specific instance of this client on the machine 
    ''' </summary>
    Property OptionalClientName As String

End Interface
