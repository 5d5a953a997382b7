' Describes the XML request that sets selected seats for a user session. It extends ClientRequest
' with the cinema, session and user-session identifiers, a seat data string, a flag asking for the
' order back, and a list of selected seats. Properties are plain wrappers over backing fields and
' serialize in Order 0 to 5, so changing the Order values changes the element sequence on the
' wire.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes

''' <summary>
''' Set selected seats request
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>     _
Public Class SetSelectedSeatsRequest
    Inherits ClientRequest

    ''' <summary>
    ''' The string fields start empty rather than Nothing, so an id that is never set is still
    ''' serialized as an empty element.
    ''' </summary>
    Private _CinemaId As String = ""

    Private _SessionId As String = ""

    Private _UserSessionId As String = ""

    Private _SeatData As String = ""

    ''' <summary>
    ''' Never set means false, so the element is written as false.
    ''' </summary>
    Private _ReturnOrder As Boolean

    ''' <summary>
    ''' Unlike the strings, the list has no initializer, so it stays Nothing until assigned and is
    ''' then left out of the XML.
    ''' </summary>
    Private _SelectedSeats As List(Of SelectedSeat)

    ''' <summary>
    ''' Cinema Id
    ''' </summary>
    <XmlElement(Order:=0)>     _
    Public Property CinemaId() As String
        Get
            Return Me._CinemaId
        End Get
        Set(ByVal Value As String)
            Me._CinemaId = Value
        End Set
    End Property

    ''' <summary>
    ''' Session Id
    ''' </summary>
    <XmlElement(Order:=1)>     _
    Public Property SessionId() As String
        Get
            Return Me._SessionId
        End Get
        Set(ByVal Value As String)
            Me._SessionId = Value
        End Set
    End Property

    ''' <summary>
    ''' User Session Id
    ''' </summary>
    <XmlElement(Order:=2)>     _
    Public Property UserSessionId() As String
        Get
            Return Me._UserSessionId
        End Get
        Set(ByVal Value As String)
            Me._UserSessionId = Value
        End Set
    End Property

    ''' <summary>
    ''' Seat Data
    ''' </summary>
    <XmlElement(Order:=3)>     _
    Public Property SeatData() As String
        Get
            Return Me._SeatData
        End Get
        Set(ByVal Value As String)
            Me._SeatData = Value
        End Set
    End Property

    ''' <summary>
    ''' Return order
    ''' </summary>
    <XmlElement(Order:=4)>     _
    Public Property ReturnOrder() As Boolean
        Get
            Return Me._ReturnOrder
        End Get
        Set(ByVal Value As Boolean)
            Me._ReturnOrder = Value
        End Set
    End Property


    ''' <summary>
    ''' Selected Seats
    ''' </summary>
    <XmlArray(Order:=5)> _
    Public Property SelectedSeats() As List(Of SelectedSeat)
        Get
            Return Me._SelectedSeats
        End Get
        Set(ByVal Value As List(Of SelectedSeat))
            Me._SelectedSeats = Value
        End Set
    End Property

End Class
