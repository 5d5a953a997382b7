' Request bodies for fetching manual rewards, either all of a member's rewards by membership id or
' one reward by recognition id plus membership id.
Imports DrataLin.ServiceContracts.Loyalty
Namespace Loyalty

	Public Class GetManualRewardsForMemberRequest
		Inherits ClientRequest
		Public Property MembershipId As String
	End Class

	Public Class GetManualRewardRequest
		Inherits ClientRequest
		Public Property RecognitionId As Integer
		Public Property MembershipId As String
	End Class

End Namespace
