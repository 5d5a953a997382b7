Option Strict On
Option Explicit On

''' <summary>
''' Some templates are shared: AddTickets/RemoveTickets, AddConcessions/RemoveConcessions and
''' GetCardWallet/RemoveCardFromWallet. WCF can tell such routes apart only by HTTP method, so each
''' pair must stay on different verbs.
''' </summary>
Friend Class RestTicketingUri

	''' <summary>
	'Gets Member Order
	''' </summary>
	Public Const GetOrder As String = "order"

	''' <summary>
	'Add Tickets
	''' </summary>
	Public Const AddTickets As String = "order/tickets"

	''' <summary>
	'Remove Tickets
	''' </summary>
	Public Const RemoveTickets As String = "order/tickets"

	''' <summary>
	'Add Concessions
	''' </summary>
	Public Const AddConcessions As String = "order/concessions"

	''' <summary>
	'Remove Concessions
	''' </summary>
	Public Const RemoveConcessions As String = "order/concessions"

	''' <summary>
	'Cancel Member Order
	''' </summary>
	Public Const CancelOrder As String = "order/cancel"

	''' <summary>
	'Gets Session Seat Data.
	''' </summary>
	Public Const GetSessionSeatDataDeprecated As String = "seats"

	Public Const GetSessionSeatData As String = "/order/seats/get"

	''' <summary>
	'Sets the selected seats to member order.
	''' </summary>
	Public Const SetSelectedSeats As String = "order/seats"

	''' <summary>
	'Resets order expiry.
	''' </summary>
	Public Const ResetOrderExpiry As String = "order/continue"

	''' <summary>
	'Completes the order.
	''' </summary>
	Public Const CompleteOrder As String = "order/payment"

	Public Const ExternalPaymentStarting As String = "order/startexternalpayment"

	Public Const OrderPayment As String = "order/paymentonly"

	Public Const ApplyItemDiscounts As String = "order/discount"

	Public Const ValidateMemberTicket As String = "order/validate/membertickets"

	Public Const GetCardWallet As String = "wallet"

	''' <summary>
	''' Same path as GetCardWallet; changing either string or verb can make the two operations
	''' collide.
	''' </summary>
	Public Const RemoveCardFromWallet As String = "wallet"

	''' <summary>
	'Add Season Passes
	''' </summary>
	Public Const AddSeasonPassTickets As String = "order/season-passes"

	''' <summary>
	''' Query Order booking status
	''' </summary>
	Public Const QueryOrderBookingStatus As String = "order/query-booking-status"

End Class
