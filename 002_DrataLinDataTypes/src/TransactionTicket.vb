''' <summary>
''' Ticket sale record written as six ordered XML elements; XmlSerializer handles these public
''' fields the same way as properties.
''' </summary>
Public Class TransactionTicket
  <System.Xml.Serialization.XmlElement(Order:=1)> _
  Public FilmTitle As String
  <System.Xml.Serialization.XmlElement(Order:=2)> _
  Public ScreenNumber As String
  <System.Xml.Serialization.XmlElement(Order:=3)> _
  Public DateTime As System.DateTime
  <System.Xml.Serialization.XmlElement(Order:=4)> _
  Public Type As String
  <System.Xml.Serialization.XmlElement(Order:=5)> _
  Public AmountInCents As Integer
  <System.Xml.Serialization.XmlElement(Order:=6)> _
  Public ReportCode As String

End Class
