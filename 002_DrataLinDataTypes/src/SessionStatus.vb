' Seat availability figures for one session, exchanged as XML.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SessionStatus
    Public Property SessionId As Integer
    ''' <summary>
    ''' The nullable counts tell an unknown value apart from a real zero.
    ''' </summary>
    Public Property NumberOfSeatsAvailable As Nullable(Of Integer)
    Public Property MaximumNumberOfSeatsPerRow As Nullable(Of Integer)

End Class
