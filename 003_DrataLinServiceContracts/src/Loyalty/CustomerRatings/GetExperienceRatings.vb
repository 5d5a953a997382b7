' Defines the XML request and response pair for fetching customer experience ratings. The request
' carries the three client-identity properties required by IClientRequest, then the session,
' cinema, transaction, rating-type and language details. The XmlElement Order values fix the
' element sequence, starting at 1 in the request and at 0 in the response. The response's shared
' FailedResponse factory builds an error reply that carries only a code and an optional message.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty.CustomerRatings
Imports DrataLin.DataTypes.Constants

Namespace Loyalty.CustomerRatings
#Region "GetCustomerExperienceRatings"

    <XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
    Public Class GetExperienceRatingsRequest : Implements IClientRequest

#Region "Properties"
        <XmlElement(Order:=1)>
        Public Property OptionalClientClass As String Implements IClientRequest.OptionalClientClass

        <XmlElement(Order:=2)>
        Public Property OptionalClientId As String Implements IClientRequest.OptionalClientId

        <XmlElement(Order:=3)>
        Public Property OptionalClientName As String Implements IClientRequest.OptionalClientName

        <XmlElement(Order:=4)>
        Public Property UserSessionId As String

        <XmlElement(Order:=5)>
        Public Property LoyaltyCinemaId As Integer

        <XmlElement(Order:=6)>
        Public Property CinemaTransactionNumber As Integer

        ''' <summary>
        ''' Because XmlElement is applied to a List, each rating type serializes as its own repeated
        ''' RatingTypes element with no wrapping element.
        ''' </summary>
        <XmlElement(Order:=7)>
        Public Property RatingTypes As List(Of String)

        <XmlElement(Order:=8)>
        Public Property SessionTime As Date

        <XmlElement(Order:=9)>
        Public Property IetfLanguageCode As String
#End Region

    End Class

    <XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
    Public Class GetExperienceRatingsResponse

#Region "Properties"
        <XmlElement(Order:=0)>
        Public Property ResponseCode As Integer

        <XmlElement(Order:=1)>
        Public Property ResponseMessage As String

        <XmlElement(Order:=2)>
        Public Property Ratings As List(Of ExperienceRating)
#End Region

        ''' <summary>
        ''' Ratings is never set here, so a failure reply has no rating elements; a Nothing message
        ''' is left out of the serialized XML entirely.
        ''' </summary>
        Public Shared Function FailedResponse(ByVal responseCode As Integer, Optional ByVal responseMessage As String = Nothing) As GetExperienceRatingsResponse
            Dim responseObj As New GetExperienceRatingsResponse()
            responseObj.ResponseCode = responseCode
            responseObj.ResponseMessage = responseMessage
            Return responseObj
        End Function

    End Class

#End Region

End Namespace
