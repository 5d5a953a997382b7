// Stand-in for the maker's web library (Calrevel.Web.Repository, .Domain, .Language), which is not
// in this repository.
using System.Collections.Generic;

namespace Calrevel.Web.Repository
{
    public interface IReadOnlyRepository<T>
    {
    }

    public interface IGetAllRepository<T>
    {
        IEnumerable<T> GetAll();
    }
}

namespace Calrevel.Web.Domain
{
    using Calrevel.Web.Repository;

    public class DomainService<T>
    {
        public DomainService(IReadOnlyRepository<T> repository)
        {
            Repository = repository;
        }

        protected IReadOnlyRepository<T> Repository { get; }
    }
}

namespace Calrevel.Web.Language
{
    public class Translation
    {
        public string LanguageTag { get; set; }
        public string Text { get; set; }
    }
}
