' Defines the XML response to an add-tickets call, with elements in the fixed order 0 to 11: the
' result, the order, seat data and its length, seat counts, seat layout, session statuses and
' voucher redemptions. Result and ExtendedResultCode are linked, because setting
' ExtendedResultCode also decides Result.
Imports DrataLin.DataTypes
Imports System.Xml.Serialization

<XmlRoot("AddTicketsResponse", Namespace:="http://calrevel.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class AddTicketsResponse
    Inherits Response
    Implements IExtendedResultCode

    <XmlElement(Order:=0)>
    Public Overrides Property Result As ResultCode

    <XmlElement(Order:=1)>
    Public Property Order As Order

    <XmlElement(Order:=2)>
    Public Property SeatData As String = ""

    <XmlElement(Order:=3)>
    Public Property AreaSummaryData As String = ""

    <XmlElement(Order:=4)>
    Public Property SeatDataLength As Integer

    <XmlElement(Order:=5)>
    Public Property SeatsNotAllocated As Boolean

    ''' <summary>
    ''' Defaults to -1 rather than 0, so a count that was never assigned can be told apart from zero
    ''' seats; MaxSeatsPerRow does the same.
    ''' </summary>
    <XmlElement(Order:=6)>
    Public Property AvailableSeats As Integer = -1

    <XmlElement(Order:=7)>
    Public Property MaxSeatsPerRow As Integer = -1

    <XmlElement(Order:=8)>
    Public Property ExtendedResultCode As Integer Implements IExtendedResultCode.ExtendedResultCode
        Get
            Return _extendedResultCode
        End Get
        Set(ByVal value As Integer)
            ' Writes the backing field of Result directly. For example, a value that is not
            ' defined in ResultCode sets Result to UnexpectedError.
            If ([Enum].IsDefined(GetType(ResultCode), value)) Then
                _Result = CType(value, ResultCode)
            Else
                _Result = ResultCode.UnexpectedError
            End If

            ' The raw value is kept even when it had no matching ResultCode, so the getter returns
            ' exactly what was set.
            _extendedResultCode = value
        End Set
    End Property

    <XmlElement(Order:=9)>
    Public Property SeatLayoutData As Theatre

    <XmlArray(Order:=10)>
    Public Property SessionStatuses As List(Of SessionStatus) = New List(Of SessionStatus)

    ''' <summary>
    ''' If the request gets the order and the order includes vouchers, this element indicates the
    ''' publicly-reported redemptions remaining for each voucher. Must currently be enabled in config
    ''' on a client-specific basis
    ''' </summary>
    <XmlArray(Order:=11)>
    Public Property RedemptionsRemainingForVouchers As List(Of RedemptionsRemainingForVoucher)

    Private _extendedResultCode As Integer
End Class
