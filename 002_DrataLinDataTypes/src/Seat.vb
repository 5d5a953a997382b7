Imports System.Xml.Serialization

Public Class Seat
    ''' <summary>
    ''' Position and SeatsInGroup start as Nothing, so check them before reading coordinates or
    ''' groups.
    ''' </summary>
    Public Property Position As SeatPosition
    Public Property Priority As Int32

    ' Primary key?
    Public Property Id As String

    Public Property Status As SeatStatus
    Public Property SeatStyle As SeatStyle

    ' IN SOME CASES it is necessary to put multiple seats together,
    ' sometimes they must be together for a group booking for instance.
    Public Property SeatsInGroup As List(Of SeatPosition)

    ' This is not set outside the ticketing system.
    ' if holding is first false, when booking commits.
    Public Property OriginalStatus As SeatStatus

End Class
