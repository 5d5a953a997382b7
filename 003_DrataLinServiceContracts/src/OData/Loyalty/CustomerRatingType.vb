' Describes a customer rating type and whether it accepts scores or comments; ID reads and writes
' RatingType, so both always hold the same value.
Namespace OData.Loyalty
    Public Class CustomerRatingType

        Public Property ID As String
            Get
                Return RatingType
            End Get
            Set(value As String)
                RatingType = value
            End Set
        End Property
        Public Property RatingType As String
        Public Property IsActive As Boolean
        Public Property AllowScoreRating As Boolean
        Public Property AllowComment As Boolean

    End Class
End Namespace
