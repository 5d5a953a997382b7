' Defines the response to applying discounts, which can carry the updated order. Setting
' ExtendedResultCode also sets Result.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes

Public Class ApplyDiscountsResponse
    Inherits Response
    Implements IIncludesOrderOnResponse, IExtendedResultCode

#Region " IExtendedResultCode Implementation "

    Private _extendedResultCode As Integer

    Public Property ExtendedResultCode As Integer Implements IExtendedResultCode.ExtendedResultCode
        Get
            Return _extendedResultCode
        End Get
        Set(ByVal value As Integer)
            ' Goes through the Result property, not its field. An undefined code becomes
            ' UnexpectedError, while the raw number is still stored below.
            If ([Enum].IsDefined(GetType(ResultCode), value)) Then
                Result = CType(value, ResultCode)
            Else
                Result = ResultCode.UnexpectedError
            End If

            _extendedResultCode = value
        End Set
    End Property

#End Region

#Region "IIncludesOrderOnResponse Properties"

    Public Property Order As Order Implements IIncludesOrderOnResponse.Order

#End Region
End Class
