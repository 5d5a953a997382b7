' Declares XML request and response bodies for the loyalty program. They cover resolving a member
' id from a login, password or card number, getting the next card number, and listing a member's
' items and messages. They also cover fetching a member by session id and getting a web account
' activation code. Most roots share the DataTypes namespace, but GetMemberRequest uses a
' ServiceContracts namespace. Classes that set explicit Order values fix their element sequence,
' and the serializer then requires Order on each of their serialized members.
Imports DrataLin.DataTypes
<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetMemberIdRequest
    Private m_MemberPassword As String
    Private m_MemberLogin As String
    Private m_MemberCardNumber As String
    Private _CustomerLanguageTag As String

    ''' <summary>
    ''' Setting every field to an empty string means a fresh request never holds Nothing, so each
    ''' element is written, empty if unused, even when the caller fills only one of the login,
    ''' password or card number.
    ''' </summary>
    Public Sub New()
        m_MemberPassword = ""
        m_MemberLogin = ""
        m_MemberCardNumber = ""
        ' This assignment goes through the property setter rather than the field, which ends up
        ' the same because the setter only stores the value.
        CustomerLanguageTag = ""
    End Sub

    Public Property MemberLogin() As String
        Get
            Return m_MemberLogin
        End Get
        Set(ByVal value As String)
            m_MemberLogin = value
        End Set
    End Property

    Public Property MemberPassword() As String
        Get
            Return m_MemberPassword
        End Get
        Set(ByVal value As String)
            m_MemberPassword = value
        End Set
    End Property

    Public Property MemberCardNumber() As String
        Get
            Return m_MemberCardNumber
        End Get
        Set(ByVal value As String)
            m_MemberCardNumber = value
        End Set
    End Property

Public Property CustomerLanguageTag() As String
        Get
            Return _CustomerLanguageTag
        End Get
        Set(ByVal value As String)
            _CustomerLanguageTag = value
        End Set
    End Property

End Class

<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetMemberIdResponse
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Order fixes the element sequence as Result, MemberId, ErrorDescription.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property Result() As ResultCode

    <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
    Public Property MemberId() As String

    <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
    Public Property ErrorDescription() As String

End Class




<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetNextCardNumberRequest
    Inherits ClientRequest
''' <summary>
''' ClubId is an Integer? so it can be left unset instead of defaulting to 0.
''' </summary>
<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
Public Property ClubId() As Integer?
    ''' <summary>
    ''' If member is waiting to pay for an activation item
    ''' Pass the activation item code purchased here
    ''' this will override any settings setup for ClubId
    ''' </summary>
<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
Public Property ActivateItemCode() As String
''' <summary>
''' Defaults to an empty string, so when no tag is given the element is written empty rather than
''' omitted.
''' </summary>
<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
Public Property CustomerLanguageTag() As String = ""
End Class

<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetNextCardNumberResponse
Inherits LoyaltyResponse
Public Property NextCardNumber() As String
End Class


<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetMemberItemListRequest
    Inherits ClientRequest
<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
Public Property UserSessionId() As String = ""
''' <summary>
''' DateTime.Now is evaluated in local time when each instance is constructed, and a deserialized
''' request keeps that value only when the element is absent from the XML.
''' </summary>
<System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
Public Property SelectedSessionDateTime() As DateTime = DateTime.Now
''' <summary>
''' Each Boolean flag defaults to False, and each Get flag pairs with one of the five arrays in
''' GetMemberItemListResponse.
''' </summary>
<System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
Public Property GetTicketTypes() As Boolean
<System.Xml.Serialization.XmlElementAttribute(Order:=3)> _
Public Property GetDiscounts() As Boolean
<System.Xml.Serialization.XmlElementAttribute(Order:=4)> _
Public Property GetConcessions() As Boolean
<System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
Public Property SupressSelectedSessionDateTimeFilter() As Boolean
<System.Xml.Serialization.XmlElementAttribute(Order:=6)> _
Public Property GetAdvanceBookings() As Boolean
<System.Xml.Serialization.XmlElementAttribute(Order:=7)> _
Public Property GetAdvanceSeatingRecognitions() As Boolean
End Class


<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetMemberItemListResponse
    Public Sub New()

    End Sub

<System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
Public Property Result() As ResultCode

''' <summary>
''' XmlArray with XmlArrayItem writes each array as a wrapper element named after the property,
''' holding LoyaltyItem child elements; a Nothing array drops the wrapper entirely.
''' </summary>
<System.Xml.Serialization.XmlArrayAttribute(Order:=1), System.Xml.Serialization.XmlArrayItem(GetType(LoyaltyItem))> _
Public Property TicketTypeList() As LoyaltyItem()

<System.Xml.Serialization.XmlArrayAttribute(Order:=2), System.Xml.Serialization.XmlArrayItem(GetType(LoyaltyItem))> _
Public Property DiscountList() As LoyaltyItem()

<System.Xml.Serialization.XmlArrayAttribute(Order:=3), System.Xml.Serialization.XmlArrayItem(GetType(LoyaltyItem))> _
Public Property ConcessionList() As LoyaltyItem()

<System.Xml.Serialization.XmlArrayAttribute(Order:=4), System.Xml.Serialization.XmlArrayItem(GetType(LoyaltyItem))> _
Public Property AdvanceBookingList() As LoyaltyItem()

<System.Xml.Serialization.XmlArrayAttribute(Order:=5), System.Xml.Serialization.XmlArrayItem(GetType(LoyaltyItem))> _
Public Property AdvanceSeatingList() As LoyaltyItem()
End Class


Public Class GetMemberMessageListRequest
    Inherits ClientRequest
    Public Property UserSessionId() As String
End Class


Public Class GetMemberMessageListResponse

Public Property Result() As ResultCode
''' <summary>
''' MessageList starts as an empty sequence rather than Nothing, so enumerating it on a fresh
''' response needs no null check.
''' </summary>
Public Property MessageList() As IEnumerable(Of LoyaltyMessage) = Enumerable.Empty(Of LoyaltyMessage)()
End Class


''' <summary>
''' This root uses the ServiceContracts namespace, with no trailing slash, instead of the DataTypes
''' namespace on its siblings, so XML for this request has to use that exact namespace to
''' deserialize.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://webclient.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class GetMemberRequest
    Inherits ClientRequest
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property UserSessionId() As String
End Class


<System.Xml.Serialization.XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetWebAccountActivationCodeRequest
Public Property MemberId As String
Public Property CreateIfNotFound As Boolean
End Class


<System.Xml.Serialization.XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class GetWebAccountActivationCodeResponse
''' <summary>
''' ResultCode here is a plain Integer rather than the ResultCode type used by the member responses,
''' so callers compare numbers, not named values.
''' </summary>
<System.Xml.Serialization.XmlElement(Order:=0)> _
Public Property ResultCode As Integer
<System.Xml.Serialization.XmlElement(Order:=1)> _
Public Property ActivationCode As String
End Class
