' Plain pair of a platform name and a push token, with no XML attributes and no defaults.
Namespace PushNotifications
	Public Class PushNotificationSubscription
		Public Property Platform() As String
		Public Property PushToken() As String

	End Class
End Namespace
