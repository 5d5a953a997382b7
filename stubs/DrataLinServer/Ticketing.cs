// Stand-in for the ticketing server's ticketing, booking, transaction and data services and its
// now-showing OData feed: orders per user session, bookings, gift cards, concessions, sessions.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using DrataLin.DataTypes;
using DrataLin.DataTypes.DataRepository;
using DrataLin.ServiceContracts;
using DrataLin.ServiceContracts.Data;
using OData = DrataLin.ServiceContracts.OData;

namespace DrataLinServer
{
    public partial class Server
    {
        partial void RegisterTicketing()
        {
            Route("POST", "ticketing/order", c => GetOrder(c.Read<GetOrderRequest>()));
            Route("POST", "ticketing/order/tickets", c => AddTickets(c.Read<AddTicketsRequest>()));
            Route("DELETE", "ticketing/order/tickets", c => RemoveTickets(c.Read<RemoveTicketsRequest>()));
            Route("POST", "ticketing/order/seats", c => SetSeats(c.Read<SetSelectedSeatsRequest>()));
            Route("POST", "ticketing/order/concessions", c => AddConcessions(c.Read<AddConcessionsRequest>()));
            Route("POST", "ticketing/order/payment", c => CompleteOrder(c.Read<CompleteOrderRequest>()));
            Route("POST", "ticketing/order/paymentonly", c => OrderPayment(c.Read<OrderPaymentRequest>()));
            Route("POST", "ticketing/order/cancel", c => CancelOrder(c.Read<Request>()));
            Route("POST", "booking/booking", c => GetBooking(c.Read<GetSingleBookingRequest>()));
            Route("POST", "booking/booking/search", c => SearchBookings(c.Read<GetBookingsRequest>()));
            Route("POST", "booking/booking/refund", c => Refund(c.Read<RefundBookingRequest>()));
            Route("POST", "transaction/Find", c => FindTransactions(c.Read<FindTransactionRequest>()));
            Route("GET", "data/cinemas/", TicketTypes);
            Route("GET", "data/gift-cards/balance/", GiftCardBalance);
            Route("GET", "data/concession-items", c => new GetConcessionItemsResponse
            {
                ConcessionItems = State.ConcessionItems.Where(i => i.CinemaId == c.Query["cinemaId"]).ToList()
            });
            Route("GET", "data/concession-print-streams", c => new GetConcessionPrintStreamsResponse
            {
                ConcessionPrintStreams = State.ConcessionPrintStreams.Where(p => p.CinemaId == c.Query["cinemaId"]
                    && p.CalrevelTransId.ToString() == c.Query["calrevelTransId"] && p.ItemCode == c.Query["itemCode"]
                    && p.ItemSequence.ToString() == c.Query["sequenceNumber"]).ToList<ConcessionPrintStream>()
            });
            foreach (var parentheses in new[] { "", "()" }) Route("GET", "odata/GetNowShowingSessions" + parentheses, NowShowing);
        }

        private int Next() => ++State.LastNumber;

        private Order OrderOf(string userSessionId) =>
            userSessionId != null && State.Orders.TryGetValue(userSessionId, out var order) ? order : null;

        /// <summary>The order of the user session, begun when missing; null when it is for another cinema.</summary>
        private Order OrderFor(string userSessionId, string cinemaId)
        {
            var order = OrderOf(userSessionId);
            if (order == null && !string.IsNullOrEmpty(userSessionId) && State.Cinemas.Any(c => c.ID == cinemaId))
                State.Orders[userSessionId] = order = new Order
                {
                    UserSessionId = userSessionId, CinemaId = cinemaId, Sessions = new Session[0], Concessions = new Concession[0]
                };
            return order?.CinemaId == cinemaId ? order : null;
        }

        private CinemaConcessionItem Item(string cinemaId, string itemId) =>
            State.ConcessionItems.FirstOrDefault(i => i.CinemaId == cinemaId && i.Id == itemId);

        private SessionData FindSession(string cinemaId, string sessionId) =>
            State.Sessions.FirstOrDefault(s => s.CinemaId == cinemaId && s.SessionId == sessionId);

        private void Total(Order order)
        {
            var tickets = order.Sessions.SelectMany(s => s.Tickets).ToList();
            order.TotalValueCents = tickets.Sum(t => t.PriceCents) + order.Concessions.Sum(c => Item(order.CinemaId, c.ItemId).PriceInCents * c.Quantity);
            order.TotalOrderCount = tickets.Count + order.Concessions.Sum(c => c.Quantity);
            order.LastUpdated = DateTime.Now;
        }

        private AddTicketsResponse AddTickets(AddTicketsRequest request)
        {
            var session = FindSession(request.CinemaId, request.SessionId);
            if (session == null) return new AddTicketsResponse { ExtendedResultCode = (int)ResultCode.SessionUnavailable };
            var order = OrderFor(request.UserSessionId, request.CinemaId);
            var types = (request.TicketTypes ?? new TicketType[0]).Select(t => (t.Qty, Type: session.TicketTypes.FirstOrDefault(s => s.TicketTypeCode == t.TicketTypeCode))).ToList();
            if (order == null || types.Count == 0 || types.Any(t => t.Type == null || t.Qty < 1))
                return new AddTicketsResponse { ExtendedResultCode = (int)ResultCode.InvalidRequestData };
            var held = State.Orders.Values.Where(o => o.CinemaId == session.CinemaId).SelectMany(o => o.Sessions)
                .Where(s => s.SessionId.ToString() == session.SessionId).Sum(s => s.Tickets.Length);
            if (held + types.Sum(t => t.Qty) > session.SeatsAvailable)
                return new AddTicketsResponse { ExtendedResultCode = (int)ResultCode.SeatsUnavailable };

            var orderSession = order.Sessions.FirstOrDefault(s => s.SessionId.ToString() == session.SessionId);
            if (orderSession == null)
            {
                orderSession = new Session
                {
                    CinemaId = session.CinemaId, SessionId = int.Parse(session.SessionId), FilmTitle = session.FilmTitle,
                    ShowingRealDateTime = session.Showtime, AllocatedSeating = session.IsAllocatedSeating, Tickets = new Ticket[0]
                };
                order.Sessions = order.Sessions.Concat(new[] { orderSession }).ToArray();
            }
            orderSession.Tickets = orderSession.Tickets.Concat(types.SelectMany(t => Enumerable.Range(0, t.Qty).Select(_ => new Ticket
            {
                Id = Next().ToString(), TicketTypeCode = t.Type.TicketTypeCode, PriceCents = (int)t.Type.PriceInCents,
                Description = t.Type.Description, AltDescription = t.Type.DescriptionAlt
            }))).ToArray();
            orderSession.SeatsAllocated = false;
            Total(order);
            return new AddTicketsResponse { ExtendedResultCode = 0, Order = request.ReturnOrder ? order : null, AvailableSeats = session.SeatsAvailable - held };
        }

        private RemoveTicketsResponse RemoveTickets(RemoveTicketsRequest request)
        {
            var order = OrderOf(request.UserSessionId);
            if (order == null) return new RemoveTicketsResponse { ExtendedResultCode = (int)ResultCode.OrderDoesNotExist };
            var removals = (request.TicketRemovals ?? new List<TicketRemoval>()).SelectMany(r => r.Tickets.Select(id => (r.SessionId, Id: id.ToString()))).ToList();
            if (removals.Count == 0 || removals.Any(r => !order.Sessions.Any(s => s.SessionId == r.SessionId && s.Tickets.Any(t => t.Id == r.Id))))
                return new RemoveTicketsResponse { ExtendedResultCode = (int)ResultCode.InvalidRequestData };
            foreach (var s in order.Sessions)
                s.Tickets = s.Tickets.Where(t => !removals.Contains((s.SessionId, t.Id))).ToArray();
            order.Sessions = order.Sessions.Where(s => s.Tickets.Length > 0).ToArray();
            Total(order);
            return new RemoveTicketsResponse { ExtendedResultCode = 0, Order = request.ReturnOrder ? order : null };
        }

        private SetSelectedSeatsResponse SetSeats(SetSelectedSeatsRequest request)
        {
            var order = OrderOf(request.UserSessionId);
            if (order == null) return new SetSelectedSeatsResponse { Result = ResultCode.OrderDoesNotExist };
            var session = order.Sessions.FirstOrDefault(s => s.CinemaId == request.CinemaId && s.SessionId.ToString() == request.SessionId);
            var seats = (request.SelectedSeats ?? new List<SelectedSeat>()).Select(s => (Row: ((char)('A' + s.RowIndex)).ToString(), Number: (s.ColumnIndex + 1).ToString())).ToList();
            if (session == null || seats.Count != session.Tickets.Length || seats.Distinct().Count() != seats.Count)
                return new SetSelectedSeatsResponse { Result = ResultCode.InvalidRequestData };
            var taken = State.Orders.Values.Where(o => o != order && o.CinemaId == order.CinemaId).SelectMany(o => o.Sessions)
                .Where(s => s.SessionId == session.SessionId).SelectMany(s => s.Tickets).Select(t => (t.SeatRowId, t.SeatNumber))
                .Concat(State.Bookings.Where(b => b.CinemaId == order.CinemaId && b.CancelledStatus != "Y").SelectMany(b => b.Tickets ?? new List<BookingTicket>())
                    .Where(t => t.SessionId == session.SessionId).Select(t => (t.SeatRowId, t.SeatNumber)));
            if (seats.Intersect(taken).Any()) return new SetSelectedSeatsResponse { Result = ResultCode.SeatsUnavailable };
            for (var i = 0; i < seats.Count; i++)
            {
                session.Tickets[i].SeatRowId = seats[i].Row;
                session.Tickets[i].SeatNumber = seats[i].Number;
            }
            session.SeatsAllocated = true;
            return new SetSelectedSeatsResponse { Result = ResultCode.Success, Order = request.ReturnOrder ? order : null };
        }

        private AddConcessionsResponse AddConcessions(AddConcessionsRequest request)
        {
            var order = OrderFor(request.UserSessionId, request.CinemaId);
            var items = request.Concessions ?? new Concession[0];
            if (order == null || items.Length == 0 || items.Any(c => c.Quantity < 1 || Item(request.CinemaId, c.ItemId) == null))
                return new AddConcessionsResponse { ExtendedResultCode = (int)ResultCode.InvalidRequestData };
            order.Concessions = order.Concessions.Concat(items).ToArray();
            Total(order);
            return new AddConcessionsResponse { ExtendedResultCode = 0, Order = request.ReturnOrder ? order : null };
        }

        private GetOrderResponse GetOrder(GetOrderRequest request)
        {
            var order = OrderOf(request.UserSessionId);
            return new GetOrderResponse { Result = order == null ? ResultCode.OrderDoesNotExist : ResultCode.Success, Order = order };
        }

        private List<PaymentInfo> PaymentsOf(string userSessionId) =>
            State.OrderPayments.TryGetValue(userSessionId, out var paid) ? paid : State.OrderPayments[userSessionId] = new List<PaymentInfo>();

        /// <summary>Takes a payment towards the order without completing it.</summary>
        private OrderPaymentResponse OrderPayment(OrderPaymentRequest request)
        {
            var order = OrderOf(request.UserSessionId);
            if (order == null) return new OrderPaymentResponse { ResponseCode = (int)ResultCode.OrderDoesNotExist };
            var payment = request.PaymentInfo ?? new PaymentInfo();
            var paid = PaymentsOf(order.UserSessionId);
            var accepted = payment.PaymentValueCents > 0 && paid.Sum(p => p.PaymentValueCents) + payment.PaymentValueCents <= order.TotalValueCents;
            payment.PaymentStatus = accepted ? "P" : "D";
            payment.BillingValueCents = accepted ? payment.PaymentValueCents : 0;
            if (accepted) paid.Add(payment);
            return new OrderPaymentResponse { ResponseCode = (int)(accepted ? ResultCode.Success : ResultCode.PaymentDeclined), PaymentInfo = payment };
        }

        /// <summary>Completes the order into a booking when the payments cover its value.</summary>
        private CompleteOrderResponse CompleteOrder(CompleteOrderRequest request)
        {
            var order = OrderOf(request.UserSessionId);
            if (order == null || order.TotalOrderCount == 0) return new CompleteOrderResponse { ExtendedResultCode = (int)ResultCode.OrderDoesNotExist };
            var payments = PaymentsOf(order.UserSessionId).Concat(new[] { request.PaymentInfo }.Concat(request.PaymentInfoCollection ?? new PaymentInfo[0]).Where(p => p != null)).ToList();
            if (payments.Sum(p => p.PaymentValueCents) != order.TotalValueCents)
                return new CompleteOrderResponse { ExtendedResultCode = (int)ResultCode.PaymentDeclined };

            order.CalrevelTransactionNumber = Next();
            order.CalrevelBookingNumber = Next();
            var booking = new Booking
            {
                BookingNumber = order.CalrevelBookingNumber, BookingId = order.CinemaId + "-" + order.CalrevelBookingNumber,
                CalrevelTransactionId = order.CalrevelTransactionNumber, BookingDate = DateTime.Now, UserSessionId = order.UserSessionId,
                MemberId = request.OptionalMemberId ?? payments.Select(p => p.MemberId).FirstOrDefault(m => m != null),
                FirstName = request.CustomerName, Email = request.CustomerEmail, Phone = request.CustomerPhone, CinemaId = order.CinemaId,
                CinemaName = State.Cinemas.First(c => c.ID == order.CinemaId).Name, TotalValueCents = order.TotalValueCents, IsPaid = true,
                BookingNotes = request.BookingNotes, PickupName = request.PickupName,
                Payments = payments.Where(p => p.PaymentValueCents > 0).Select(p => new BookingPayment
                {
                    BillingValueCents = p.PaymentValueCents, OrderPaymentAmount = p.PaymentValueCents, CardType = p.CardType,
                    MaskedCardNumber = p.CardNumber?.Length > 10 ? p.CardNumber.Substring(0, 6) + new string('*', p.CardNumber.Length - 10) + p.CardNumber.Substring(p.CardNumber.Length - 4) : p.CardNumber
                }).ToList(),
                Tickets = order.Sessions.SelectMany(s => s.Tickets.Select(t => new BookingTicket
                {
                    TicketTypeCode = t.TicketTypeCode, SessionId = s.SessionId, PriceInCents = t.PriceCents, Description = t.Description,
                    DescriptionAlt = t.AltDescription, SessionDateTime = s.ShowingRealDateTime, MovieName = s.FilmTitle, SeatRowId = t.SeatRowId, SeatNumber = t.SeatNumber
                })).ToList(),
                Concessions = order.Concessions.Select((c, i) => (c, i, Item: Item(order.CinemaId, c.ItemId))).Select(x => new BookingConcession
                {
                    ItemId = x.c.ItemId, PriceInCents = x.Item.PriceInCents, Description = x.Item.Description, DescriptionAlt = x.Item.DescriptionAlt,
                    QuantityBooked = x.c.Quantity, PurchaseType = "B", LineItemNumber = x.i + 1, IsElectronicDelivery = x.Item.CanGetBarcode,
                    ShippingMethodCode = x.Item.ShippingMethod, IsPickupOnly = x.Item.RequiresPickup
                }).ToList()
            };
            State.Bookings.Add(booking);
            foreach (var s in order.Sessions) FindSession(s.CinemaId, s.SessionId.ToString()).SeatsAvailable -= s.Tickets.Length;
            OnOrderCompleted(order.UserSessionId);
            State.Orders.Remove(order.UserSessionId);
            State.OrderPayments.Remove(order.UserSessionId);
            return new CompleteOrderResponse
            {
                ExtendedResultCode = 0, CinemaID = order.CinemaId, CalrevelBookingNumber = booking.BookingNumber.ToString(),
                CalrevelBookingId = booking.BookingId, CalrevelTransNumber = booking.CalrevelTransactionId.ToString(), PaymentInfoCollection = payments.ToArray()
            };
        }

        private Response CancelOrder(Request request)
        {
            if (OrderOf(request.UserSessionId) == null) return new Response { Result = ResultCode.OrderDoesNotExist };
            State.Orders.Remove(request.UserSessionId);
            State.OrderPayments.Remove(request.UserSessionId);
            return new Response { Result = ResultCode.Success };
        }

        private Booking FindBooking(GetSingleBookingRequest request) =>
            State.Bookings.FirstOrDefault(b => b.CinemaId == request.CinemaId && b.CalrevelTransactionId.ToString() == request.CalrevelTransNumber);

        private GetSingleBookingResponse GetBooking(GetSingleBookingRequest request)
        {
            var booking = FindBooking(request);
            return new GetSingleBookingResponse { ResultCode = booking == null ? (int)ResultCode.BookingDoesNotExist : 0, Booking = booking };
        }

        /// <summary>The member's bookings; with a session date, only those with a session on it (or from it on).</summary>
        private GetBookingsResponse SearchBookings(GetBookingsRequest request)
        {
            var from = string.IsNullOrEmpty(request.SessionDate) ? (DateTime?)null : DateTime.ParseExact(request.SessionDate, "yyyyMMdd", CultureInfo.InvariantCulture);
            return new GetBookingsResponse
            {
                BookingSearchResults = State.Bookings.Where(b => request.MemberId != null && b.MemberId == request.MemberId && (from == null
                    || (b.Tickets ?? new List<BookingTicket>()).Any(t => request.AllBookingsFromSessionDate ? t.SessionDateTime.Date >= from : t.SessionDateTime.Date == from))).ToList()
            };
        }

        private RefundBookingResponse Refund(RefundBookingRequest request)
        {
            var booking = FindBooking(request);
            if (booking == null) return new RefundBookingResponse { Result = ResultCode.BookingDoesNotExist };
            if (booking.CancelledStatus == "Y") return new RefundBookingResponse { Result = ResultCode.OrderHasBeenRefunded };
            booking.CancelledStatus = "Y";
            foreach (var t in booking.Tickets ?? new List<BookingTicket>())
            {
                t.RefundedStatus = "Y";
                var session = FindSession(booking.CinemaId, t.SessionId.ToString());
                if (session != null) session.SeatsAvailable++;
            }
            foreach (var c in booking.Concessions ?? new List<BookingConcession>())
            {
                c.RefundedStatus = "Y";
                c.QuantityRefunded = c.QuantityBooked;
            }
            return new RefundBookingResponse { Result = ResultCode.Success };
        }

        /// <summary>The transactions of the bookings, by number or by card digits and booking date.</summary>
        private FindTransactionResponse FindTransactions(FindTransactionRequest request)
        {
            if (!request.IsValid()) return new FindTransactionResponse { ResultCode = (int)ResultCode.InvalidRequestData };
            var byNumber = !string.IsNullOrWhiteSpace(request.TransactionNumber);
            return new FindTransactionResponse
            {
                Transactions = State.Bookings.Where(b => (request.CinemaId == null || b.CinemaId == request.CinemaId) && (byNumber
                    ? b.CalrevelTransactionId.ToString() == request.TransactionNumber
                    : b.BookingDate.Date >= request.StartDateParsed && b.BookingDate.Date <= request.EndDateParsed && (b.Payments ?? new List<BookingPayment>())
                        .Any(p => p.MaskedCardNumber?.StartsWith(request.FirstSixDigits) == true && p.MaskedCardNumber.EndsWith(request.LastFourDigits))))
                    .Select(b => new Transaction
                    {
                        Number = b.CalrevelTransactionId, DateTime = b.BookingDate, AmountInCents = b.TotalValueCents,
                        RemainingAmountInCents = b.CancelledStatus == "Y" ? 0 : b.TotalValueCents, BookingComments = b.BookingNotes, PickupName = b.PickupName,
                        Payments = (b.Payments ?? new List<BookingPayment>()).Select(p => new TransactionPayment
                        {
                            Type = p.CardType, DateTime = b.BookingDate, CardNumber = p.MaskedCardNumber, BankReference = p.BankReference, AmountInCents = p.BillingValueCents
                        }).ToArray(),
                        Tickets = (b.Tickets ?? new List<BookingTicket>()).Select(t => new TransactionTicket
                        {
                            FilmTitle = t.MovieName, DateTime = t.SessionDateTime, Type = t.Description, AmountInCents = t.PriceInCents
                        }).ToArray(),
                        Concessions = (b.Concessions ?? new List<BookingConcession>()).Select(c => new TransactionConcession
                        {
                            Item = c.Description, Quantity = c.QuantityBooked, AmountInCents = c.PriceInCents * c.QuantityBooked
                        }).ToArray()
                    }).ToArray()
            };
        }

        /// <summary>cinemas/{cinemaId}/sessions/{sessionId}/tickets: the session's ticket types in the sales channel.</summary>
        private object TicketTypes(Call call)
        {
            var path = call.Path.Split('/');
            if (path.Length != 6 || path[3] != "sessions" || path[5] != "tickets") throw new ArgumentException("Unknown path " + call.Path);
            var session = FindSession(path[2], path[4]);
            var channel = call.Query["salesChannelFilter"];
            return session == null ? new GetTicketTypesResponse { ResponseCode = (int)ResultCode.SessionUnavailable } : new GetTicketTypesResponse
            {
                TicketTypes = session.TicketTypes.Where(t => string.IsNullOrEmpty(channel) || t.SalesChannels.Contains(channel)).ToList()
            };
        }

        private object GiftCardBalance(Call call)
        {
            var number = Uri.UnescapeDataString(call.Path.Substring("data/gift-cards/balance/".Length));
            return State.GiftCards.FirstOrDefault(g => g.CardNumber == number)
                   ?? new GetGiftCardBalanceResponse { ResponseCode = (int)ResultCode.InvalidRequestData, CardNumber = number };
        }

        /// <summary>An Atom feed of the sessions still to come, of the cinemas in the site group given as a quoted literal,
        /// then composed by $filter, $orderby and $top.</summary>
        private object NowShowing(Call call)
        {
            var group = call.Query["siteGroupId"];
            if (group != null && (group.Length < 2 || group[0] != '\'' || group[group.Length - 1] != '\'' || group.Substring(1, group.Length - 2).Replace("''", "").Contains("'")))
                throw new FormatException("siteGroupId must be a string literal");
            group = group == null ? null : Unquoted(group);
            XNamespace atom = "http://www.w3.org/2005/Atom", d = "http://schemas.microsoft.com/ado/2007/08/dataservices", m = d.NamespaceName + "/metadata";
            var properties = typeof(SessionData).GetProperties().Where(p => p.PropertyType.IsValueType || p.PropertyType == typeof(string)).ToList();
            var entries = Compose(State.Sessions.Where(s => s.Showtime >= DateTime.Now
                    && (group == null || State.SiteGroupCinemaLinks.Any(l => l.SiteGroupId == group && l.CinemaId == s.CinemaId))), call.Query)
                .Select(s => new XElement(atom + "entry",
                    new XElement(atom + "id", "urn:session:" + s.ID),
                    new XElement(atom + "title"), new XElement(atom + "updated", XmlDate(DateTime.Now)),
                    new XElement(atom + "content", new XAttribute("type", "application/xml"), new XElement(m + "properties",
                        properties.Select(p => (p, Value: p.GetValue(s))).Select(x => new XElement(d + x.p.Name,
                            x.Value == null ? new XAttribute(m + "null", "true") : EdmType(x.p.PropertyType) == null ? null : new XAttribute(m + "type", EdmType(x.p.PropertyType)),
                            x.Value is DateTime date ? XmlDate(date) : x.Value is bool flag ? (flag ? "true" : "false") : Convert.ToString(x.Value, CultureInfo.InvariantCulture)))))));
            call.ContentType = "application/atom+xml;charset=utf-8";
            return new XDocument(new XElement(atom + "feed", new XAttribute(XNamespace.Xmlns + "d", d), new XAttribute(XNamespace.Xmlns + "m", m),
                new XElement(atom + "title", "GetNowShowingSessions"), new XElement(atom + "id", "urn:GetNowShowingSessions"),
                new XElement(atom + "updated", XmlDate(DateTime.Now)), entries)).ToString();
        }

        /// <summary>Applies the query options DataServiceContext writes for a composed query: $filter (comparisons of a
        /// property with a literal, joined by "and"), $orderby (properties, each maybe "desc") and $top. Any other $ option fails.</summary>
        private static IEnumerable<SessionData> Compose(IEnumerable<SessionData> sessions, NameValueCollection options)
        {
            // Any $ option other than $filter, $orderby and $top, such as $skip, $select, $expand
            // or $inlinecount, is refused with an exception here, whereas OData defines those
            // options as well. A key that does not begin with "$", like the siteGroupId parameter,
            // passes through untouched.
            var unknown = options.AllKeys.FirstOrDefault(k => k != null && k.StartsWith("$") && k != "$filter" && k != "$orderby" && k != "$top");
            if (unknown != null) throw new NotSupportedException("Query option " + unknown + " is not supported");
            var filter = options["$filter"];
            // Only "and" between simple comparisons is understood. The split happens on " and "
            // outside quoted literals, and each term must then read "Property op literal", with
            // parentheses allowed only at its ends. OData's or, not, arithmetic operators and
            // functions such as substringof or year fail the match below with a FormatException.
            foreach (var term in filter == null ? new string[0] : Regex.Split(filter, " and (?=(?:[^']*'[^']*')*[^']*$)"))
            {
                var match = Regex.Match(term, @"^\(*(\w+) (eq|ne|gt|ge|lt|le) (\w*'(?:[^']|'')*'|[\w.+-]+)\)*$");
                if (!match.Success) throw new FormatException("Unsupported filter " + term);
                var property = SessionProperty(match.Groups[1].Value);
                var literal = match.Groups[3].Value;
                // The literal null is not read as OData's null. Against a string property it stays
                // the text "null", so "X eq null" matches only values spelled that way. Against a
                // number or date property, Convert.ChangeType throws on it instead.
                var value = Convert.ChangeType(literal.EndsWith("'") ? Unquoted(literal) : literal.TrimEnd('L', 'M', 'D', 'F', 'l', 'm', 'd', 'f'), Nullable.GetUnderlyingType(property.PropertyType) ?? property.PropertyType, CultureInfo.InvariantCulture);
                var op = match.Groups[2].Value;
                sessions = sessions.Where(s => Math.Sign(Comparer.Default.Compare(property.GetValue(s), value)) is var c
                    && (op == "eq" ? c == 0 : op == "ne" ? c != 0 : op == "gt" ? c > 0 : op == "ge" ? c >= 0 : op == "lt" ? c < 0 : c <= 0));
            }
            // OrderBy is stable, so sorting by the last key first leaves the first key deciding.
            foreach (var key in (options["$orderby"] ?? "").Split(',').Where(k => k.Trim() != "").Reverse())
            {
                var parts = key.Trim().Split(' ');
                var property = SessionProperty(parts[0]);
                sessions = parts.Length > 1 && parts[1] == "desc" ? sessions.OrderByDescending(property.GetValue) : sessions.OrderBy(property.GetValue);
            }
            return options["$top"] == null ? sessions : sessions.Take(int.Parse(options["$top"], CultureInfo.InvariantCulture));
        }

        /// <summary>The text of a quoted literal, after any type prefix such as datetime, with its doubled quotes made single.</summary>
        private static string Unquoted(string literal) =>
            literal.Substring(literal.IndexOf('\'') + 1, literal.Length - literal.IndexOf('\'') - 2).Replace("''", "'");

        private static PropertyInfo SessionProperty(string name) =>
            typeof(SessionData).GetProperty(name) ?? throw new ArgumentException("Unknown session property " + name);

        private static string XmlDate(DateTime date) => date.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture);

        private static string EdmType(Type type)
        {
            type = Nullable.GetUnderlyingType(type) ?? type;
            return type == typeof(string) ? null : type == typeof(DateTime) ? "Edm.DateTime" : "Edm." + type.Name;
        }
    }

    public partial class State
    {
        public List<OData.Cinema> Cinemas = new List<OData.Cinema>();
        public List<OData.SiteGroupCinemaLink> SiteGroupCinemaLinks = new List<OData.SiteGroupCinemaLink>();
        public List<SessionData> Sessions = new List<SessionData>();
        public List<CinemaConcessionItem> ConcessionItems = new List<CinemaConcessionItem>();
        public List<TransactionPrintStream> ConcessionPrintStreams = new List<TransactionPrintStream>();
        public List<GetGiftCardBalanceResponse> GiftCards = new List<GetGiftCardBalanceResponse>();
        public List<Booking> Bookings = new List<Booking>();

        /// <summary>The open orders, by user session id; an order leaves when completed or cancelled.</summary>
        public Dictionary<string, Order> Orders = new Dictionary<string, Order>();
        public Dictionary<string, List<PaymentInfo>> OrderPayments = new Dictionary<string, List<PaymentInfo>>();

        /// <summary>The last number given to a ticket, booking or transaction.</summary>
        public int LastNumber;
    }

    /// <summary>A session with its film title and ticket types.</summary>
    public class SessionData : OData.Session
    {
        public string FilmTitle { get; set; }
        public List<SessionTicketType> TicketTypes = new List<SessionTicketType>();
    }

    public class CinemaConcessionItem : OData.ConcessionItem
    {
        public string CinemaId { get; set; }
    }

    public class TransactionPrintStream : ConcessionPrintStream
    {
        public int CalrevelTransId { get; set; }
    }
}
