' Carries the XML result of setting selected seats: a result code first, then the resulting order,
' in the service-contracts namespace.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes

''' <summary>
''' Set selected seats response
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>     _
Public Class SetSelectedSeatsResponse

    Private _Result As ResultCode

    ''' <summary>
    ''' Stays Nothing until assigned, and in that case no Order element is written, so readers must
    ''' allow for a response that carries only a result.
    ''' </summary>
    Private _Order As Order


    ''' <summary>
    ''' Result
    ''' </summary>
    <XmlElement(Order:=0)>     _
    Public Property Result() As ResultCode
        Get
            Return Me._Result
        End Get
        Set(ByVal Value As ResultCode)
            Me._Result = Value
        End Set
    End Property


    ''' <summary>
    ''' Order
    ''' </summary>
    <XmlElement(Order:=1)>     _
    Public Property Order() As Order
        Get
            Return Me._Order
        End Get
        Set(ByVal Value As Order)
            Me._Order = Value
        End Set
    End Property


End Class
