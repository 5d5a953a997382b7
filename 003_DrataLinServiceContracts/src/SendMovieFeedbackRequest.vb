Imports DrataLin.DataTypes


Public Class SendMovieFeedbackRequest
    Inherits ClientRequest

    Public Property UserSessionId As String

    Public Property MovieId As String

    ''' <summary>
    ''' A number between 1 and 5 defined as Terrible = 1, Hopeless = 2, Ok = 3, Good = 4, Unforgettable = 5
    ''' </summary>
    Public Property MovieRating As Nullable(Of Int32)

    ''' <summary>
    ''' FacebookLiked and Tweeted default to False. MovieRating is Nullable, and nothing here
    ''' enforces its 1 to 5 range.
    ''' </summary>
    Public Property FacebookLiked As Boolean

    Public Property Tweeted As Boolean

End Class
