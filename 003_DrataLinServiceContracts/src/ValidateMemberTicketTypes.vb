Imports System.Xml.Serialization
Imports DrataLin.DataTypes

''' <summary>
''' Validate member ticket request
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>     _
Public Class ValidateMemberTicketRequest
    Inherits ClientRequest
    ''' <summary>
    ''' Session Id
    ''' </summary>
    <XmlElement(Order:=0)>     _
    Public Property SessionId() As String

    ''' <summary>
    ''' User SessionId
    ''' </summary>
    <XmlElement(Order:=1)>     _
    Public Property UserSessionId() As String

    ''' <summary>
    ''' Cinema Id
    ''' </summary>
    <XmlElement(Order:=2)>     _
    Public Property CinemaId() As String

    ''' <summary>
    ''' Ticket Types
    ''' </summary>
    <XmlElement(Order:=3)> _
    Public Property TicketTypes As TicketType()

    ''' <summary>
    ''' Customer Language Tag
    ''' </summary>
    <XmlElement(Order:=4)>     _
    Public Property CustomerLanguageTag() As String

End Class

''' <summary>
''' Validate member ticket response
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>     _
Public Class ValidateMemberTicketResponse
    Inherits Response
    Implements IExtendedResultCode

    ''' <summary>
    ''' Explicit backing field so the setter can keep the inherited Result in step.
    ''' </summary>
    Private _extendedResultCode As Integer
    ''' <summary>
    ''' Extended result code converted from CalrevelTicketType reponse
    ''' </summary>
    <XmlElement(Order:=0)>     _
    Public Property ExtendedResultCode() As Integer Implements IExtendedResultCode.ExtendedResultCode
        Get
            Return _extendedResultCode
        End Get
        Set(value As Integer)
            ' Any value defined in ResultCode maps straight across; anything else, e.g. a code
            ' outside the enum, sets Result to UnexpectedError.
            If [Enum].IsDefined(GetType(ResultCode), value) Then
                Result = CType(value, ResultCode)
            Else
                Result = ResultCode.UnexpectedError
            End If
            ' The raw value is kept even when unmapped. Base class members are read first, so on
            ' deserialization this setter overwrites the Result element.
            _extendedResultCode = value
        End Set
    End Property

    ''' <summary>
    ''' Member Ticket Approvals
    ''' </summary>
    <XmlElement(Order:=1)> _
    Public Property MemberTicketApprovals As List(Of MemberTicketApproval)

End Class
