' Contracts for starting an email change, where the request carries the member, the new address
' and optional email data, and the response returns a result code and a verification code.
Imports DrataLin.DataTypes

<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SetEmailChangeForVerificationRequest

  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property MemberId As String

  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property NewEmail As String

  ''' <summary>
  ''' When EmailData is Nothing, the element is still written and marked nil instead of being left
  ''' out.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=2, IsNullable:=True)> _
  Public Property EmailData As LoyaltyEmailChangeEmailData


End Class


''' <summary>
''' The element Order values fix the order of the serialized elements.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SetEmailChangeForVerificationResponse

  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property ResultCode As Integer

  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property VerificationCode As String
End Class
