''' <summary>
''' XML-serializable concession sale line; XmlSerializer writes its item, quantity and cents amount
''' in Order sequence.
''' </summary>
Public Class TransactionConcession
  <System.Xml.Serialization.XmlElement(Order:=1)> _
  Public Item As String
  <System.Xml.Serialization.XmlElement(Order:=2)> _
  Public Quantity As Decimal
  <System.Xml.Serialization.XmlElement(Order:=3)> _
  Public AmountInCents As Integer

End Class
