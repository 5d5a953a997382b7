// Stand-in for the maker's loyalty engine library (Calrevel.Loyalty.Interpreter.DataTypes), which is
// not in this repository: the manual reward model the platform reads.
using System;

namespace Calrevel.Loyalty.Interpreter.DataTypes
{
    public class ManualReward
    {
        public Recognition Recognition { get; set; }
        public string Name { get; set; }
        public string NameAlt { get; set; }
        public string Description { get; set; }
        public string DescriptionAlt { get; set; }
    }

    public class Recognition
    {
        public int Id { get; set; }
        public int BalanceTypeId { get; set; }
        public string Name { get; set; }
        public string NameAlt { get; set; }
        public string RecognitionTypeName { get; set; }
        public string Description { get; set; }
        public string DescriptionAlt { get; set; }
        public decimal PointsCost { get; set; }
        public int TotalAvailable { get; set; }
        public int TotalTaken { get; set; }
        public Item Item { get; set; }
    }

    public class Item
    {
        public string Code { get; set; }
        public string Name { get; set; }
        public string NameAlt { get; set; }
        public string Description { get; set; }
        public string ItemClassCode { get; set; }
        public ItemGroupType ItemGroupType { get; set; }
    }

    public enum ItemGroupType
    {
        Unknown,
        Ticket,
        Concession
    }

    public static class ItemGroupTypeResolver
    {
        public static ItemGroupType Resolve(string itemGroupType) =>
            Enum.TryParse(itemGroupType, true, out ItemGroupType result) ? result : ItemGroupType.Unknown;
    }

    public class ItemClass
    {
        public string Code { get; set; }
        public string Name { get; set; }
        public string NameAlt { get; set; }
        public string ItemGroupName { get; set; }
    }

    public class ItemGroup
    {
        public string Name { get; set; }
        public string NameAlt { get; set; }
    }

    public class RecognitionType
    {
        public string Name { get; set; }
        public string NameAlt { get; set; }
    }
}
