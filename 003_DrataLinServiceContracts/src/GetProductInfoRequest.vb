''' <summary>
''' Request for one product's information, keyed by a product code that defaults to an empty string
''' and is stored as given.
''' </summary>
<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetProductInfoRequest

#Region "Public Properties"
    Private m_strProductCode As String = ""
    Public Property ProductCode() As String
        Get
            Return m_strProductCode
        End Get
        Set(ByVal value As String)
            m_strProductCode = value
        End Set
    End Property

#End Region


End Class
