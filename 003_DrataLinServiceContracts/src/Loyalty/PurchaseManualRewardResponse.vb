' Reports the outcome of a manual reward purchase: a success flag, the updated reward and member,
' and flags naming why a purchase failed.
Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty


Namespace Loyalty


    Public Class PurchaseManualRewardResponse

        Public Property PurchaseSuccessful As Boolean

        Public Property UpdatedReward As ManualReward

        Public Property UpdatedMember As LoyaltyMember

        Public Property InsufficientPoints As Boolean

        Public Property RecognitionNotFound As Boolean

        Public Property RecognitionNoLongerAvailable As Boolean

    End Class

End Namespace
