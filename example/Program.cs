// The start: does the host's part (the AutoMapper profile, the JSON client, the host services and
// the proxies against the server's base address) and runs one short ticket order and one loyalty sign-in.
using System;
using System.Linq;
using AutoMapper;
using Calrevel.Connect.DrataLin.ServiceProxy;
using Calrevel.Connect.Services.InMemory;
using Calrevel.Web;
using DrataLin.DataTypes;
using DrataLin.ServiceContracts;

namespace Example
{
    public static class Program
    {
        /// <summary>
        /// Runs one fixed pass against the server: list ticket types, add two tickets of the first
        /// type, pay for the order, read the booking back, then create a loyalty member, sign in
        /// and read the member. Each step feeds on the one before. Nothing here catches exceptions,
        /// so a failing call ends the run.
        /// </summary>
        public static void Main(string[] args)
        {
            var baseUri = new Uri(args.Length > 0 ? args[0] : "http://127.0.0.1:5080/");
            // Sets up AutoMapper's process-wide static Mapper from the profile before any service
            // is built or called.
            Mapper.Initialize(c => c.AddProfile<ConnectApiMapperProfile>());
            var jsonWebClient = new JsonWebClient();
            // The same 32-character hex session id ("N" format, no hyphens) is passed to the
            // ticket type query, AddTickets and CompleteOrder.
            var userSession = new UserSessionService { SessionId = Guid.NewGuid().ToString("N") };
            // This constructor takes the client first and the Uri second, which is the reverse of
            // the two proxies below.
            var ticketTypeService = new RestTicketTypeService(jsonWebClient, new Uri(baseUri, "data/"));
            var ticketingService = new RestTicketingService(new Uri(baseUri, "ticketing/"), jsonWebClient);
            var bookingService = new RestBookingService(new Uri(baseUri, "booking/"), jsonWebClient);
            const string cinemaId = "0001", sessionId = "101";

            // ToList allows the [0] index below. An empty result makes that index throw
            // ArgumentOutOfRangeException, and a null TicketTypes makes ToList throw.
            var ticketTypes = ticketTypeService.GetTicketTypes(cinemaId, sessionId, "WWW", userSession.GetUserSessionId()).TicketTypes.ToList();
            foreach (var type in ticketTypes)
                Console.WriteLine($"Ticket type {type.TicketTypeCode} ({type.Description}): {type.PriceInCents} cents");

            // Both the order total printed next and the payment value below read the returned
            // Order.
            var added = ticketingService.AddTickets(new AddTicketsRequest
            {
                UserSessionId = userSession.GetUserSessionId(), CinemaId = cinemaId, SessionId = sessionId, ReturnOrder = true,
                TicketTypes = new[] { new TicketType { TicketTypeCode = ticketTypes[0].TicketTypeCode, Qty = 2 } }
            });
            Console.WriteLine($"Add tickets: {added.Result}, order total {added.Order?.TotalValueCents} cents");
            // The ?. above keeps a null Order from throwing while printing, and the run then stops
            // here before any payment.
            if (added.Order == null) return;

            // The payment value is the server's order total, for instance 2500 cents for two
            // tickets at 1250.
            var completed = ticketingService.CompleteOrder(new CompleteOrderRequest
            {
                UserSessionId = userSession.GetUserSessionId(), CustomerName = "Ana Lee", CustomerEmail = "ana@example.com",
                PaymentInfo = new PaymentInfo { CardNumber = "4111111111111111", CardType = "VISA", PaymentValueCents = added.Order.TotalValueCents }
            });
            Console.WriteLine($"Order completed: booking {completed.CalrevelBookingNumber}, transaction {completed.CalrevelTransNumber}");

            // Tickets[0] assumes the booking has at least one ticket.
            var booking = bookingService.GetSingleBooking(completed.CalrevelTransNumber, completed.CinemaID).Booking;
            Console.WriteLine($"Booking {booking.BookingId} at {booking.CinemaName}: {booking.Tickets.Count} x {booking.Tickets[0].Description} for " +
                              $"{booking.Tickets[0].MovieName} on {booking.Tickets[0].SessionDateTime:g}, {booking.TotalValueCents} cents");

            // With these in-memory services, the club list is empty, LoyaltySignInUsingEmail is
            // false and the language is not the alternate one.
            var loyaltyService = new RestLoyaltyService(new Uri(baseUri, "loyalty/"), jsonWebClient, new ConfigurationService(), new ClientApplicationIdentifiers("EXAMPLE", "WWW"),
                new Repository<Calrevel.Connect.Services.Club>(), new UserLanguageService(), new Logger());
            // The tick count changes every 100 ns, so repeated runs ask for different usernames.
            var username = "guest" + DateTime.Now.Ticks;
            var created = loyaltyService.CreateMember(userSession.GetUserSessionId(), new Calrevel.Loyalty.Interpreter.LoyaltyMember { UserName = username, Password = "guest-pw", Email = username + "@example.com", FullName = "Guest" });
            Console.WriteLine($"Member created: {created.Success}, member {created.LoyaltyMember?.MemberID}");
            // This sign-in uses a fresh session id, apart from the ordering session, and GetMember
            // below is given the same id.
            var signInSession = Guid.NewGuid().ToString("N");
            var signedIn = loyaltyService.Validate(new Calrevel.Connect.Services.LoyaltyValidateParameters { UserSessionId = signInSession, Username = username, MemberPassword = "guest-pw" });
            Console.WriteLine($"Signed in: {signedIn.Success}, session until {signedIn.LoyaltyMemberSessionExpiry:g}");
            // Neither created.Success nor signedIn.Success is checked, so a null LoyaltyMember
            // here makes the next line throw NullReferenceException.
            var member = loyaltyService.GetMember(signInSession).LoyaltyMember;
            Console.WriteLine($"Member read back: {member.MemberID} {member.UserName} <{member.Email}>");
        }
    }
}
