''' <summary>
''' Most strings default to empty and are always emitted. MemberCardNumber and ClubId default to
''' Nothing and are left out when unset, so a receiver sees missing rather than empty.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class ValidateMemberRequest
  Inherits ClientRequest

  ''' <summary>
  ''' Gets or sets the user session id
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property UserSessionId As String = ""

  ''' <summary>
  ''' Gets or sets the member password
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property MemberPassword As String = ""

  ''' <summary>
  ''' Gets or sets the member login
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
  Public Property MemberLogin As String = ""

  ''' <summary>
  ''' Gets or sets a value indicating whether it should return the member or not
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
  Public Property ReturnMember As Boolean

  ''' <summary>
  ''' Gets or sets the member id
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
  Public Property MemberId As String = ""

  ''' <summary>
  ''' Gets or sets the card number
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
  Public Property MemberCardNumber() As String

  ''' <summary>
  ''' Gets or sets the member email
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
  Public Property MemberEmail As String = ""

  ''' <summary>
  ''' Gets or sets the club id
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
  Public Property ClubId() As String


  ''' <summary>
  ''' Orders 8 and 9 extend the sequence. New elements should take the next value so the positions
  ''' of existing elements are kept.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(Order:=8)> _
  Public Property IncludeAdvanceBooking() As Boolean
  <System.Xml.Serialization.XmlElementAttribute(Order:=9)> _
  Public Property CustomerLanguageTag As String = ""


End Class
