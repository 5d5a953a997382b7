' Defines the loyalty member record that XmlSerializer reads and writes under a fixed namespace,
' with each property's place in the XML sequence fixed by its Order value. The constructor sets
' most strings to empty and creates three lists, so those elements are written even when unset.
' Other reference members stay Nothing and are left out. Nested records come from types such as
' MemberBalance, LoyaltyMembership, ExpiryPoints and PushNotificationSubscription.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes.PushNotifications

''' <summary>
''' IsNullable False means a Nothing root is not written as an xsi:nil element.
''' </summary>
<XmlRoot(Namespace:="http://cinemaservices.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyMember

#Region " Constructor "

    ''' <summary>
    ''' XmlSerializer leaves out string elements that are Nothing but writes an empty element for
    ''' "", so these fields always show up in the output. For example, an unset Email is written as
    ''' an empty Email element.
    ''' </summary>
    Public Sub New()

        Me.MemberId = ""
        Me.FirstName = ""
        Me.LastName = ""
        Me.FullName = ""
        Me.CardNumber = ""
        Me.MobilePhone = ""
        Me.HomePhone = ""
        Me.Email = ""
        Me.ClubID = ""
        Me.UserName = ""
        Me.Password = ""
        Me.MiddleName = ""
        Me.Address1 = ""
        Me.State = ""
        Me.City = ""
        Me.ZipCode = ""
        Me.Status = ""
        Me.Suburb = ""
        Me.Gender = ""
        ' These lists start empty, so callers can Add without a null check and each list is
        ' written as an empty wrapper element. BalanceList, PreferredGenres, Memberships and
        ' ExpiryPointsList are not created here and are left out until assigned.
        Me.PreferredComplexList = New List(Of Integer)
        Me.PreferenceList = New List(Of Integer)
        Me.CardList = New List(Of String)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Once any member sets Order, XmlSerializer requires Order on every serialized member. Only
    ''' the relative order counts, so values can skip numbers, as 10 and 33 do here.
    ''' </summary>
    <XmlElement(Order:=0)> _
    Public Property MemberId As String
    <XmlElement(Order:=1)> _
    Public Property FirstName As String
    <XmlElement(Order:=2)> _
    Public Property LastName As String
    <XmlElement(Order:=3)> _
    Public Property FullName As String
    <XmlElement(Order:=4)> _
    Public Property CardNumber As String
    <XmlElement(Order:=5)> _
    Public Property MobilePhone As String
    <XmlElement(Order:=6)> _
    Public Property HomePhone As String
    <XmlElement(Order:=7)> _
    Public Property Email As String
    <XmlElement(Order:=8)> _
    Public Property ClubID As String
    ''' <summary>
    ''' An array under XmlArray becomes a wrapper element with one child per entry. Nothing omits
    ''' the wrapper, while an empty array writes it with no children.
    ''' </summary>
    <XmlArray(Order:=9)> _
    Public Property BalanceList As MemberBalance()
    <XmlElement(Order:=11)> _
    Public Property UserName As String
    <XmlElement(Order:=12)> _
    Public Property Password As String
    <XmlElement(Order:=13)> _
    Public Property MiddleName As String
    <XmlElement(Order:=14)> _
    Public Property Address1 As String
    <XmlElement(Order:=15)> _
    Public Property State As String
    <XmlElement(Order:=16)> _
    Public Property City As String
    <XmlElement(Order:=17)> _
    Public Property ZipCode As String
    ''' <summary>
    ''' Boolean and Integer members are value types, so they are always written. When unset they
    ''' carry False or 0.
    ''' </summary>
    <XmlElement(Order:=18)> _
    Public Property SendNewsletter As Boolean
    <XmlElement(Order:=19)> _
    Public Property EducationLevel As Integer
    <XmlElement(Order:=20)> _
    Public Property HouseholdIncome As Integer
    <XmlElement(Order:=21)> _
    Public Property PersonsInHousehold As Integer
    ''' <summary>
    ''' Nullable, so an unknown birth date stays apart from DateTime.MinValue. ExpiryDate is not
    ''' nullable and holds MinValue when unset.
    ''' </summary>
    <XmlElement(Order:=22)> _
    Public Property DateOfBirth As DateTime?
    <XmlElement(Order:=23)> _
    Public Property Status As String
    <XmlElement(Order:=24)> _
    Public Property Suburb As String
    <XmlElement(Order:=25)> _
    Public Property Gender As String
    <XmlElement(Order:=26)> _
    Public Property PickupComplex As Integer
    <XmlElement(Order:=27)> _
    Public Property PreferredComplex As Integer
    <XmlArray(Order:=28)> _
    Public Property PreferredComplexList As List(Of Integer)
    <XmlArray(Order:=29)> _
    Public Property PreferenceList As List(Of Integer)
    <XmlElement(Order:=30)> _
    Public Property ClubName As String
    <XmlElement(Order:=31)> _
    Public Property ContactByThirdParty As Boolean
    <XmlElement(Order:=32)> _
    Public Property ExpiryDate As DateTime
    <XmlElement(Order:=34)> _
    Public Property WishToReceiveSMS As Boolean
    <XmlElement(Order:=35)> _
    Public Property WorkZipCode As String
    <XmlArray(Order:=36)> _
    Public Property CardList As List(Of String)
    <XmlArray(Order:=37)> _
    Public Property PreferredGenres As List(Of Integer)
    <XmlElement(Order:=38)> _
    Public Property Occupation As Integer
    <XmlElement(Order:=39)> _
    Public Property MaritalStatus As String
    <XmlElement(Order:=40)> _
    Public Property MailingFrequency As String
    <XmlElement(Order:=41)> _
    Public Property Pin As String
    <XmlArray(Order:=42)> _
    Public Property Memberships As LoyaltyMembership()
    <XmlArray(Order:=43)> _
    Public Property ExpiryPointsList As ExpiryPoints()
    <XmlElement(Order:=44)> _
    Public Property MemberLevelId As Integer
    <XmlElement(Order:=45)> _
    Public Property MemberLevelName As String
    <XmlElement(Order:=46)> _
    Public Property LoyaltySessionExpiry As Nullable(Of DateTime)
    <XmlElement(Order:=47)> _
    Public Property GiftCard As Boolean
    <XmlElement(Order:=48)> _
    Public Property GiftCardBalance As Decimal

    <XmlElement(Order:=49)> _
    Public Property IsBannedFromMakingUnpaidBookingsUntil As Nullable(Of DateTime)
    <XmlElement(Order:=50)> _
    Public Property MembershipActivated As Boolean
    <XmlElement(Order:=51)> _
    Public Property MemberItemId As String

    <XmlElement(Order:=52)> _
    Public Property ExternalID As String

    <XmlElement(Order:=53)> _
    Public Property NationalID As String

    ''' <summary>
    ''' Serialized as a nested element using the PushNotificationSubscription type's own XML
    ''' mapping.
    ''' </summary>
    <XmlElement(Order:=54)> _
    Public Property PushNotificationSubscription As PushNotificationSubscription
    <XmlElement(Order:=55)> _
    Public Property IsAnonymous As Boolean
#End Region

End Class
