Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class UpdateClientRequest : Inherits CreateClientRequest

    ''' <summary>
    ''' XmlSerializer writes a Char as its numeric code, so Status travels as a number, not a
    ''' letter.
    ''' </summary>
    Private m_chrStatus As Char? = Nothing
    Private m_strConfigXml As String = Nothing

    ''' <summary>
    ''' Nullable, so Nothing is kept apart from any real status character.
    ''' </summary>
    Public Property Status() As Char?
        Get
            Return m_chrStatus
        End Get
        Set(ByVal chrStatus As Char?)
            m_chrStatus = chrStatus
        End Set
    End Property

    Public Property ConfigXml() As String
        Get
            Return m_strConfigXml
        End Get
        Set(ByVal strConfigXml As String)
            m_strConfigXml = strConfigXml
        End Set
    End Property
End Class

''' <summary>
''' Once one element has Order, XmlSerializer requires Order on every serialized member of the
''' class. A new property without it makes the serializer throw.
''' </summary>
<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class ActivateWebAccountRequest
#Region "Properties"
    ''' <summary>
    ''' The unique identifier that identifies
    ''' this member.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Property MemberId() As String

    ''' <summary>
    ''' The member's activation code necessary to activate
    ''' the web account.
    ''' </summary>
    <XmlElement(Order:=1)>
    Public Property ActivationCode() As String
#End Region
End Class

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class ActivateWebAccountResponse

#Region "Properties"
    ''' <summary>
    '''  A non-zero Result Code indicates an error during activation, but always uses a value of 0 when the activation was
    '''  successful or was already activated.
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Property ResultCode() As Integer
#End Region
End Class

''' <summary>
''' The empty-string defaults make unset values go out as empty elements instead of being left out.
''' </summary>
<XmlRoot(IsNullable:=False, [Namespace]:="http://ticketing.example/services/DrataLin.DataTypes/1/")>
Public Class AssignMemberLoginRequest : Inherits ClientRequest

    ''' <summary>
    ''' On a session with available anonymous rentals, then UserSessionId has a valid value.
    ''' Otherwise UserSessionId is just an empty String
    ''' </summary>
    <XmlElement(Order:=0)>
    Public Property UserSessionId() As String = ""

    ''' <summary>
    ''' Six digit String representing the Card Number for the Member assigning the Login to. Must already be a Member 
    ''' </summary>
    <XmlElement(Order:=1)>
    Public Property CardNumber() As String = ""

    ''' <summary>
    ''' Previously validated and provided as a proxy registration to the Member by the Cinema Client.
    ''' </summary>
    <XmlElement(Order:=2)>
    Public Property Email() As String = ""

    ''' <summary>
    '''  Valid registration uses a member supplied user name 
    '''  for the member's specified cinema on the Cinema Client.
    ''' </summary>
    <XmlElement(Order:=3)>
    Public Property NewUserName() As String = ""

    ''' <summary>
    ''' Valid registration uses a member supplied password
    ''' for the member's specified cinema on the Cinema Client.
    ''' </summary>
    <XmlElement(Order:=4)>
    Public Property NewPassword() As String = ""

    ''' <summary>
    ''' if True, the AssignMemberLogin will return the Member in the Response message
    ''' </summary>
    <XmlElement(Order:=5)>
    Public Property ReturnMember As Boolean

    ''' <summary>
    ''' Language tag indicating the current UI language e.g. "en" or "ja".  Values could come from
    ''' web browser headers, the mobile operating system settings, or cultural choices made by the
    ''' Member on the website page.
    ''' </summary>
    ''' <remarks>If not set, the server will default to "en" on a best-effort basis.</remarks>
    <XmlElement(Order:=6)>
    Public Property CustomerLanguageTag As String = ""

End Class

''' <summary>
''' Unlike the other requests here it has no XmlRoot, so its root namespace is not fixed by this
''' class.
''' </summary>
Public Class CompletePasswordResetRequest : Inherits ClientRequest

    Public Property ResetCode As Guid

    Public Property MembershipId As String

    Public Property NewPassword As String

End Class

Public Class CompletePasswordResetResponse

    Public Property Member As DataTypes.LoyaltyMember

    Public Property IsResetCodeValid As Boolean

End Class
