' Member card and optional birth date for an external membership scheme.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class ThirdPartyMemberScheme
    Public Property MemberCard As String
    Public Property MemberDateOfBirth As Nullable(Of DateTime)

End Class
