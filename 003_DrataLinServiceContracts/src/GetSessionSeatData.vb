Option Strict On
Option Explicit On

Imports DrataLin.DataTypes

''' <summary>
'''Carries a request to GetSessionSeatData requests.
''' We are returning the Order object here, along with the seat plan. In the
''' Rails product one use case is to show members the seat plan earlier in the
''' booking process so they can start allocating tickets. For members we want to 
''' suppress concessions and packages by default.
''' </summary>
<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetSessionSeatDataRequest
	Inherits ClientRequest

	''' <summary>
	''' Gets or sets the cinema Id.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property CinemaId As String = ""

	''' <summary>
	''' Gets or sets the session Id.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property SessionId As String = ""


	''' <summary>
	''' Gets or sets user/member session id.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=2)> _
	Public Property UserSessionId As String = ""

	''' <summary>
	''' Gets or sets a value indicating whether the order should be updated and returned.
	'''We are returning the Order object here, along with the seat plan. In the
	''' Rails product one use case is to show members the seat plan earlier in the
	''' booking process so they can start allocating tickets. For members we want to 
	''' suppress concessions and packages by default.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=3)> _
	Public Property ReturnOrder() As Boolean

	''' <summary>
	''' Gets or sets a value indicating whether areas without tickets should be excluded from the output.
	'''Default should be to exclude, but include when running remix.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=4)> _
	Public Property ExcludeAreasWithoutTickets() As Boolean


	''' <summary>
	''' Gets or sets a value indicating whether broken seats should be included in the output.
	'''Only relevant where ReturnOrder = true
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=5)> _
	Public Property IncludeBrokenSeats() As Boolean

	''' <summary>
	''' Gets or sets a value indicating whether house and special seats should be included in the output.
	'''Only relevant where ReturnOrder = true
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=6)> _
	Public Property IncludeHouseSpecialSeats() As Boolean

	''' <summary>
	''' Gets or sets a value indicating whether grey and sofa seats should be returned in the output.
	'''Only relevant where ReturnOrder = true
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=7)> _
	Public Property IncludeGreyAndSofaSeats() As Boolean


	''' <summary>
	''' Gets or sets a value indicating whether all Seats in layout are included in the output.
	'''Only relevant where ReturnOrder = true
	'''Only returns allocated seats in xml structure if we aren't using this.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=8)> _
	Public Property IncludeAllSeatPriorities() As Boolean

	''' <summary>
	''' Gets or sets a value indicating whether seat number needs to be returned.
	'''Only relevant where ReturnOrder = true
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=9)> _
	Public Property IncludeSeatNumbers() As Boolean

	''' <summary>
	''' Gets or sets a value indicating whether Companion Seats needs to be included in the output.
	''' This is to include "Slave Seat" for DLX Seats booked as Companion Seat.
	''' This is required for all systems like Web,Mobile,Kiosk, Microframe and STB.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=10)> _
	Public Property IncludeCompanionSeats() As Boolean
End Class


''' <summary>
''' Provides a response from a GetSessionSeatData methods. 
'''We are returning the Order object here, along with the seat plan. In the
''' Rails product one use case is to show members the seat plan earlier in the
''' booking process so they can start allocating tickets. For members we want to 
''' suppress concessions and packages by default.
''' </summary>
<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class GetSessionSeatDataResponse


	''' <summary>
	''' Gets or sets the Result Code for the operation.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property Result As ResultCode

	''' <summary>
	''' Gets or set the current order object for the current user session.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property Order As DrataLin.DataTypes.Order

	''' <summary>
	''' Gets or sets the Seat Data for the current Session.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=2)> _
	Public Property SeatData As String = ""

	''' <summary>
	''' Gets or sets the area summary data.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=3)> _
	Public Property AreaSummaryData As String = ""

	''' <summary>
	''' Gets or sets the seat layout data.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=4)> _
	Public Property SeatLayoutData As DrataLin.DataTypes.Theatre

	''' <summary>
	''' Gets or sets the length of the seat data string.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=5)> _
	Public Property SeatDataLength As Integer

	''' <summary>
	''' Gets or sets a value indicating whether seats are allowed to be selected without first selecting the tickets they will go with.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=6)> _
	Public Property SeatsNotAllocated As Boolean

End Class
