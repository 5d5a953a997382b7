' Identifies a message within a session; both ids are nullable, so either may be omitted.
Imports DrataLin.DataTypes


Public Class MarkMessageAsReadRequest
    Inherits ClientRequest

    Public Property UserSessionId As String

    Public Property RecognitionId As Nullable(Of Int32)

    Public Property MessageId As Nullable(Of Int32)

End Class
