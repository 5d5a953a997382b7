' Response bodies for the manual reward requests: the member listing returns its rewards alongside
' lists of recognition types, item classes and item groups, while the single fetch returns one
' reward.
Imports DrataLin.ServiceContracts.Loyalty
Namespace Loyalty

	Public Class GetManualRewardsForMemberResponse
		Public Property Rewards As IList(Of DataTypes.Loyalty.ManualReward)
		Public Property RecognitionTypes As IList(Of DataTypes.Loyalty.RecognitionType)
		Public Property ItemClasses As IList(Of DataTypes.Loyalty.ItemClass)
		Public Property ItemGroups As IList(Of DataTypes.Loyalty.ItemGroup)
	End Class

	Public Class GetManualRewardResponse
		Public Property Reward As DataTypes.Loyalty.ManualReward
	End Class

End Namespace
