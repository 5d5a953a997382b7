/*
 * Turns the booking search of the REST booking service into gift shop purchases for a loyalty
 * member. GetBookings takes either the single matched booking or the list of search results. Each
 * booking becomes a GiftShopPurchase, and each of its concessions becomes a GiftShopPurchaseItem
 * through the two Map overloads.
 */
namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using System.Collections.Generic;
    using System.Linq;

    using Calrevel.Connect.Loyalty;

    using global::DrataLin.DataTypes;

    /// <summary>
    /// Class to map gift shop web service calls into Connect API
    /// </summary>
    public class GiftShopService : IGiftShopService
    {
        private readonly IRestBookingService _restBookingService;

        public GiftShopService(IRestBookingService restBookingService)
        {
            this._restBookingService = restBookingService;
        }

        /// <summary>
        /// Returns all active bookings for a loyalty member
        /// </summary>
        /// <param name="memberId">
        /// Member ID
        /// </param>
        /// <returns>
        /// Search results
        /// </returns>
        public GiftShopPurchase[] GetBookings(string memberId)
        {
            // The session date filter is omitted, so bookings are not limited to the last month.
            var response = this._restBookingService.GetBookings(memberId, true);
            // A single match takes precedence over the search results. When both are null the list
            // is empty, so the method returns an empty array rather than null.
            var bookings = response.SingleBookingMatch != null
                               ? new List<Booking> { response.SingleBookingMatch }
                               : response.BookingSearchResults ?? new List<Booking>();
            return bookings.Select(Map).ToArray();
        }

        /// <summary>
        /// Purchase type codes used in BookingConcession.PurchaseType. Only the gift code is
        /// compared, so "B" and any unknown code count as not a gift.
        /// </summary>
        private static class PurchaseType
        {
            internal const string Gift = "G";

            private const string Normal = "B";
        }

        private static GiftShopPurchase Map(Booking booking)
        {
            var purchase = new GiftShopPurchase(booking.CalrevelTransactionId.ToString(), booking.CinemaId) ;

            // When a booking has no concession list, PurchaseItems is left as the constructor set
            // it rather than set to an empty array.
            if (booking.Concessions != null) purchase.PurchaseItems = booking.Concessions.Select(Map).ToArray();
            return purchase;
        }

        private static GiftShopPurchaseItem Map(BookingConcession bc)
        {
            // Nullable source values fall back to defaults here. A null LineItemNumber gives a
            // SequenceNumber of 0, while null IsElectronicDelivery or IsPickupOnly gives false.
            // For example, a line with PurchaseType "G" and LineItemNumber 3 gives IsGift true and
            // SequenceNumber 3.
            var item = new GiftShopPurchaseItem
            {
                Description = bc.Description,
                DescriptionAlt = bc.DescriptionAlt,
                ItemCost = bc.PriceInCents,
                Quantity = bc.QuantityBooked,
                Recipient = bc.Recipient,
                IsGift = bc.PurchaseType == PurchaseType.Gift,
                ItemId = bc.ItemId,
                SequenceNumber = bc.LineItemNumber.HasValue ? bc.LineItemNumber.Value : 0,
                CanDownload = bc.IsElectronicDelivery.HasValue && bc.IsElectronicDelivery.Value,
                ShippingMethodCode = bc.ShippingMethodCode,
                IsPickupOnly = bc.IsPickupOnly.HasValue && bc.IsPickupOnly.Value
            };

            return item;
        }
    }
}
