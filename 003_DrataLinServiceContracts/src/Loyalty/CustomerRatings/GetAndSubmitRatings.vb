' Defines the XML message pairs for reading film and film-trailer ratings and for submitting an
' experience, film or film-trailer rating. Each request carries the three client-identifying
' fields of IClientRequest, then a user session id, its payload and an IETF language code. Each
' response carries a response code and message, plus rating lists for the read call. Every root
' shares one XML namespace. Each response offers a shared FailedResponse factory that fills only
' the code and message and leaves any lists Nothing.
Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty
Imports DrataLin.DataTypes.Loyalty.CustomerRatings
Imports DrataLin.ServiceContracts.Loyalty.CustomerRatings

Namespace Loyalty.CustomerRatings

#Region "Get Ratings"

	''' <summary>
	''' IsNullable:=False keeps a null root from being written as an xsi:nil element, and the
	''' namespace here is the same one every other root in this file uses, so all these messages
	''' read and write under one namespace.
	''' </summary>
	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class GetRatingsRequest
		Implements IClientRequest
		''' <summary>
		''' Order numbering starts at 1 here but at 0 in the sibling classes; XmlSerializer uses the
		''' values only for relative sequence, so the element order comes out the same. Once Order
		''' is used on one member the serializer requires it on every serialized member, so any
		''' property added later needs one too.
		''' </summary>
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property OptionalClientClass() As String Implements IClientRequest.OptionalClientClass
		<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
		Public Property OptionalClientId() As String Implements IClientRequest.OptionalClientId
		<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
		Public Property OptionalClientName() As String Implements IClientRequest.OptionalClientName
		<System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
		Public Property UserSessionId() As String
		<System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
		Public Property FilmIdentifiers() As List(Of LoyaltyFilmIdentifier)
		<System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
		Public Property IetfLanguageCode() As String
	End Class

	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class GetRatingsResponse
		''' <summary>
		''' As an Integer, ResponseCode is always written and is 0 unless something sets it.
		''' </summary>
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property ResponseCode() As Integer
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property ResponseMessage() As String

		''' <summary>
		''' The two rating lists stay Nothing unless filled, and the serializer then omits their
		''' elements entirely, so a reader can see either no elements or an empty list.
		''' </summary>
		<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
		Public Property FilmRatings() As List(Of FilmRating)

		<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
		Public Property FilmTrailerRatings() As List(Of FilmTrailerRating)

		''' <summary>
		''' Builds an error reply in one call: for example, FailedResponse(3) yields ResponseCode 3
		''' with ResponseMessage Nothing, so no message element is written and both rating lists are
		''' absent.
		''' </summary>
		Public Shared Function FailedResponse(ByVal responseCode As Integer, Optional ByVal responseMessage As String = Nothing) As GetRatingsResponse
			Dim ret As New GetRatingsResponse
			ret.ResponseCode = responseCode
			ret.ResponseMessage = responseMessage
			Return ret
		End Function
	End Class

#End Region

#Region " Submit Experience Rating "

	''' <summary>
	''' Same shape as the other submit requests, with Order starting at 0 and a single
	''' ExperienceRating as the payload instead of a list of film identifiers.
	''' </summary>
	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class SubmitExperienceRatingRequest
		Implements IClientRequest
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property OptionalClientClass() As String Implements IClientRequest.OptionalClientClass
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property OptionalClientId() As String Implements IClientRequest.OptionalClientId
		<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
		Public Property OptionalClientName() As String Implements IClientRequest.OptionalClientName
		<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
		Public Property UserSessionId() As String
		<System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
		Public Property Rating() As ExperienceRating
		<System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
		Public Property IetfLanguageCode() As String
	End Class

	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class SubmitExperienceRatingResponse
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property ResponseCode() As Integer
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property ResponseMessage() As String

		''' <summary>
		''' Works like GetRatingsResponse.FailedResponse, but this response has no payload, so the
		''' code and message are all it holds.
		''' </summary>
		Public Shared Function FailedResponse(ByVal responseCode As Integer, Optional ByVal responseMessage As String = Nothing) As SubmitExperienceRatingResponse
			Dim ret As New SubmitExperienceRatingResponse
			ret.ResponseCode = responseCode
			ret.ResponseMessage = responseMessage
			Return ret
		End Function
	End Class

#End Region

#Region " Submit Film Rating "

	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class SubmitFilmRatingRequest
		Implements IClientRequest
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property OptionalClientClass() As String Implements IClientRequest.OptionalClientClass
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property OptionalClientId() As String Implements IClientRequest.OptionalClientId
		<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
		Public Property OptionalClientName() As String Implements IClientRequest.OptionalClientName
		<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
		Public Property UserSessionId() As String
		''' <summary>
		''' A single FilmRating per submission; GetRatingsResponse returns a list of the same
		''' FilmRating type, so reading and submitting share one shape.
		''' </summary>
		<System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
		Public Property Rating() As FilmRating
		<System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
		Public Property IetfLanguageCode() As String
	End Class

	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class SubmitFilmRatingResponse
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property ResponseCode() As Integer
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property ResponseMessage() As String

		Public Shared Function FailedResponse(ByVal responseCode As Integer, Optional ByVal responseMessage As String = Nothing) As SubmitFilmRatingResponse
			Dim ret As New SubmitFilmRatingResponse
			ret.ResponseCode = responseCode
			ret.ResponseMessage = responseMessage
			Return ret
		End Function
	End Class

#End Region

#Region " Submit Film Trailer Rating "

	''' <summary>
	''' Same layout as the film-rating request except that Rating is a FilmTrailerRating, the type
	''' listed in GetRatingsResponse.FilmTrailerRatings.
	''' </summary>
	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class SubmitFilmTrailerRatingRequest
		Implements IClientRequest
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property OptionalClientClass() As String Implements IClientRequest.OptionalClientClass
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property OptionalClientId() As String Implements IClientRequest.OptionalClientId
		<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
		Public Property OptionalClientName() As String Implements IClientRequest.OptionalClientName
		<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
		Public Property UserSessionId() As String
		<System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
		Public Property Rating() As FilmTrailerRating
		<System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
		Public Property IetfLanguageCode() As String
	End Class

	<System.Xml.Serialization.XmlRoot(namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
	Public Class SubmitFilmTrailerRatingResponse
		<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
		Public Property ResponseCode() As Integer
		<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
		Public Property ResponseMessage() As String

		''' <summary>
		''' Builds a response carrying only the given code and optional message, as the other
		''' FailedResponse factories in this file do.
		''' </summary>
		Public Shared Function FailedResponse(ByVal responseCode As Integer, Optional ByVal responseMessage As String = Nothing) As SubmitFilmTrailerRatingResponse
			Dim ret As New SubmitFilmTrailerRatingResponse
			ret.ResponseCode = responseCode
			ret.ResponseMessage = responseMessage
			Return ret
		End Function
	End Class

#End Region


End Namespace
