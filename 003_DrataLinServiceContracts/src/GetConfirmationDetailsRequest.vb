Option Strict On
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Wrapper class for Receipt data. 
''' </summary>
<XmlRoot(Namespace:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetConfirmationDetailsRequest


	''' <summary>
	''' Gets or sets the confirmation Details Type.
	''' </summary>
	Public Property ConfirmationDetailsType() As ConfirmationDetailsType = ConfirmationDetailsType.Booking

	''' <summary>
	''' Cinema Id of the original confirmation details operation.
	''' </summary>
	Public Property CinemaId() As String = ""

	''' <summary>
	''' Calrevel Booking Number of the original confirmation details operation.
	''' </summary>
	Public Property CalrevelBookingNumber() As String = ""

	''' <summary>
	''' Calrevel Transaction Number of the original confirmation details operation.
	''' </summary>
	Public Property CalrevelTransNumber() As String = ""

	''' <summary>
	''' Order history id for existing/completed orders, a reference to it's history order.
	''' </summary>
	Public Property OptionalHistoryID() As String = ""
End Class
