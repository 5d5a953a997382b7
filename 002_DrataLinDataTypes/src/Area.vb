''' <summary>
''' Declares an empty type with no members, so it carries no data or behaviour of its own.
''' </summary>
Public Class Area

End Class
