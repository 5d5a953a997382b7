' Carries reply data for a message in a session; recognition and message ids are both nullable.
Imports System.Xml.Serialization


Imports DrataLin.DataTypes

Public Class MessageResponseRequest
Inherits ClientRequest

    Public Property UserSessionId As String

    Public Property RecognitionId As Nullable(Of Int32)

    Public Property MessageId As Nullable(Of Int32)

    Public Property MessageData As String

End Class
