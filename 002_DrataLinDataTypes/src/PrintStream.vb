' Pairs a print stream string, which starts empty, with an integer document type that defaults to
' zero.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class PrintStream
	Public Sub New()
		PrintStream = ""
	End Sub

	Public Property PrintStream() As String
	Public Property PrintDocType() As Integer

End Class
