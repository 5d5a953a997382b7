' Password reset code check, passing a Guid and returning validity and member.
Imports DrataLin.DataTypes

Public Class ValidatePasswordResetCodeRequest
  Inherits ClientRequest

  ''' <summary>
  ''' An unset value serializes as Guid.Empty.
  ''' </summary>
  Public Property ResetCode As Guid

End Class


Public Class ValidatePasswordResetCodeResponse

  Public Property Member As LoyaltyMember

  Public Property IsResetCodeValid As Boolean
End Class
