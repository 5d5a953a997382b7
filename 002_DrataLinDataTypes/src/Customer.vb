' Holds a customer's names, identifier, email, phone numbers and Address as plain settable
' properties, which XmlSerializer writes under the namespace given on the class.
Imports System.Xml.Serialization


''' <summary>
''' Representation of a customer
''' </summary>
<XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class Customer

    Public Property FirstName As String
    Public Property LastName As String
    Public Property ID As String
    Public Property Email As String
    Public Property Phone As String
    Public Property MobilePhone As String
    Public Property Address As Address

End Class
