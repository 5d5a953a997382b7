// Stand-in for the maker's web library (Calrevel.Web), which is not in this repository.
namespace Calrevel.Web.Domain
{
    public interface IIdentifiable
    {
        string ID { get; }
    }
}
