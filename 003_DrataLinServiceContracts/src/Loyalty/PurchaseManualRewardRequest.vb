Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty


Namespace Loyalty


    Public Class PurchaseManualRewardRequest
        Inherits ClientRequest


        Public Property UserSessionId As String

        ''' <summary>
        ''' RecognitionId and Quantity are plain Integers, so unset values arrive as zero. Nothing
        ''' here enforces a positive quantity.
        ''' </summary>
        Public Property RecognitionId As Integer


        ''' <summary>
        ''' Both MembershipId and UserSessionId are present, and neither has a default.
        ''' </summary>
        Public Property MembershipId As String

        Public Property Quantity As Integer

        ''' <summary>
        ''' The cinema for which to create the recognition, that the purchased rewards will under
        ''' Optional --- if specified a cinema message with the configured subject code containing the
        ''' shacm will be attached to the message, default subject code is 'LOY-RWD-LOC'
        ''' </summary>
        Public Property LoyaltyCinemaId As Nullable(Of Integer)


        ''' <summary>
        ''' If supplied an email will be sent to the member confirming the purchase
        ''' </summary>
        Public Property EmailData As ManualRewardPurchaseConfirmationEmailData

    End Class

End Namespace
