' Flat record describing one address module, its assembly name, settings strings and active flag.
Namespace OData
  Public Class AddressModuleConfig

    Public Property ID As String

    Public Property Description As String

    Public Property Status As String

    Public Property AssemblyName As String

    Public Property ControlSettings As String

    Public Property ServiceSettings As String

    Public Property IsActive As Boolean

  End Class

End Namespace
