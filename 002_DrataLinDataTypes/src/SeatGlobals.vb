''' <summary>
''' Seat state and sofa seat position enumerations, each member given an explicit integer value
''' starting at zero.
''' </summary>
Public Enum SeatStatus
  Empty = 0
  Sold = 1
  House = 2
  Special = 3
  Reserved = 4
  Broken = 5
  Placeholder = 6
  Companion = 7
End Enum

Public Enum SeatStyle
  Normal = 0
  SofaLeft = 1
  SofaMiddle = 2
  SofaRight = 3
End Enum
