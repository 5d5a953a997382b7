' Holds one named attribute of a cinema screen, with a description in two text variants and a
' concept flag.
Namespace OData
Public Class ScreenAttribute
    Public Property ID() As String
    Public Property CinemaId() As String
    Public Property ScreenNumber() As Byte
    Public Property ShortName() As String
    Public Property IsConcept() As Boolean
    Public Property Description() As String
    Public Property DescriptionAlt() As String
End Class
End Namespace
