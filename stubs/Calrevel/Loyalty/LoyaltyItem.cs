// Stand-in for the maker's loyalty engine library (Calrevel.Loyalty.Interpreter), which is not in
// this repository: the member's loyalty items, one class per kind.
using System;

namespace Calrevel.Loyalty.Interpreter
{
    public abstract class LoyaltyItem
    {
        public string CalrevelID { get; set; }
        public string RecognitionID { get; set; }
        public int SequenceNumber { get; set; }
        public DateTime LatestDateAvail { get; set; }
        public bool IsManuallySelected { get; set; }
        public string Name { get; set; }
        public string NameAlt { get; set; }
    }

    public class TicketType : LoyaltyItem
    {
    }

    public class Concession : LoyaltyItem
    {
    }

    public class AdvanceBooking : LoyaltyItem
    {
    }

    public class AdvanceSeating : LoyaltyItem
    {
    }

    public class Discount : LoyaltyItem
    {
    }
}
