' Data record with a string ID exposed through IIdentifiable, a profile id, Hopk and URL.
Namespace OData

  Public Class AdvertisingMediaSet
    Implements Calrevel.Web.Domain.IIdentifiable


    Public Property ID As String Implements Calrevel.Web.Domain.IIdentifiable.ID
    Public Property AdvertisingProfileId As String
    Public Property Hopk As String
    Public Property URL As String

  End Class

End Namespace
