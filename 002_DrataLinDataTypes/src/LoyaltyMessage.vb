''' <summary>
''' Holds a loyalty message with subject and text, each paired with an Alt variant. Nullable dates
''' keep unread or undated messages apart from real values. ResponseOptionList is an untyped
''' ArrayList, so its items are held as Object.
''' </summary>
Public Class LoyaltyMessage

#Region " Properties "

    Public Property MessageId As String
    Public Property RecognitionId As Integer
    Public Property MessageSubject As String
    Public Property MessageSubjectAlt As String
    Public Property MessageText As String
    Public Property MessageTextAlt As String
    Public Property MessageReadDate As Nullable(Of DateTime)
    Public Property MessageCreationDate As Nullable(Of DateTime)
    Public Property MessageAction As String
    Public Property MessageActionArg As String
    Public Property ResponseRequired As Boolean
    Public Property ResponseDataType As String
    Public Property ResponseOptionList As ArrayList

#End Region

End Class
