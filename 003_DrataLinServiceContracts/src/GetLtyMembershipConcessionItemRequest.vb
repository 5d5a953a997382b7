' Request carrying a single client id for fetching a loyalty membership concession item; the id
' defaults to an empty string and is passed through unchanged.
Imports DrataLin.DataTypes

<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class GetLtyMembershipConcessionItemRequest
#Region "Public Properties"
    Private m_ClientID As String = ""
    Public Property ClientID() As String
        Get
            Return m_ClientID
        End Get
        Set(ByVal value As String)
            m_ClientID = value
        End Set
    End Property

#End Region
End Class
