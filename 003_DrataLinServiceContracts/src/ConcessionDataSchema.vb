''' <summary>
''' Carries a list of concession print streams back to a caller, and each ConcessionPrintStream
''' serializes its six elements in the fixed sequence set by its Order values.
''' </summary>
Public Class GetConcessionPrintStreamsResponse

#Region "Public Properties"

    ''' <summary>
    ''' Starts as an empty list, so callers can add entries without creating it first.
    ''' </summary>
    Public Property ConcessionPrintStreams() As List(Of ConcessionPrintStream) = New List(Of ConcessionPrintStream)

#End Region
End Class

Public Class ConcessionPrintStream
    <Xml.Serialization.XmlElementAttribute(Order:=1)> _
    Public Property Id() As Integer
    <Xml.Serialization.XmlElementAttribute(Order:=2)> _
    Public Property ItemSequence() As Integer
    <Xml.Serialization.XmlElementAttribute(Order:=3)> _
    Public Property PrintStream() As String
    <Xml.Serialization.XmlElementAttribute(Order:=4)> _
    Public Property DocumentType() As String
    <Xml.Serialization.XmlElementAttribute(Order:=5)> _
    Public Property ItemCode() As String
    <Xml.Serialization.XmlElementAttribute(Order:=6)> _
    Public Property CinemaId() As String
End Class
