/*
 * Declares booking lookups by transaction and cinema, by request or by member, plus refunds.
 */
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public interface IRestBookingService
    {
        GetSingleBookingResponse GetSingleBooking(string transactionId, string cinemaId);
        /// <summary>
        /// Callers that leave out the flag pass false.
        /// </summary>
        GetBookingsResponse GetBookings(string memberId, bool omitSessionDateFilter = false);
        GetSingleBookingResponse GetSingleBooking(GetSingleBookingRequest request);
        RefundBookingResponse RefundBooking(RefundBookingRequest request);
    }
}
