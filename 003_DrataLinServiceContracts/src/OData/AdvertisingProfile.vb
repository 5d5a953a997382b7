' Data record with a string ID exposed through IIdentifiable, description, mobile flag and Hopk.
Namespace OData
  Public Class AdvertisingProfile
    Implements Calrevel.Web.Domain.IIdentifiable

    Public Property ID As String Implements Calrevel.Web.Domain.IIdentifiable.ID

    Public Property Description As String

    Public Property IsForMobile As Boolean

    Public Property Hopk As String
  End Class

End Namespace
