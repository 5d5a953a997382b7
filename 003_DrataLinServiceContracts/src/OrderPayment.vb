Option Strict On
Option Explicit On
Imports DrataLin.DataTypes
Imports System.Xml.Serialization

''' <summary>
''' Carries a request to complete an order, this is an internal paying method used to pay
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class OrderPaymentRequest
    Implements IClientRequest


    ''' <summary>
    ''' Gets or sets the User Session ID
    ''' </summary>
    Public Property UserSessionId As String

    ''' <summary>
    ''' OrderPaymentRequest implements IClientRequest directly instead of inheriting
    ''' ClientRequest, so these client fields are declared here as plain auto-properties with no
    ''' checks, and none of them is required.
    ''' </summary>
    Public Property OptionalClientClass As String Implements IClientRequest.OptionalClientClass
    Public Property OptionalClientId As String Implements IClientRequest.OptionalClientId
    Public Property OptionalClientName As String Implements IClientRequest.OptionalClientName

    ''' <summary>
    ''' Gets Or sets the paymentInfo fro the transaction
    ''' </summary>
    Public Property PaymentInfo As DrataLin.DataTypes.PaymentInfo

    ''' <summary>
    ''' Carried as supplied: nothing here checks or formats it, and it stays Nothing when the
    ''' request omits it.
    ''' </summary>
    Public Property CustomerZipCode As String

    ''' <summary>
    ''' Gets or sets whether the user has selected to see the website in an alternative language.
    ''' </summary>
    Public Property UseAlternateLanguage As Boolean

    ''' <summary>
    ''' Gets or sets the language tag that was requested by the client application.
    ''' </summary>
    Public Property CustomerLanguageTag As String
    
End Class

''' <summary>
''' Provide the response for a payment only transaction. This class returns only the peacock response of the transaction using a payment info
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class OrderPaymentResponse

    ''' <summary>
    ''' Gets or sets the return code for the payment
    ''' </summary>
    Public Property ResponseCode As Integer


    ''' <summary>
    ''' Gets or sets the payment info returned for the payment
    ''' </summary>
    Public Property PaymentInfo As DrataLin.DataTypes.PaymentInfo

End Class
