/*
 * Answers loyalty recognition queries for the current user session by fetching the member's item
 * list from the REST loyalty service. It keeps only the items of the requested runtime type.
 */
using System.Collections.Generic;
using System.Linq;
using Calrevel.Connect.Loyalty.Services;
using Calrevel.Connect.Services;
using Calrevel.Loyalty.Interpreter;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class RestLoyaltyMemberRecogitionService : ILoyaltyMemberRecognitionService
    {
        private readonly IUserSessionService _userSessionService;
        private readonly IRestLoyaltyService _restLoyaltyService;

        public RestLoyaltyMemberRecogitionService(IUserSessionService userSessionService, IRestLoyaltyService restLoyaltyService)
        {
            _userSessionService = userSessionService;
            _restLoyaltyService = restLoyaltyService;
        }

        public IEnumerable<Concession> GetMemberConcessionRecognitions(LoyaltyMember loyaltyMember, GetConcessionListFilters filters = null)
        {
            var loyaltyItems = _restLoyaltyService.GetMemberItemList(_userSessionService.GetUserSessionId());
            // OfType keeps Concession instances, including subclasses, and drops every other item
            // and any null. Each call fetches the list afresh.
            return loyaltyItems.OfType<Concession>();
        }

        public IEnumerable<Discount> GetMemberDiscountRecognitions(LoyaltyMember loyaltyMember)
        {
            var loyaltyItems = _restLoyaltyService.GetMemberItemList(_userSessionService.GetUserSessionId());
            return loyaltyItems.OfType<Discount>();
        }
    }
}
