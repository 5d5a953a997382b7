/*
 * Drives the host's ticketing, booking, transaction, data and OData proxies against a test server
 * and checks what each job returns and what it leaves in the server's state. Each proxy is built
 * fresh from the fixture's base address, a path segment and the JSON web client. Orders are kept
 * apart by a new user session id for each order, while the booking, transaction and member numbers
 * refer to records the server already holds. The tests also fix which calls report a failure as a
 * result code and which throw WebClientServiceFailedMethodException with the code's name in its
 * message.
 */
using System;
using System.Collections.Generic;
using System.Data.Services.Client;
using System.Linq;
using Calrevel.Connect.DrataLin.ServiceProxy;
using Calrevel.Connect.DrataLin.ServiceProxy.ConnectRepositories;
using Calrevel.Connect.DrataLin.ServiceProxy.ConnectServices;
using Calrevel.Connect.DrataLin.ServiceProxy.OData;
using Calrevel.Connect.Services;
using Calrevel.Connect.Services.InMemory;
using Calrevel.Web;
using DrataLin.DataTypes;
using DrataLin.ServiceContracts;
using Xunit;
using ConnectSession = Calrevel.Connect.Services.Session;
using HostCancelOrderRequest = Calrevel.Connect.Services.Requests.OrderCancellation.CancelOrderRequest;

namespace ServiceProxy.Tests
{
    // J1–J10 through the stand-in server, with the proxies created as the host creates them.
    [Collection("server")]
    public class TicketingJobTests
    {
        /// <summary>
        /// Supplied by xUnit for the server collection. Its BaseUri anchors every proxy address,
        /// and its Server.State is read directly in the zero-value test.
        /// </summary>
        private readonly ServerFixture _server;
        private readonly JsonWebClient _client = new JsonWebClient();

        public TicketingJobTests(ServerFixture server) => _server = server;

        /// <summary>
        /// Relative resolution replaces whatever follows the base's last slash, so each path ends
        /// in a slash to keep later relative requests under that segment.
        /// </summary>
        private Uri Base(string path) => new Uri(_server.BaseUri, path);
        /// <summary>
        /// Each read of these properties builds a new proxy, so tests that make several calls take
        /// one into a local first.
        /// </summary>
        private RestTicketingService Ticketing => new RestTicketingService(Base("ticketing/"), _client);
        private RestBookingService Bookings => new RestBookingService(Base("booking/"), _client);
        /// <summary>
        /// IgnoreMissingProperties lets the client materialise feed entries whose properties have
        /// no counterpart on the session type, instead of failing.
        /// </summary>
        private ODataSessionService Sessions => new ODataSessionService(
            new DataServiceContext(Base("odata/")) { IgnoreMissingProperties = true }, new Repository<ConnectSession>());

        /// <summary>
        /// Always books ADULT tickets at cinema 0001 and asks for the order back, which later steps
        /// need for the total and for ticket ids.
        /// </summary>
        private AddTicketsResponse AddTickets(string userSessionId, string sessionId, int quantity) => Ticketing.AddTickets(new AddTicketsRequest
        {
            UserSessionId = userSessionId, CinemaId = "0001", SessionId = sessionId, ReturnOrder = true,
            TicketTypes = new[] { new TicketType { TicketTypeCode = "ADULT", Qty = quantity } }
        });

        /// <summary>
        /// The N format gives 32 hex digits without hyphens. A new id for each order keeps tests
        /// out of each other's orders on the server.
        /// </summary>
        private static string NewUserSession() => Guid.NewGuid().ToString("N");

        /// <summary>
        /// Assert.Throws matches the exact exception type, not subclasses. The tests then look for
        /// the result code's name in the returned message.
        /// </summary>
        private static string FailureOf(Action call) => Assert.Throws<WebClientServiceFailedMethodException>(call).Message;

        [Fact]
        public void J1_GiftShopPurchasesOfAMember()
        {
            // The gift-shop view is built over the booking proxy, and only member 1001's purchase
            // at cinema 0002 is examined.
            var purchase = new GiftShopService(Bookings).GetBookings("1001").Single(p => p.CinemaId == "0002");

            Assert.Equal("5001", purchase.TransactionId);
            var gift = purchase.PurchaseItems.Single(i => i.IsGift);
            Assert.Equal(("GV50", "Sam Lee", 5000, 1, true), (gift.ItemId, gift.Recipient, gift.ItemCost, gift.SequenceNumber, gift.CanDownload));
            var mug = purchase.PurchaseItems.Single(i => !i.IsGift);
            Assert.Equal(("MUG", 2, true, false), (mug.ItemId, mug.SequenceNumber, mug.IsPickupOnly, mug.CanDownload));
        }

        [Fact]
        public void J2_BookingsFoundAndRefunded()
        {
            var bookings = Bookings;
            Assert.Equal("0001-7002", bookings.GetSingleBooking("5002", "0001").Booking.BookingId);

            // Refunding changes the booking on the server, so the same refund a second time
            // reports OrderHasBeenRefunded instead of success.
            Assert.Equal(ResultCode.Success, bookings.RefundBooking(new RefundBookingRequest { CalrevelTransNumber = "5002", CinemaId = "0001" }).Result);

            var refunded = bookings.GetSingleBooking(new GetSingleBookingRequest { CalrevelTransNumber = "5002", CinemaId = "0001" }).Booking;
            Assert.Equal("Y", refunded.CancelledStatus);
            Assert.All(refunded.Tickets, t => Assert.Equal("Y", t.RefundedStatus));
            Assert.Equal(ResultCode.OrderHasBeenRefunded, bookings.RefundBooking(new RefundBookingRequest { CalrevelTransNumber = "5002", CinemaId = "0001" }).Result);
        }

        [Fact]
        public void J3_TicketOrderIsBuiltPaidAndCompletedIntoABooking()
        {
            var ticketing = Ticketing;
            var userSessionId = NewUserSession();
            // Two ADULT tickets total 3000 cents, so each costs 1500.
            var added = AddTickets(userSessionId, "101", 2);
            Assert.Equal((ResultCode.Success, 3000), (added.Result, added.Order.TotalValueCents));
            ticketing.AddConcessions(new AddConcessionsRequest
            {
                UserSessionId = userSessionId, CinemaId = "0001", Concessions = new[] { new Concession { ItemId = "SODA", Quantity = 1 } }
            });
            var removed = ticketing.RemoveTickets(new RemoveTicketsRequest
            {
                UserSessionId = userSessionId, ReturnOrder = true,
                TicketRemovals = new List<TicketRemoval> { new TicketRemoval { SessionId = 101, Tickets = { long.Parse(added.Order.Sessions[0].Tickets[0].Id) } } }
            });
            // 3000 plus the soda, less one 1500 ticket, gives 1950, which puts the soda at 450.
            Assert.Equal(1950, removed.Order.TotalValueCents);
            // Row index 2, column 0 comes back on the remaining ticket as row C, seat 1.
            ticketing.SetSelectedSeats(new SetSelectedSeatsRequest
            {
                CinemaId = "0001", SessionId = "101", UserSessionId = userSessionId, SelectedSeats = new List<SelectedSeat> { new SelectedSeat { RowIndex = 2, ColumnIndex = 0 } }
            });
            var order = ticketing.GetOrder(new GetOrderRequest { UserSessionId = userSessionId }).Order;
            Assert.Equal(("C", "1"), (order.Sessions[0].Tickets.Single().SeatRowId, order.Sessions[0].Tickets.Single().SeatNumber));

            // A part payment of 1000 returns response code 0 and leaves 950 for the completing
            // payment, so the two payments add up to the 1950 total.
            Assert.Equal(0, ticketing.OrderPayment(new OrderPaymentRequest
            {
                UserSessionId = userSessionId, PaymentInfo = new PaymentInfo { CardNumber = "4111111111111111", PaymentValueCents = 1000 }
            }).ResponseCode);
            var completed = ticketing.CompleteOrder(new CompleteOrderRequest
            {
                UserSessionId = userSessionId, CustomerName = "Ana Lee", PaymentInfo = new PaymentInfo { CardNumber = "5555555555554444", PaymentValueCents = 950 }
            });

            // The completion's transaction number and cinema identify the new booking, which must
            // carry the seat, the concession and both payments in order.
            var booking = Bookings.GetSingleBooking(completed.CalrevelTransNumber, completed.CinemaID).Booking;
            Assert.Equal((1950, "Ana Lee", "C", "SODA"), (booking.TotalValueCents, booking.FirstName, booking.Tickets.Single().SeatRowId, booking.Concessions.Single().ItemId));
            Assert.Equal(new[] { 1000, 950 }, booking.Payments.Select(p => p.BillingValueCents));
            // Completing the order removes it, so fetching it again throws.
            Assert.Contains("OrderDoesNotExist", FailureOf(() => ticketing.GetOrder(new GetOrderRequest { UserSessionId = userSessionId })));
        }

        [Fact]
        public void J3_ZeroValueOrderCompletes()
        {
            var ticketing = Ticketing;
            var userSessionId = NewUserSession();
            // Only a MEMB concession at cinema 0002 is added. Completing it without payment
            // details succeeds here, while the same call throws PaymentDeclined in the failure
            // test, where the order holds an ADULT ticket.
            ticketing.AddConcessions(new AddConcessionsRequest
            {
                UserSessionId = userSessionId, CinemaId = "0002", Concessions = new[] { new Concession { ItemId = "MEMB", Quantity = 1 } }
            });

            ticketing.CompleteZeroValueOrder(userSessionId, "Ana Lee", "ana@example.com", null, null, false);

            Assert.Contains(_server.Server.State.Bookings, b => b.UserSessionId == userSessionId && b.Concessions.Single().ItemId == "MEMB");
            Assert.Contains("OrderDoesNotExist", FailureOf(() => ticketing.GetOrder(new GetOrderRequest { UserSessionId = userSessionId })));
        }

        [Fact]
        public void J4_OrderCancellationByIdAndByRequest()
        {
            var cancellation = new RestOrderCancellationService(Ticketing);
            string first = NewUserSession(), second = NewUserSession();
            AddTickets(first, "101", 1);
            AddTickets(second, "101", 1);

            // Both overloads are exercised, one taking a bare user session id and one taking a
            // request, and each removes its order.
            cancellation.CancelOrder(first);
            cancellation.CancelOrder(new HostCancelOrderRequest { UserSessionId = second });

            foreach (var userSessionId in new[] { first, second })
                Assert.Contains("OrderDoesNotExist", FailureOf(() => Ticketing.GetOrder(new GetOrderRequest { UserSessionId = userSessionId })));
            // A second cancellation of the same session fails because the order is already gone.
            Assert.Contains("OrderDoesNotExist", FailureOf(() => cancellation.CancelOrder(first)));
        }

        [Fact]
        public void J5_TransactionsFoundByCardAndDatesOrByNumber()
        {
            var transactions = new RestTransactionService(Base("transaction/"), _client);

            // The card search passes the first six and last four digits and a yyyyMMdd date range.
            // The last call, with the first six digits alone, fails with InvalidRequestData.
            var byCard = transactions.Find(new FindTransactionRequest
            {
                CinemaId = "0001", FirstSixDigits = "555555", LastFourDigits = "4444", StartDate = "20250101", EndDate = "20250131"
            });
            var byNumber = transactions.Find(new FindTransactionRequest { CinemaId = "0002", TransactionNumber = "5001" });

            // Transaction 5003 totals 2150 cents, which is the 1500 ticket plus the 650 popcorn.
            // Its card comes back with only the first six and last four digits shown.
            Assert.Equal((5003, 2150, "555555******4444"), (byCard.Transactions.Single().Number, byCard.Transactions[0].AmountInCents, byCard.Transactions[0].Payments[0].CardNumber));
            Assert.Equal(6800, byNumber.Transactions.Single().AmountInCents);
            var ticket = byCard.Transactions[0].Tickets.Single();
            Assert.Equal(("The Long Harbour", new DateTime(2035, 6, 1, 19, 30, 0), "Adult", 1500), (ticket.FilmTitle, ticket.DateTime, ticket.Type, ticket.AmountInCents));
            var concession = byCard.Transactions[0].Concessions.Single();
            Assert.Equal(("Popcorn", 1m, 650), (concession.Item, concession.Quantity, concession.AmountInCents));
            Assert.Contains("InvalidRequestData", FailureOf(() => transactions.Find(new FindTransactionRequest { CinemaId = "0001", FirstSixDigits = "555555" })));
        }

        [Fact]
        public void J6_TicketTypesOfASessionInTheSalesChannel()
        {
            var service = new RestTicketTypeService(_client, Base("data/"));

            // The same session gives different ticket types for each sales channel. An unknown
            // session comes back as a SessionUnavailable response code rather than an exception.
            Assert.Equal(new[] { "ADULT", "CHILD" }, service.GetTicketTypes("0001", "101", "WWW", NewUserSession()).TicketTypes.Select(t => t.TicketTypeCode));
            Assert.Equal(new[] { "ADULT", "STAFF" }, service.GetTicketTypes("0001", "101", "KIOSK", NewUserSession()).TicketTypes.Select(t => t.TicketTypeCode));
            Assert.Equal((int)ResultCode.SessionUnavailable, service.GetTicketTypes("0001", "999", "WWW", NewUserSession()).ResponseCode);
        }

        [Fact]
        public void J7_GiftCardBalance()
        {
            var service = new RestGiftCardService(_client, Base("data/"));

            var known = service.GetGiftCardBalance(new GiftCardDetails { CardNumber = "6001000011112222" });
            var unknown = service.GetGiftCardBalance(new GiftCardDetails { CardNumber = "6001000099999999" });

            // CardExpiry is nullable and is read with .Value, so this assertion needs the known
            // card to have an expiry.
            Assert.Equal((true, "6001000011112222", 4250L, new DateTime(2030, 12, 31)), (known.Succeeded, known.CardNumber, known.BalanceInCents, known.CardExpiry.Value));
            Assert.False(unknown.Succeeded);
            // A trailing character on an otherwise known number is not matched, and the number is
            // echoed back exactly as sent.
            var typed = service.GetGiftCardBalance(new GiftCardDetails { CardNumber = "6001000011112222?" });
            Assert.Equal((false, "6001000011112222?"), (typed.Succeeded, typed.CardNumber));
        }

        [Fact]
        public void J8_ConcessionItemsOfACinemaMappedForTheHost()
        {
            // Besides the address and the client, the item service takes the user session and the
            // client application identifiers.
            var service = new ConcessionItemService(Base("data/"), _client, new UserSessionService { SessionId = NewUserSession() }, new ClientApplicationIdentifiers("WEB1", "WWW"));

            var items = service.GetAllConcessionsForCinema(new Cinema { ID = "0002" }).ToList();

            // Items come back in this order, so index 1 below is MUG and index 0 is GV50.
            Assert.Equal(new[] { "GV50", "MUG", "MEMB", "RENEW" }, items.Select(i => i.Id));
            Assert.Equal((true, false, 1800), (items[1].IsGiftShopPickupOnly, items[1].GenerateBarcodeOnSale, items[1].PriceInCents));
            Assert.Equal((false, true, "EMAIL"), (items[0].IsGiftShopPickupOnly, items[0].GenerateBarcodeOnSale, items[0].ShippingMethod));
        }

        [Fact]
        public void J9_ConcessionPrintHistoryOfAnItemLine()
        {
            var service = new ConcessionPrintHistoryService(Base("data/"), _client);

            var streams = service.GetHistoricalPrintStreamsForItem("0002", 5001, "GV50", 1, NewUserSession()).ToList();

            Assert.Equal(new[] { 1, 2 }, streams.Select(s => s.Id));
            Assert.Equal(("GV50 voucher 5001-1", "VOUCHER", "GV50", 1), (streams[0].PrintStream, streams[0].DocumentType, streams[0].ItemCode, streams[0].ItemSequence));
            Assert.Empty(service.GetHistoricalPrintStreamsForItem("0002", 5001, "GV50", 2, NewUserSession()));
        }

        [Fact]
        public void J10_NowShowingSessions()
        {
            var sessions = Sessions;
            var current = new[] { "0001-101", "0001-102" };

            // The site-group overload and the cinema-list overload both return sessions 101 and
            // 102 of cinema 0001. Cinema 0002 has no current sessions.
            Assert.Equal(current, sessions.GetAllCurrent("CITY").Select(s => s.ID));
            Assert.Equal(current, sessions.GetAllCurrent(new[] { new Cinema { ID = "0001" } }).Select(s => s.ID));
            Assert.Empty(sessions.GetAllCurrent(new[] { new Cinema { ID = "0002" } }));
            Assert.Equal(current, sessions.GetAllForGeneralSale().ToList().Select(s => s.ID));
            // A cinema filter, a descending order by ID and Take(1) are chained onto the
            // general-sale sessions before ToList, and together they must leave only 0001-102.
            Assert.Equal(new[] { "0001-102" }, sessions.GetAllForGeneralSale().Where(s => s.CinemaId == "0001").OrderByDescending(s => s.ID).Take(1).ToList().Select(s => s.ID));
            Assert.Empty(sessions.GetAllForGeneralSale().Where(s => s.CinemaId == "0002").ToList());
        }

        [Fact]
        public void FailedTicketingCallsThrowExceptWhereTheCallerDecides()
        {
            var ticketing = Ticketing;
            var userSessionId = NewUserSession();
            // AddTickets reports an unknown session and too many seats as result codes instead of
            // throwing.
            Assert.Equal(ResultCode.SessionUnavailable, AddTickets(userSessionId, "999", 1).Result);
            Assert.Equal(ResultCode.SeatsUnavailable, AddTickets(userSessionId, "102", 3).Result);
            AddTickets(userSessionId, "101", 1);
            var takenSeat = new SetSelectedSeatsRequest
            {
                CinemaId = "0001", SessionId = "101", UserSessionId = userSessionId, SelectedSeats = new List<SelectedSeat> { new SelectedSeat { RowIndex = 0, ColumnIndex = 4 } }
            };
            // The Try variant returns SeatsUnavailable for the taken seat at row 0, column 4,
            // while the plain variant throws with that code.
            Assert.Equal(ResultCode.SeatsUnavailable, ticketing.TrySetSelectedSeats(takenSeat).Result);
            Assert.Contains("SeatsUnavailable", FailureOf(() => ticketing.SetSelectedSeats(takenSeat)));
            // A payment of 99999 cents is declined through the response code, without an
            // exception.
            Assert.Equal((int)ResultCode.PaymentDeclined, ticketing.OrderPayment(new OrderPaymentRequest
            {
                UserSessionId = userSessionId, PaymentInfo = new PaymentInfo { PaymentValueCents = 99999 }
            }).ResponseCode);

            // An unknown concession item makes AddConcessions throw InvalidRequestData.
            Assert.Contains("InvalidRequestData", FailureOf(() => ticketing.AddConcessions(new AddConcessionsRequest
            {
                UserSessionId = userSessionId, CinemaId = "0001", Concessions = new[] { new Concession { ItemId = "NONE", Quantity = 1 } }
            })));
            // With an ADULT ticket in the order, completing without payment throws
            // PaymentDeclined, and so does CompleteOrder with empty payment info.
            Assert.Contains("PaymentDeclined", FailureOf(() => ticketing.CompleteZeroValueOrder(userSessionId, "Ana Lee", null, null, null, false)));
            Assert.Contains("PaymentDeclined", FailureOf(() => ticketing.CompleteOrder(new CompleteOrderRequest { UserSessionId = userSessionId, PaymentInfo = new PaymentInfo() })));
            // A user session with no order makes RemoveTickets throw.
            Assert.Contains("OrderDoesNotExist", FailureOf(() => ticketing.RemoveTickets(new RemoveTicketsRequest { UserSessionId = NewUserSession() })));
        }

        [Fact]
        public void SingleBookingByIdsReturnsTheFailureAndByRequestThrowsIt()
        {
            // Transaction 4999 has no booking at cinema 0001.
            Assert.Equal((int)ResultCode.BookingDoesNotExist, Bookings.GetSingleBooking("4999", "0001").ResultCode);
            Assert.Contains("BookingDoesNotExist", FailureOf(() => Bookings.GetSingleBooking(new GetSingleBookingRequest { CalrevelTransNumber = "4999", CinemaId = "0001" })));
        }

        [Fact]
        public void BookingSearchKeepsRecentSessionsUnlessTheDateFilterIsOmitted()
        {
            var recent = Bookings.GetBookings("1001").BookingSearchResults.Select(b => b.CalrevelTransactionId);
            var all = Bookings.GetBookings("1001", omitSessionDateFilter: true).BookingSearchResults.Select(b => b.CalrevelTransactionId);

            // By default only 5003 is returned. Setting omitSessionDateFilter returns 5001 to 5003
            // in order.
            Assert.Equal(new[] { 5003 }, recent);
            Assert.Equal(new[] { 5001, 5002, 5003 }, all);
        }

        [Fact]
        public void SiteGroupIsSentAsAQuotedLiteral()
        {
            var sessions = Sessions;

            // The site group contains an apostrophe, which has to reach the query inside a quoted
            // literal for the two sessions of cinema 0001 to be found. SHOP matches none.
            Assert.Equal(new[] { "0001-101", "0001-102" }, sessions.GetAllCurrent("Queen's").Select(s => s.ID));
            Assert.Empty(sessions.GetAllCurrent("SHOP"));
            Assert.Equal(2, sessions.GetAllCurrent("").Count());
        }
    }
}
