''' <summary>
''' Payment record for XML serialization; once any member sets an Order, XmlSerializer requires one
''' on every serialized member, so all six carry one.
''' </summary>
Public Class TransactionPayment
  <System.Xml.Serialization.XmlElement(Order:=1)> _
  Public Property Type As String
  <System.Xml.Serialization.XmlElement(Order:=2)> _
  Public Property DateTime As System.DateTime
  <System.Xml.Serialization.XmlElement(Order:=3)> _
  Public Property CardNumber As String
  <System.Xml.Serialization.XmlElement(Order:=4)> _
  Public Property BankReference As String
  <System.Xml.Serialization.XmlElement(Order:=5)> _
  Public Property Workstation As String
  <System.Xml.Serialization.XmlElement(Order:=6)> _
  Public Property AmountInCents As Integer

End Class
