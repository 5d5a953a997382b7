''' <summary>
''' Holds a card's access token, masked number and expiry as XML elements ordered 0 to 2.
''' </summary>
Public Class WalletCard

  <System.Xml.Serialization.XmlElement(Order:=0)> _
  Public Property AccessToken As String

  <System.Xml.Serialization.XmlElement(Order:=1)> _
  Public Property MaskedCardNumber As String

  <System.Xml.Serialization.XmlElement(Order:=2)> _
  Public Property CardExpiry As String

End Class
