Namespace OData.Loyalty
    Public Class LoyaltySettings
        ''' <summary>
        ''' Every read returns a new Guid, so two reads never match and any assigned value is
        ''' discarded. Do not use it to identify or cache settings.
        ''' </summary>
        Property ID As String
            Get
                Return System.Guid.NewGuid.ToString()
            End Get
            Set(value As String)
            End Set
        End Property

        Property AllowMultiplePreferredComplexes As Boolean
        Property AllowUserPreferenceSelection As Boolean
        Property AllowSignInToMultipleMemberships As Boolean
        Property IsPinNumberRequired As Boolean

        '6.88 NumOfMonthsBeforePointsExpiry
        Property NumOfMonthsBeforePointsExpiry As Integer


        ''' <summary>
        ''' If true, the public facing cinema web sites should display Loyalty Ratings For Films and Trailers.
        ''' </summary>
        ''' <value></value>
        ''' 
        Property DisplayAverageCustomerRatings As Boolean


    End Class
End Namespace
