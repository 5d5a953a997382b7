Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty
Imports DrataLin.ServiceContracts.Loyalty

''' <summary>
''' UserSessionId and CustomerLanguageTag default to empty, so they are always emitted.
''' BrowserSession defaults to Nothing and is left out when unset.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SetMemberToActivateOnCompleteRequest
  Inherits ClientRequest

  ''' <summary>
  ''' Gets or sets the Loyalty member
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property LoyaltyMember() As DataTypes.LoyaltyMember

  ''' <summary>
  ''' Gets or sets the user session id
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property UserSessionId() As String = ""

  ''' <summary>
  ''' Browser Session
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
  Public Property BrowserSession() As String


  <System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
  Public Property CustomerLanguageTag() As String = ""


End Class


''' <summary>
''' Declares no members; everything it carries comes from Response.
''' </summary>
Public Class SetMemberToActivateOnCompleteResponse
  Inherits Response

End Class
