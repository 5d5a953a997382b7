' Request naming one movie by id so its people can be fetched; the id defaults to an empty string
' and is stored without checks.
Imports System.ServiceModel
Imports DrataLin.DataTypes

<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetMoviePeopleRequest

#Region "Public Properties"
    Private m_MovieId As String = ""
    Public Property MovieId() As String
        Get
            Return m_MovieId
        End Get
        Set(ByVal value As String)
            m_MovieId = value
        End Set
    End Property
#End Region
End Class
