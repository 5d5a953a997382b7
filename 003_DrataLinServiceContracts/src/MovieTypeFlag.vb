''' <summary>
''' Film listing categories; because Feature is zero, an uninitialised field defaults to Feature,
''' not NotSet.
''' </summary>
Public Enum MovieTypeFlag
    NotSet = -1
    Feature = 0
    NowShowing = 1
    ComingSoon = 2
    ComingSoonOnSale = 3
    ComingSoonNoSession = 4
    NowShowingToday = 5
    NowShowingOnSale = 6
End Enum
