''' <summary>
''' Request naming the config settings to fetch; SettingNames is Nothing until assigned.
''' </summary>
Public Class GetConfigSettingListRequest

    Public Property SettingNames() As String()


End Class
