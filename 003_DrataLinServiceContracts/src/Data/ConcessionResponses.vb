' Two concession response shapes, one holding a sequence of OData ConcessionItem records and the
' other a sequence of ConcessionTab records.
Imports DrataLin.ServiceContracts.OData
Imports System.Collections.Generic

Namespace Data

    Public Class GetConcessionItemsResponse
#Region "Public Properties"

        ''' <summary>
        ''' Declared as IEnumerable but set to an empty List, so an unfilled response yields no
        ''' items rather than Nothing.
        ''' </summary>
        Public ConcessionItems As IEnumerable(Of DrataLin.ServiceContracts.OData.ConcessionItem) = _
            New List(Of DrataLin.ServiceContracts.OData.ConcessionItem)

#End Region
    End Class

    Public Class GetConcessionItemsGroupedByTabsResponse
#Region "Public Properties"

        Public ConcessionTabs As IEnumerable(Of DrataLin.ServiceContracts.OData.ConcessionTab) = _
            New List(Of DrataLin.ServiceContracts.OData.ConcessionTab)

#End Region
    End Class
End Namespace
