Imports System.Xml.Serialization


Imports DrataLin.DataTypes

''' <summary>
''' Inherits Request, not ClientRequest.
''' </summary>
<XmlRoot("PointsTransactionRequest", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class PointsTransactionRequest
    Inherits Request

    '*** if fields are added or others changed you will need to change the method on LoyaltyTransaction used to default them

    Public Property TransactionDate As Date

    Public Property LocationCode As String

    ''' <summary>
    ''' A plain Integer, so it is sent as zero when unset. Its sign is not restricted here.
    ''' </summary>
    Public Property Points As Integer

    Public Property CheckAlreadyGiven As Boolean

    Public Property PointMetaDataCode As String

    Public Property PointReportingTypeCode As String

    '(* For internal library use only - used to repopulate attributes if lost

    Public Property TransactionNumber As String


    ''' <summary>
    ''' Like TransactionNumber, PointId and the type and source codes below fall under the
    ''' internal-use note above.
    ''' </summary>
    Public Property PointId As String


    Public Property PointTypeCode As String


    Public Property PointSourceCode As String

    Public Property MemberId As String

End Class
