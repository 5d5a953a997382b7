' Order history lookup: the request carries a member email and a loyalty member id, and the
' response, built on Response, splits its lines into package and non-package tickets.
Imports DrataLin.DataTypes

Public Class GetOrderHistoryRequest

#Region "Public Properties"
    Public Property MemberEmail() As String
    Public Property LoyaltyMemberId() As String
#End Region
End Class

Public Class GetOrderHistoryResponse
    Inherits Response

#Region "Public Properties"
    Public Property NonPackageTickets() As List(Of OrderHistoryLine)
    Public Property PackageTickets() As List(Of OrderHistoryLine)
#End Region

End Class
