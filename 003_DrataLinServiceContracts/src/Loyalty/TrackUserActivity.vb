' Request and response contracts for sending a batch of user activity entries and getting back a
' numeric response code, with each root element placed in the shared DataTypes XML namespace.
Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty

Namespace Loyalty

  <System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/",
                                             IsNullable:=False)>
  Public Class TrackUserActivityRequest
    Inherits ClientRequest

    ''' <summary>
    ''' Each array entry is written as a repeated Items element; a Nothing array writes no Items
    ''' element at all.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property Items As UserActivityTrackingEntry()

  End Class

  <System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/",
                                             IsNullable:=False)>
  Public Class TrackUserActivityResponse


    <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
    Public Property ResponseCode As Integer

  End Class

End Namespace
