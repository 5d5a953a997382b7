' Holds one named setting as a string value with an ID.
Namespace OData
Public Class Setting
    Public Property ID() As String
    Public Property Value() As String
    Public Property Name() As String
End Class
End Namespace
