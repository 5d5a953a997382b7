''' <summary>
''' Contracts for confirming an email change with a verification code, returning a result code and
''' error description.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class VerifyEmailChangeRequest
  Inherits ClientRequest

  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property MemberId As String

  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property VerificationCode As String

  ''' <summary>
  ''' Defaults to an empty string, so an unset tag is sent as an empty element instead of being left
  ''' out.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
  Public Property CustomerLanguageTag As String = ""

End Class


<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class VerifyEmailChangeResponse

  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property ResultCode As Integer

  ''' <summary>
  ''' XmlElement is the short form of XmlElementAttribute, so this behaves like the other ordered
  ''' members.
  ''' </summary>
  <System.Xml.Serialization.XmlElement(Order:=1)> _
  Public Property ErrorDescription As String

End Class
