' Pairs a loyalty balance type identifier with a decimal points amount.
Imports System.Xml.Serialization

Namespace Loyalty

    Public Class BalanceTypePoints
        Public Property BalanceTypeId As Integer
        Public Property Points As Decimal
    End Class

End Namespace
