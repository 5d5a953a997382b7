' Membership program record with its club, level and renewal period; RenewalPeriod is nullable and
' measured in RenewalPeriodUnit, while club and concession items appear as both ID strings and
' nested objects.
Namespace OData.Loyalty
    Public Class MembershipProgram
        Public Property ID As String
        Public Property Name As String
        Public Property ClubId As String
        Public Property Club As Club
        Public Property RenewItemId As String
        Public Property ActivateItemId As String
        Public Property LevelId As String
        Public Property RenewalPeriod As Integer?
        Public Property RenewalPeriodUnit As String
        Public Property ActivateConcessionItem As ConcessionItem
        Public Property RenewConcessionItem As ConcessionItem
    End Class
End Namespace
