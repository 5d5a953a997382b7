' Defines the XML request objects for session, ticket-type, seat-plan and showtime lookups, each
' keyed by a CinemaId string. Most strings default to empty and integers to zero, so an unset
' field still serializes as an element. OptionalMovieId, OptionalBizDate, both seat-plan fields
' and GetShowtimeDateListRequest.CinemaId start as Nothing instead and are left out of the XML
' when unset. GetSessionSeatPlanRequest alone uses the ServiceContracts XML namespace and is
' marked Serializable.
Imports System.ServiceModel

<Xml.Serialization.XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetSessionListRequest

    Public Property CinemaId As String = ""
    Public Property MovieId As String = ""
    Public Property OptionalMovieId As String
    Public Property OptionalMovieName As String = ""
    Public Property OptionalOperatorCode As String = ""
    Public Property OptionalClientClass As String = ""
    Public Property OptionalEventCode As String = ""
    ''' <summary>
    ''' These are plain Integers, so a zero the caller sends cannot be told apart from one the
    ''' caller left unset.
    ''' </summary>
    Public Property OptionalBizStartHourOfDay As Integer = 0
    Public Property OptionalBizDate As String = Nothing
    Public Property OptionalSessionDisplayCutOff As Integer = 0

End Class

<Xml.Serialization.XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetSessionInfoRequest

    Public Property CinemaId As String = ""
    Public Property SessionId As String = ""

End Class

<Xml.Serialization.XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetTicketTypePackageRequest

    Public Property CinemaId As String = ""
    Public Property SessionId As String = ""
    Public Property TicketTypeCode As String = ""

End Class

<Xml.Serialization.XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetTicketTypeFromBarcodeRequest

    Public Property CinemaId As String = ""
    Public Property SessionId As String = ""
    Public Property Barcode As String = ""

End Class

<Xml.Serialization.XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.ServiceContracts/1/", IsNullable:=False)>
<System.Serializable()>
Public Class GetSessionSeatPlanRequest

    Public Property CinemaId As String
    Public Property SessionId As String

End Class

<Xml.Serialization.XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetShowtimeDateListRequest

    Public Property OptionalBizStartHourOfDay As Int32 = 0
    Public Property CinemaId As String

End Class
