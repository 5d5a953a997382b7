''' <summary>
''' Gift card balance result, where the expiry may be absent and the balance is a whole number of
''' cents.
''' </summary>
Public Class GetGiftCardBalanceResponse
#Region "Public Properties"

    Public Property ResponseCode() As Integer

    Public Property CardNumber() As String

    Public Property CardExpiry() As Nullable(Of Date)

    Public Property BalanceInCents() As Long

#End Region

End Class
