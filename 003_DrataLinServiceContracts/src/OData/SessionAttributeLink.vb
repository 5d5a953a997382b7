' Pairs a session at a cinema with one attribute short name.
Namespace OData
Public Class SessionAttributeLink
    Public Property ID() As String
    Public Property CinemaID() As String
    Public Property SessionID() As String
    Public Property ShortName() As String
End Class
End Namespace
