' Plain data class holding three string values for a client.
Namespace OData
    Public Class Client

        Public Property ID As System.String


        Public Property ClientClass As System.String


        Public Property WorkstationCode As System.String

    End Class
End Namespace
