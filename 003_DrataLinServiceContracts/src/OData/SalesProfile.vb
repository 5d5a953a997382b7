Namespace OData
    Public Class SalesProfile

        ''' <summary>
        ''' Id is Cinema Id and Sales Profile Id
        ''' </summary>
        Public Property ID As String
            Get
                ' The setter discards input. The Integer joins as its decimal text, so cinema
                ' "0001" and profile 5 give "0001-5".
                Return CinemaId & "-" & SalesProfileId
            End Get
            Set(value As String)
            End Set
        End Property

        ''' <summary>
        ''' Cinema Id is mandatory
        ''' </summary>
        ''' <remarks>Compound Primary Key and Foreign Key to Cinema Entity.</remarks>
        Public Property CinemaId As String

        ''' <summary>
        ''' SalesProfileID
        ''' </summary>
        ''' <remarks>Compound Primary Key</remarks>
        Public Property SalesProfileId As Integer

        ''' <summary>
        ''' Advance Booking Rule: Defines how many days in advance clients can make a booking. The maximum time can be set using HOPT_WF_CINEMA.TIME_BOOKING field.
        ''' After this limit, the cinema expects clients to make an advance payment.
        ''' </summary>
        Public Property AdvanceBookingRule As AdvanceBookingRule

    End Class
End Namespace
