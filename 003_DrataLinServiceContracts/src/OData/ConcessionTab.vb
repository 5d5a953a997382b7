' Named, numbered tab grouping concession items.
Namespace OData
    Public Class ConcessionTab

        Public Property Id As System.Int32


        Public Property Name As System.String


        ''' <summary>
        ''' A public field rather than a property, and never initialized here, so it is Nothing
        ''' until assigned.
        ''' </summary>
        Public ConcessionItems As IList(Of ConcessionItem)

    End Class
End Namespace
