' Holds a postal address as seven string fields for XML exchange; each becomes an element in the
' shared DataTypes namespace, written in the sequence fixed by its Order value.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class Address

    <XmlElement(Order:=0)>
    Public Property State As String

    <XmlElement(Order:=1)>
    Public Property ZipCode As String

    <XmlElement(Order:=2)>
    Public Property Suburb As String

    <XmlElement(Order:=3)>
    Public Property Address1 As String

    <XmlElement(Order:=4)>
    Public Property Address2 As String

    <XmlElement(Order:=5)>
    Public Property City As String

    <XmlElement(Order:=6)>
    Public Property ValidationReference As String

End Class
