' Holds the XML result of resetting an order's expiry, with the result code serialized first and
' the order's last-updated time second, under the service-contracts namespace.
Imports System.Xml.Serialization

''' <summary>
''' Reset Order Expiry response
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class ResetOrderExpiryResponse

    Private _Result As ResultCode

    ''' <summary>
    ''' Defaults to DateTime.MinValue until set, so an unset response still serializes a timestamp
    ''' element.
    ''' </summary>
    Private _OrderLastUpdated As DateTime


    ''' <summary>
    ''' Result
    ''' </summary>
    <XmlElement(Order:=0)> _
    Public Property Result() As ResultCode
        Get
            Return Me._Result
        End Get
        Set(ByVal Value As ResultCode)
            Me._Result = Value
        End Set
    End Property


    ''' <summary>
    ''' Order Last Updated
    ''' </summary>
    <XmlElement(Order:=1)> _
    Public Property OrderLastUpdated() As DateTime
        Get
            Return Me._OrderLastUpdated
        End Get
        Set(ByVal Value As DateTime)
            Me._OrderLastUpdated = Value
        End Set
    End Property


End Class
