''' <summary>
''' Request for the print streams of a user session, narrowed by document type and optionally by a
''' document code.
''' </summary>
<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class GetPrintStreamRequest

#Region "Public Properties"
    ''' <summary>
    ''' Unlike the ids on the other requests, this field has no initialiser, so it stays Nothing
    ''' until set.
    ''' </summary>
    Private m_UserSessionId As String
    Public Property UserSessionId() As String
        Get
            Return m_UserSessionId
        End Get
        Set(ByVal value As String)
            m_UserSessionId = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to All, and the full qualification is needed because the bare name
    ''' PrintDocumentType inside this class refers to the property rather than the enum.
    ''' </summary>
    Private m_PrintDocumentType As PrintDocumentType = DrataLin.ServiceContracts.PrintDocumentType.All
    Public Property PrintDocumentType() As PrintDocumentType
        Get
            Return m_PrintDocumentType
        End Get
        Set(ByVal value As PrintDocumentType)
            m_PrintDocumentType = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so an absent code stays distinct from a code of zero.
    ''' </summary>
    Private m_PrintDocumentCode As Nullable(Of Integer)
    Public Property PrintDocumentCode() As Nullable(Of Integer)
        Get
            Return m_PrintDocumentCode
        End Get
        Set(ByVal value As Nullable(Of Integer))
            m_PrintDocumentCode = value
        End Set
    End Property

#End Region

End Class
