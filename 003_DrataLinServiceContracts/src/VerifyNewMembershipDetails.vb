''' <summary>
''' Contracts for checking new membership details before sign-up, where the request sends email,
''' user name, card number, sales channel, club and language, and the response reports a code, a
''' separate in-use flag for each of user name, email and card number, and an error description.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class VerifyNewMembershipDetailsRequest

  ''' <summary>
  ''' All request strings default to empty rather than Nothing, so each element is written even when
  ''' the caller sets nothing.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property Email As String = ""

  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property UserName As String = ""


  <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
  Public Property CardNumber As String = ""

  ''' <summary>
  ''' Unlike most requests here, this class inherits no request base type, so it carries only these
  ''' six fields.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
  Public Property SalesChannel As String = ""

  <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
  Public Property ClubId As String = ""

  <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
  Public Property CustomerLanguageTag As String = ""

End Class


<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class VerifyNewMembershipDetailsResponse

  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property ResponseCode As Integer

  ''' <summary>
  ''' Each in-use flag defaults to False when the service does not set it.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property UserNameAlreadyInUse As Boolean

  <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
  Public Property EmailAlreadyInUse As Boolean

  <System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
  Public Property CardNumberAlreadyInUse As Boolean

  <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
  Public Property ErrorDescription As String
End Class
