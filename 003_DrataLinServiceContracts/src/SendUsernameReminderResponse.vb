''' <summary>
''' Result of a username reminder, with flags for success and lookup failures.
''' </summary>
Public Class SendUsernameReminderResponse

  Public Property Success As Boolean
  Public Property MemberNotFound As Boolean
  Public Property UniqueMemberCannotBeIdentified As Boolean

End Class
