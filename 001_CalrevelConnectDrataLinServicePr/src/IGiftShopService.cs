/*
 * Declares lookup of a member's gift shop purchases by member id.
 */
using Calrevel.Connect.Loyalty;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public interface IGiftShopService
    {
        GiftShopPurchase[] GetBookings(string memberId);
    }
}
