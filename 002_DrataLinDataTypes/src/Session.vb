' XML-serializable record of one film session, carrying its identifiers, seating mode, tickets,
' film titles, translations and classifications.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class Session
    ''' <summary>
    ''' Empty-string defaults make an unset value serialize as an empty element, because
    ''' XmlSerializer leaves out null strings.
    ''' </summary>
    Public Property CinemaId As String = ""
    Public Property SessionId As Integer = 0

    Public Property AllocatedSeating As Boolean = False

    ' INTERNAL USE ONLY!!!!!, NOT PART OF MESSAGES
    Public Property SeatsAllocated As Boolean = False

    Public Property Tickets() As Ticket()
    Public Property FilmTitle As String = ""
    Public Property AltFilmTitle As String = ""
    Public Property FilmTitleTranslations As List(Of Translation)
    Public Property FilmClassification As String = ""
    Public Property AltFilmClassification As String = ""

    'showing real date/time! 
    Public Property ShowingRealDateTime As DateTime

End Class
