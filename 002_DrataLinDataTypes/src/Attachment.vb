' Carries one file for XML exchange: a type label, its raw bytes, and its extension and name.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class Attachment

    Public Sub New()
        ' Starts non-null, so the type is never Nothing on a new instance.
        AttachmentType = ""
    End Sub

    <XmlElement(Order:=0)>
    Public Property AttachmentType As String

    <XmlArray(Order:=1)>
    Public Property AttachmentData As Byte()

    <XmlElement(Order:=2)>
    Public Property FileExtension As String

    <XmlElement(Order:=3)>
    Public Property FileName As String

End Class
