''' <summary>
''' Language-tagged text, serialized as a root element in the stated namespace and never written as
''' nil.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute(Namespace:="http://cinema-services.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class Translation
  Public Property LanguageTag As String
  Public Property Text As String

End Class
