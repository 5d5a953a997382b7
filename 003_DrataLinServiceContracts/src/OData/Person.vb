Namespace OData
    ''' <summary>
    ''' This is a flat shape with no derived members, so ID, the names, UrlToDetails and IsActor are
    ''' each filled independently.
    ''' </summary>
    Public Class Person

        ''' <summary>
        ''' Unique data store Id of person
        ''' </summary>
        Public Property ID As String

        Public Property FirstName As String

        Public Property LastName As String

        ''' <summary>
        ''' Relative URI to person details page
        ''' </summary>
        Public Property UrlToDetails As String

        ''' <summary>
        ''' An Actor is someone who has played at least one role in a film, and has been added to the system as part of the Edi Film Data feed.
        ''' This flag looks at actors and directors, and returns true if they have ever had a role in any film that has been added to the system - NOT just those that a cinema is showing.
        ''' 
        ''' </summary>
        Public Property IsActor As Boolean

    End Class
End Namespace
